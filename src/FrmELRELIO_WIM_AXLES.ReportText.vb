' Builds and saves the axle-weighing report text for a train or truck run. Axle lines carry an
' order number, weight, speed and distance. They are read in one of two ways. In the first,
' Do_STRU_axleRT_from_AxleString stores them one at a time in STRU_axleRT and passes each to
' Get_Wagon_Weight, which keeps running locomotive and wagon totals in shared strings. In the
' second, Do_Report_String_3 parses the whole block in sWimGeneralString_N_W_S_d into STRU_axle.
' Do_Report_String picks the real-time, batch or truck builder to fill TxtResults_Text, then opens
' the print form. SaveToFileLastWim_mode_string writes a results file and sets
' sWimGeneralString_N_W_S_d, so the batch builder reads whatever text it last stored.
Imports System.Drawing.Printing
Imports NineRays_Lib
Imports System.IO
Imports System.Threading
Imports System.Data.OleDb

Partial Public Class FrmELRELIO_WIM_AXLES
    Inherits System.Windows.Forms.Form

    '***************************************************************
    Private Sub SaveToFileLastWim_mode_string()
        '--------------------------------------
        Dim sEndMarker As String
        Dim sAxlesFile As String
        Dim sFile As String
        Dim fnum As Integer
        Dim i As Integer

        ' The name has no folder, so the file is written in the process's current directory and
        ' then copied to sLastPathAXLES under a dated name.
        sFile = "LastWim_modeResults.txt"
        fnum = FreeFile()

        ProgressBar1.Visible = True
        ProgressBar1.Maximum = 100
        ProgressBar1.Value = 10
        ProgressBar1.Refresh()

        ' SetLeft0 pads day, month, hour, minute and second to two digits; the year is printed as
        ' is. A start at 9:07:03 gives "Start Time:09:07:03".
        s_DateStart = "Start Date:" + SetLeft0(DT_TrainStart.Day) + "/" + SetLeft0(DT_TrainStart.Month) + "/" + DT_TrainStart.Year.ToString
        s_DateEnd = "End Date:" + SetLeft0(DT_TrainEnd.Day) + "/" + SetLeft0(DT_TrainEnd.Month) + "/" + DT_TrainEnd.Year.ToString
        s_TimeStart = "Start Time:" + SetLeft0(DT_TrainStart.Hour) + ":" + SetLeft0(DT_TrainStart.Minute) + ":" + SetLeft0(DT_TrainStart.Second)
        s_TimeEnd = "End Time:" + SetLeft0(DT_TrainEnd.Hour) + ":" + SetLeft0(DT_TrainEnd.Minute) + ":" + SetLeft0(DT_TrainEnd.Second)
        ' The four AfterCorrection fields take the same strings that go into this file.
        StartDateAfterCorrection = s_DateStart
        StartTimeAfterCorrection = s_TimeStart
        EndDateAfterCorrection = s_DateEnd
        EndTimeAfterCorrection = s_TimeEnd

        Try
            FileOpen(fnum, sFile, OpenMode.Output)

            ' The same path is rebuilt later as the copy target, so the first line of the file
            ' names where its copy lands.
            AutoFileName = sLastPathAXLES + Path.DirectorySeparatorChar + "Axles_" + GetAutoDateTimeMame(DT_TrainEnd) + ".txt"
            ' File layout: target path, the sRawELRELIO_WIM_TRXXX_report text, caption, start
            ' date and time, axle caption, raw axle lines, end date and time, signature and a
            ' closing marker line.
            PrintLine(fnum, AutoFileName)


            PrintLine(fnum, sRawELRELIO_WIM_TRXXX_report)
            PrintLine(fnum, GetReportCaption())

            PrintLine(fnum, s_DateStart)
            PrintLine(fnum, s_TimeStart)
            PrintLine(fnum, sAxlesCaption)
            PrintLine(fnum, TxtGetText.Text)
            PrintLine(fnum, s_DateEnd)
            PrintLine(fnum, s_TimeEnd)
            PrintLine(fnum, cVELLENO_Signature)

            sEndMarker = ""
            sEndMarker += "FIIMMM"
            PrintLine(fnum, sEndMarker)
            ' The file must be closed before File.Copy so that everything written is on disk when
            ' it is copied.
            FileClose(fnum)

            ' The raw axle text is kept here because Do_Report_String_3 splits this string to
            ' build the batch report.
            sWimGeneralString_N_W_S_d = TxtGetText.Text

            sAxlesFile = sLastPathAXLES + Path.DirectorySeparatorChar + "Axles_" + GetAutoDateTimeMame(DT_TrainEnd) + ".txt"
            ' File.Copy does not overwrite, so an existing file with the same dated name throws;
            ' the catch logs it and the steps after this one are skipped.
            File.Copy(sFile, sAxlesFile)

            btnSaveAs.Enabled = True

            ' The bar rises from 10 to 100 in nine steps of 10, about 0.9 s in all. Delay blocks
            ' the UI thread, so each step calls Refresh to repaint the bar.
            For i = 1 To 9
                ProgressBar1.Value += 10
                ProgressBar1.Refresh()
                Delay(100)
            Next

            ProgressBar1.Visible = False

            StatusBarTrain.Text = "Last " + sRawELRELIO_WIM_TRXXX_report + " was saved to " + sAxlesFile
        Catch ex As Exception
            AppendLogFile("SaveToFileLastWim_mode_string", "ex", "Ex.msg" + ex.Message)
        End Try
    End Sub

    '---------------------------------------------------------------
    Private Sub Delay(ByVal time_ms As Integer)
        '------------------------------------------
        Threading.Thread.Sleep(time_ms)
    End Sub

    '------------------------------------------------------
    Private Sub ReadDataFromFileToComboBox(ByVal sFileName As String, ByVal cbxComboBox As System.Windows.Forms.ComboBox) 'read the data from File to string array
        '---------------------------------------------------------------------------------
        '#1
        Dim fnum As Integer
        Dim sFile As String
        Dim line As String
        Dim dt As DateTime

        sFile = sFileName
        fnum = FreeFile()
        ' Retries while the file is missing and AutoCorrectionFileTest keeps returning
        ' cAutoCorrectionFileDefault; any other result ends the wait and reading is tried anyway.
        While Not File.Exists(sFile) AndAlso AutoCorrectionFileTest(fnum, sFile, csCapLastPart_does_not_exist, ciDo_cbxFile) = cAutoCorrectionFileDefault
        End While

        fnum = FreeFile()
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = 100
        ProgressBar1.Value = 10
        ProgressBar1.Refresh()

' Retry point: each pass clears the list and rereads from the first line, so earlier passes leave
' no duplicate items.
loop1:
        Try
            cbxComboBox.Items.Clear()
            FileOpen(fnum, sFile, OpenMode.Input)
            Do While Not EOF(fnum)
                line = LineInput(fnum)
                ' The signature line ends the list, and lines after it are ignored. The file is
                ' closed only on this path.
                If line = cVELLENO_Signature Then 'the signature is reached
                    FileClose(fnum)
                    ' If the signature is the first line, the list is empty, Items(0) throws, and
                    ' the catch treats the file as corrupt.
                    cbxComboBox.Text = cbxComboBox.Items(0)
                    Exit Do 'reading succeded
                End If
                ' The operator-name file takes every line as is; other files take only lines that
                ' IsNumeric2 accepts.
                If sFileName = "cbxOperatorName.txt" Then
                    cbxComboBox.Items.Add(line)
                Else
                    If Not IsNumeric2(line) Then 'if the format is not as it's supposed to be
                        ' A non-numeric first line stands for "not available", so cN_A becomes the
                        ' single first item instead of failing.
                        If cbxComboBox.Items.Count = 0 Then
                            'read the cN_A
                            cbxComboBox.Items.Add(cN_A)
                        Else
                            ' A non-numeric line after the first counts as corruption, and the
                            ' read restarts when the test returns the default.
                            If AutoCorrectionFileTest(fnum, sFile, csCapLastPart_Is_corrupt, ciDo_cbxFile) = cAutoCorrectionFileDefault Then GoTo loop1
                        End If 'if count = 0
                    Else
                        cbxComboBox.Items.Add(line)
                    End If 'if not isnumeric
                End If
            Loop

            ' The loop ended at end of file without meeting the signature. An empty file leaves
            ' line as Nothing, which also fails this check.
            If line <> cVELLENO_Signature Then
                If AutoCorrectionFileTest(fnum, sFile, csCapLastPart_Is_corrupt, ciDo_cbxFile) = cAutoCorrectionFileDefault Then
                    GoTo loop1
                End If
            End If

        Catch ex As Exception
            ' Any read or conversion error takes the same corrupt-file path and may restart the
            ' read.
            If AutoCorrectionFileTest(fnum, sFile, csCapLastPart_Is_corrupt, ciDo_cbxFile) = cAutoCorrectionFileDefault Then
                GoTo loop1
            End If
        End Try

        dt = DateTime.Now
        System.Threading.Thread.Sleep(111)

    End Sub

    '---------------------------------
    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStop.Click
        '-------------------------------------------------------------------------------------
        DoStopTrain()
    End Sub

    '---------------------------------
    Private Sub Do_Report_String() '12-15
        '---------------------------
        If Not ChkGetReportImmediately.Checked Then Exit Sub 'no need to create the report

        ' The real-time builder is used only when the end-of-train axle count does not exceed the
        ' wagon axle count. Do_STRU_axleRT_from_AxleString skips filling STRU_axleRT in the other
        ' case.
        If RBTrain.Checked Then
            If iLastWagonType <= iWagonType Then
                If Real_Time_Flag Then
                    Do_Report_String_RT()
                Else
                    Do_Report_String_3()
                End If
            Else
                Do_Report_String_3()
            End If
        Else
            Do_Report_String_Truck()
        End If

        ' The print form is called only after TxtResults_Text has been filled by one of the
        ' builders above.
        MasterForm.CALL_PRINT_REPORT_FORM()
        FrmPrint_Report.Do_Report_Interface()

    End Sub

    '**************************************
    Private Sub Do_Report_String_RT() '16
        '-------------------------- 
        TxtResults_Text = sTRAIN_REPORT
        TxtResults_Text += GetReportCaption()

        TxtResults_Text += s_DateStart + vbNewLine
        TxtResults_Text += s_TimeStart + vbNewLine
        ' PrevTotalWagonString holds the locomotive line and the completed wagons before the
        ' latest one. The latest wagon, finished or partial, follows as sLastWagonString under the
        ' "End of Train Gross:" caption.
        TxtResults_Text += PrevTotalWagonString
        TxtResults_Text += "-----------------------------" + vbNewLine
        TxtResults_Text += sLastWagonString + vbNewLine
        TxtResults_Text += vbNewLine
        ' Get_Average_Speed also updates gfTotalWeight and giTotalAxles as a side effect.
        TxtResults_Text += csAverageTrainSpeed + Get_Average_Speed().ToString("0.00") + " km/h" + vbNewLine
        TxtResults_Text += s_DateEnd + vbNewLine
        TxtResults_Text += s_TimeEnd + vbNewLine

        ' The axle check runs after the text is complete, so a failed count does not change
        ' TxtResults_Text here.
        If Not Is_number_of_Axle_Correct(TotalNumberOfAxles) Then
            Exit Sub
        End If

    End Sub

    '*********************************
    Private Sub Do_Report_String_3() '17
        '------------------------------
        Dim NumberOfAxlesPerOneWagon As Integer = Get_CoboBoxParam(cbxNumberOfAxlesPerWagon)
        Dim fTrainSpeed As Single

        Dim fArrayAxleMovmentTime_sec(4) As Single
        Dim i As Integer
        Dim iLocomotiveNumberOfAxles As Integer = Get_CoboBoxParam(cbxLocomotiveNumberOfAxles)
        Dim N As Integer

        Dim iLastWagonNumberOfAxles As Integer = Get_CoboBoxParam(cbxLastWagonNumberOfAxles)
        Dim sGivenAxleArray(4) As String
        Dim sFormat As String

        ' Five integer digits plus the resolution suffix keep a fixed width, and Kill_L_0 then
        ' turns the leading zeros into spaces.
        sFormat = "00000" + gsCurResolutionFormat
        ' Passing the String vbCrLf where a Char is expected converts it to its first character.
        ' The split is therefore on CR only, and each following line keeps a leading LF.
        sWimAxleArray = sWimGeneralString_N_W_S_d.Split(vbCrLf) 'global array
        fTrainSpeed = 0.0F
        ' N is the last index, not the count. "a" CRLF "b" CRLF splits into "a", LF "b" and LF, so
        ' N = 2 and the empty piece after the final newline is skipped.
        N = UBound(sWimAxleArray)
        TotalNumberOfAxles = N
        Try
            ' Entries are used from 1 to N, so each axle's index matches its expected order
            ' number.
            ReDim Preserve STRU_axle(N + 1)

            For i = 1 To N
                Dim sAxleLine As String
                sAxleLine = sWimAxleArray(i - 1)
                sAxleLine = sAxleLine.Replace(" ", ",")
                ' Removes the LF left over from the CR-only split.
                sAxleLine = sAxleLine.Replace(vbLf, "")

                ' Repeated separators are collapsed so that fields line up: "1  500" becomes
                ' "1,,500" and then "1,500".
                While True
                    If sAxleLine.IndexOf(",,") < 0 Then Exit While
                    sAxleLine = sAxleLine.Replace(",,", ",")
                End While


                ' Fields are order number, weight, speed in km/h and distance in mm. Fewer than
                ' four fields, or a non-numeric one, throws in the conversions below and the catch
                ' logs it and puts the error in TxtResults_Text.
                sGivenAxleArray = sAxleLine.Split(",")
                ' The first character of the order-number field is dropped before implicit
                ' conversion. Weight, speed and distance are converted from text the same way.
                STRU_axle(i).OrderNumder = sGivenAxleArray(0).Substring(1)
                STRU_axle(i).Weight = sGivenAxleArray(1) 'Mutual weight
                STRU_axle(i).Speed_km_h = sGivenAxleArray(2)
                STRU_axle(i).Distance_mm = sGivenAxleArray(3)
                fTrainSpeed += STRU_axle(i).Speed_km_h
            Next

            ' The train speed is the plain mean of the per-axle speeds, not weighted by weight.
            fTrainSpeed /= N

            Dim iMiddleAxles As Integer
            Dim iFirstAxle As Integer
            ' Axles left for the middle wagons. Example: N = 20 with 4 locomotive axles and 4 end
            ' axles gives iMiddleAxles = 12, so 3 wagons at axles 5-8, 9-12 and 13-16, and the end of train
            ' at 17-20.
            iMiddleAxles = N - iLastWagonNumberOfAxles - iLocomotiveNumberOfAxles

            Dim TotWagonNumber As Integer

            iFirstAxle = 1

            ' Exits before any text is written, so TxtResults_Text keeps its previous contents.
            If Not Is_number_of_Axle_Correct(N) Then Exit Sub

            ' CInt rounds half to even, not down: iMiddleAxles = 10 with 4 axles per wagon gives 2.5 and 2
            ' wagons, while iMiddleAxles = 14 gives 3.5 and 4. A zero axles-per-wagon value overflows CInt
            ' and lands in the catch.
            TotWagonNumber = CInt((iMiddleAxles) / (NumberOfAxlesPerOneWagon))

            ' With no locomotive axles, the report is replaced by an error text and nothing else
            ' is built.
            If iLocomotiveNumberOfAxles < 1 Then
                TxtResults_Text = "ERROR" + vbNewLine + "Total Wagon Axles > Total Axles number"
                Exit Sub
            End If

            Dim fLoc As Single
            fLoc = 0
            ' The report is started afresh here, overwriting any earlier text.
            TxtResults_Text = sTRAIN_REPORT
            TxtResults_Text += "**************************" + vbNewLine
            TxtResults_Text += GetReportCaption()

            For i = iFirstAxle To iLocomotiveNumberOfAxles
                ' A mismatched order number is only logged; weights are still summed by position.
                If i <> STRU_axle(i).OrderNumder Then
                    AppendLogFile("Do_Report_String_3(L)", "i <> STRU_axle", "i=" + CStr(i) + "  STRU=" + CStr(STRU_axle(i).OrderNumder))
                End If
                fLoc += STRU_axle(i).Weight
            Next

            TxtResults_Text += s_DateStart + vbNewLine
            TxtResults_Text += s_TimeStart + vbNewLine
            TxtResults_Text += "Locomotive   Gross: " + Kill_L_0(fLoc.ToString(sFormat)) + " " + LbLUnit.Text + vbNewLine

            TxtResults_Text += "-----------------------------" + vbNewLine
            Dim iWagonNumber As Integer
            Dim iWagonFirstIndex As Integer
            Dim iWagonLastIndex As Integer
            Dim fCurWagonWgt As Single

            ' Wagons start right after the locomotive axles, and each pass moves the window
            ' forward by NumberOfAxlesPerOneWagon.
            iWagonLastIndex = iLocomotiveNumberOfAxles
            iWagonNumber = 0
            While iWagonNumber < TotWagonNumber
                iWagonFirstIndex = iWagonLastIndex + 1
                iWagonLastIndex = iWagonFirstIndex + NumberOfAxlesPerOneWagon - 1
                ' When the wagon starts exactly where the end-of-train group would begin (N + 1
                ' minus its axle count), the window is cut to that group's size.
                If iWagonFirstIndex + iLastWagonNumberOfAxles = N + 1 Then
                    iWagonLastIndex = iWagonFirstIndex + iLastWagonNumberOfAxles - 1
                End If

                fCurWagonWgt = 0
                ' A wagon is counted only if its first index is at most N - 2; otherwise the gap
                ' is logged and the loop stops early.
                If iWagonFirstIndex + 1 < N Then
                    iWagonNumber += 1
                    fCurWagonWgt = 0

                    For i = iWagonFirstIndex To iWagonLastIndex
                        If i <> STRU_axle(i).OrderNumder Then
                            AppendLogFile("Do_Report_String_3()", "i <> STRU_axle(i).OrderNumder", "   i= " + CStr(i) + "   STRU1=" + CStr(STRU_axle(i).OrderNumder))
                        End If
                        fCurWagonWgt += STRU_axle(i).Weight
                    Next

                    TxtResults_Text += "Wagon #" + iWagonNumber.ToString("000")
                    TxtResults_Text += "   Gross: " + Kill_L_0(fCurWagonWgt.ToString(sFormat)) + " " + LbLUnit.Text + vbNewLine
                Else
                    AppendLogFile("Do_Report_String_3(L)", "WagonFirstIndex + 1 < N", "WagonFirstIndex=" + CStr(iWagonFirstIndex) + "  N= " + CStr(N))
                    Exit While
                End If
            End While

            Dim fLastWagonWgt As Single
            Dim iLastWagonFirstIndex As Integer
            Dim iLastWagonLastIndex As Integer

            fLastWagonWgt = 0
            ' The end-of-train group begins after the last wagon summed, not at a position
            ' computed from N.
            iLastWagonFirstIndex = iWagonLastIndex + 1
            iLastWagonLastIndex = iLastWagonFirstIndex + iLastWagonNumberOfAxles - 1

            For i = iLastWagonFirstIndex To iLastWagonLastIndex
                If i <> STRU_axle(i).OrderNumder Then
                    AppendLogFile("Do_Report_String_3()", "i <> STRU_axle(i).OrderNumder ", " i= " + CStr(i) + "   STRU2 =" + CStr(STRU_axle(i).OrderNumder))
                End If
                fLastWagonWgt += STRU_axle(i).Weight
            Next

            TxtResults_Text += "-----------------------------" + vbNewLine
            TxtResults_Text += "End of Train Gross: " + Kill_L_0(fLastWagonWgt.ToString(sFormat)) + " " + LbLUnit.Text + vbNewLine

            i = iWagonFirstIndex
            TxtResults_Text += vbNewLine
            TxtResults_Text += csAverageTrainSpeed + fTrainSpeed.ToString("0.00") + " km/h"
            TxtResults_Text += vbNewLine
            TxtResults_Text += s_DateEnd + vbNewLine
            TxtResults_Text += s_TimeEnd + vbNewLine

            ' The file with confirmed parameters is saved once, and clearing the flag stops later
            ' builds from saving it again.
            If Confirm_Flag Then 'save the file with right params
                SaveToFile_AxlesFileWithRightParameters(sWimGeneralString_N_W_S_d)
                Confirm_Flag = False
            End If

        Catch ex As Exception
            AppendLogFile("Do_Report_String_3()", "? ex ", ex.Message)
            ' On any error the whole report is replaced by the error message.
            TxtResults_Text = "ERROR" + vbNewLine + ex.Message
        End Try

    End Sub

    Private Sub btnReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnReport.Click
        Do_Report_From_file()
    End Sub

    '---------------------------------------------------------------
    Private Function SetLeft0(ByVal iNumber As Integer) As String
        '----------------------------------------------
        If iNumber > 100 Then
            Return iNumber.ToString()
        Else
            ' Adding 100 and dropping the first digit pads values below 100 to two digits: 7 gives
            ' "107" and then "07". Values above 100 are returned unchanged.
            Return (100 + iNumber).ToString().Substring(1)
        End If
    End Function

    Private Sub Do_STRU_axleRT_from_AxleString(ByVal AxleString As String, ByVal index As Integer) '16
        '---------------------------------------------------------------------------
        If iLastWagonType > iWagonType Then
            Exit Sub
        End If

        Dim sLine As String
        Dim iPos As Integer

        Dim sWimAxleArray(4) As String
        Dim iCurFieldIndex As Integer
        Dim iFieldCount As Integer


        Try '---------------------------------------------------------------------
            iPos = AxleString.IndexOf("#")
            ' Only the text after the first "#" is parsed. Without a "#", DoStop runs, sLine stays
            ' unset, and the Replace below throws into the catch.
            If iPos >= 0 Then sLine = AxleString.Substring(iPos + 1) Else DoStop()
            sLine = sLine.Replace(" ", ",")
            sLine = sLine.Replace(" ", ",")
            sLine = sLine.Replace(vbLf, "")
            iCurFieldIndex = -1

            While True
                iPos = sLine.IndexOf(",,")
                If iPos < 0 Then Exit While
                sLine = sLine.Replace(",,", ",")
            End While

            ' After spaces become commas and runs of commas collapse, field 0 is the order number,
            ' then weight, speed and distance.
            sWimAxleArray = sLine.Split(",")
            iFieldCount = UBound(sWimAxleArray) + 1
            ' A line with fewer than four fields stops the run and leaves STRU_axleRT unchanged.
            If iFieldCount <= 3 Then DoStop() : Exit Sub 'CRASH
            ' The array is resized to the given index each time, so UBound(STRU_axleRT) equals the
            ' last axle stored. Get_Average_Speed uses that as the axle count.
            ReDim Preserve STRU_axleRT(index) 'the previous information is saved

            '---OrderNumder Order Number-----------------------------------
            iCurFieldIndex += 1
            If iFieldCount > iCurFieldIndex Then
                If IsNumeric2(sWimAxleArray(iCurFieldIndex)) Then
                    ' An order number of zero calls DoStop but is still stored below.
                    If CInt(sWimAxleArray(iCurFieldIndex)) = 0 Then DoStop()
                    STRU_axleRT(index).OrderNumder = sWimAxleArray(0) 'OrderNumder 
                Else
                    DoStop() 'Crash
                End If
            Else
                ' Fixed fallback values for missing trailing fields; not reached, as a line with
                ' fewer than four fields has left above.
                STRU_axleRT(index).OrderNumder = 11 'init
            End If '-------------------------------------------------------

            '---Weight--------------------------------------
            iCurFieldIndex += 1
            If iFieldCount > iCurFieldIndex Then
                If IsNumeric2(sWimAxleArray(iCurFieldIndex)) Then
                    STRU_axleRT(index).Weight = sWimAxleArray(1)  'Weight
                Else
                    DoStop() 'Crash
                End If
            Else
                STRU_axleRT(index).Weight = 111#
            End If '---------------------------------------

            '---Speed_km_h--------------------------------------
            iCurFieldIndex += 1
            If iFieldCount > iCurFieldIndex Then
                If IsNumeric2(sWimAxleArray(iCurFieldIndex)) Then
                    STRU_axleRT(index).Speed_km_h = sWimAxleArray(2) 'Speed_km_h 
                Else
                    DoStop() 'Crash
                End If
            Else
                STRU_axleRT(index).Speed_km_h = 222.0F
            End If '---------------------------------------

            '---Distance_mm--------------------------------------
            iCurFieldIndex += 1
            If iFieldCount > iCurFieldIndex Then
                If IsNumeric2(sWimAxleArray(iCurFieldIndex)) Then
                    STRU_axleRT(index).Distance_mm = sWimAxleArray(3) 'Distance_mm 
                Else
                    DoStop() 'Crash
                End If
            Else
                STRU_axleRT(index).Distance_mm = 333.0F
            End If '---------------------------------------

            AppendLogFile("Do_STRU_axleRT_from_AxleString", "index", index)
            ' Each stored axle is fed to Get_Wagon_Weight only while no parameter is marked not
            ' available.
            If Not Are_Parameter_N_A() Then
                If STRU_axleRT(index).OrderNumder = 0 Then DoStop()
                Get_Wagon_Weight(index)
            Else
                DoStop() 'if any parameter is not received
            End If

        Catch ex As Exception '---------------------------------------
            AppendLogFile("Do_STRU_axleRT_from_AxleString", "ex", ex.Message)
        End Try

    End Sub

    '30
    Private Sub Get_Wagon_Weight(ByVal Index As Integer)
        '-------------------------------
        Const sLocT As String = "Locomotive   Gross: "
        Const sTrainT As String = "End of Train Gross: "
        Const sWagonT As String = "Wagon # "
        Dim sMeaseureT As String

        Dim sFormat As String
        ' Static, so the running sum survives between calls; it is zeroed on a run's first axle and
        ' when the locomotive or a wagon completes.
        Static fWagonWgt As Single
        ' Axle 1 starts a new run, so a total left from a previous train is dropped.
        If Index = 1 Then fWagonWgt = 0

        Dim sUnitSuffix As String

        sFormat = "00000" + gsCurResolutionFormat
        ' The running caption is always the end-of-train one, so a wagon in progress is shown as
        ' "End of Train Gross:".
        sMeaseureT = sTrainT ' Default caption . it could be sLocT
        sUnitSuffix = " " + LbLUnit.Text
        ' Truck runs keep no wagon totals.
        If RBTruck.Checked Then
            Exit Sub
        End If

        Dim sCurWagonString As String

        Try '-----------------------------------------------------------------------------------

            ' Axles 1 to iHeadLastIndex are summed as the locomotive. After it, iEndWagonIndex =
            ' iHeadLastIndex, so the first wagon starts on the next axle.
            If Index <= iHeadLastIndex Then 'The Locomotive
                iStartWagonIndex = 1
                iEndWagonIndex = iHeadLastIndex

                iCurWagonCounter = 0 '1-st wagon
                fWagonWgt += STRU_axleRT(Index).Weight
                CurWagonCounter_flag = False

                ' Assigned rather than appended, so the summary restarts with the locomotive line
                ' on each run.
                If Index = iHeadLastIndex Then 'locomotive ends here
                    TotalWagonString = "Locomotive   Gross: " + Kill_L_0(fWagonWgt.ToString(sFormat)) + sUnitSuffix + vbCrLf
                    TotalWagonString += "-----------------------------" + vbCrLf
                    fWagonWgt = 0
                End If
            Else '---------------------------------------
                ' With iHeadLastIndex = 4 and iWagonType = 4, axle 5 opens wagon 1 over axles 5 to
                ' 8, and axle 8 completes it as "Wagon # 001".
                If Not CurWagonCounter_flag Then 'start a new wagon
                    iStartWagonIndex = iEndWagonIndex + 1
                    iEndWagonIndex = iStartWagonIndex + iWagonType - 1

                    CurWagonCounter_flag = True
                    iCurWagonCounter += 1
                    fWagonWgt += STRU_axleRT(Index).Weight
                    fLastWagonWgt = fWagonWgt
                    ' Taken before the wagon is added, so the real-time report shows finished
                    ' wagons plus this one under the end-of-train caption.
                    PrevTotalWagonString = TotalWagonString
                    sLastWagonString = sMeaseureT + Kill_L_0(fLastWagonWgt.ToString(sFormat)) + sUnitSuffix

                Else ' The wagon is not ready
                    If Index <= iEndWagonIndex Then
                        fWagonWgt += STRU_axleRT(Index).Weight
                        fLastWagonWgt = fWagonWgt
                        sLastWagonString = sMeaseureT + Kill_L_0(fLastWagonWgt.ToString(sFormat)) + sUnitSuffix
                        ' On the wagon's last axle, its line is added to the on-screen labels and
                        ' TotalWagonString, and the flag and sum are reset for the next wagon.
                        If Index = iEndWagonIndex Then 'The Wagon is ready
                            sCurWagonString = ""
                            sCurWagonString = sWagonT + iCurWagonCounter.ToString("000") + "  Gross: " + Kill_L_0(fWagonWgt.ToString(sFormat)) + sUnitSuffix
                            sLastWagonString = sMeaseureT + Kill_L_0(fWagonWgt.ToString(sFormat)) + sUnitSuffix

                            Me.mtrxWagonNumber.Text = "  Wagon # " + iCurWagonCounter.ToString("000")
                            Me.mtrxWagonWgt.Text = "     Gross: " + vbCrLf + "  " + Kill_L_0(fWagonWgt.ToString(sFormat)) + sUnitSuffix

                            ' The parameter group is hidden to show the large wagon number and
                            ' weight labels.
                            GrParameters.Visible = False
                            mtrxWagonWgt.Visible = True
                            Me.mtrxWagonNumber.Visible = True
                            ' The snapshot excludes the wagon just finished; it appears only as
                            ' sLastWagonString until the next wagon starts.
                            PrevTotalWagonString = TotalWagonString
                            TotalWagonString = TotalWagonString + sCurWagonString + vbCrLf
                            CurWagonCounter_flag = False
                            fWagonWgt = 0
                        End If
                    Else
                        ' An axle past the current wagon's range is only logged and its weight is
                        ' not counted.
                        AppendLogFile("Get_Wagon_Weight()", "if {Index > iEndWagonIndex", "Index =" + CStr(Index) + " iEndWagonIndex =" + CStr(iEndWagonIndex))
                    End If
                End If
            End If '---------------------------------------
        Catch ex As Exception 'if {Index > iEndWagonIndex
            AppendLogFile("Get_Wagon_Weight()", "ex", ex.Message)
        End Try

    End Sub

    '22-26
    '--------------------------------------
    Private Function Get_Average_Speed() As Single
        '-------------------------------------------
        Dim fTotalSpeed As Single
        Dim fCount As Single
        Dim i As Integer
        Dim fTotalWgt As Single

        fTotalSpeed = 0
        fCount = 0
        fTotalWgt = 0 'Total Weight
        ' Entries run from 1 to UBound, and index 0 is not summed.
        fCount = UBound(STRU_axleRT)

        Try '-----------------------------------------------------------
            For i = 1 To fCount
                fTotalSpeed += STRU_axleRT(i).Speed_km_h
                fTotalWgt += STRU_axleRT(i).Weight
            Next

            ' The total weight and axle count are published to shared fields for use outside this
            ' function.
            gfTotalWeight = fTotalWgt
            giTotalAxles = fCount
            ' Axles at 10, 12 and 14 km/h give 36 / 3 = 12.00. With no axles the result is 0
            ' instead of a division by zero.
            If fCount > 0 Then
                Get_Average_Speed = fTotalSpeed / fCount
            Else
                Get_Average_Speed = 0
            End If

        Catch ex As Exception
            AppendLogFile("Get_Average_Speed()", "ex", ex.Message)
        End Try

    End Function

    '422-427
    Private Function Kill_L_0(ByVal sStringNumber As String) As String
        '------------------------------------------------------
        Dim i As Integer
        Dim iLeftLength As Integer
        Dim sTempLeft As String
        Dim sTempRight As String
        Dim sChar As String
        Dim sSpaces As String

        sTempLeft = ""
        sTempRight = ""
        sChar = "0"

        ' A point at index 0, or none at all, counts as no point. A comma-decimal string such as
        ' "00123,45" is then scanned whole and gives "  123,45".
        iLeftLength = sStringNumber.IndexOf(".") 'Find .
        sSpaces = ""
        If iLeftLength > 0 Then
            sTempLeft = sStringNumber.Substring(0, iLeftLength)
            sTempRight = sStringNumber.Substring(iLeftLength)
        Else
            sTempLeft = sStringNumber
            iLeftLength = sTempLeft.Length
        End If

        ' The scan stops at the first non-zero character or at the last integer digit. An empty
        ' string skips the loop and returns an empty string.
        For i = 0 To iLeftLength - 1 'find position of the first nozero
            sChar = sTempLeft.Substring(i, 1)
            If sChar <> "0" Or i = iLeftLength - 1 Then
                sSpaces = New String(" "c, i)
                Exit For
            End If
        Next

        ' Leading zeros of the integer part become spaces, so the width stays fixed and columns
        ' line up: "00123.45" gives "  123.45" and "00000.50" gives "    0.50", the last digit
        ' before the point being kept. A string starting with "-" or "." comes back unchanged.
        Return sSpaces + sTempLeft.Substring(i) + sTempRight

    End Function        ' of KillLeadingZeros

    '***********************************
    Private Function Insufficient_number_of_Axles() As Boolean
        '------------------------------------------------------

        If miAxle < iWagonType + iLastWagonType + iHeadLastIndex Then
            ' The minimum is one locomotive, one wagon and one end-of-train group. With 4 axles
            ' each, 11 axles show this message and return True.
            MessageBox.Show("Insufficient Axles.", "Attention", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Insufficient_number_of_Axles = True
        Else
            Insufficient_number_of_Axles = False
        End If
    End Function

    '----------------------------------------------------------
    Private Sub txtAutoStop_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAutoStop.TextChanged
        '----------------------------------------------------------
        Txt_box_Changed(sender, f_AutoStop_Min, f_AutoStop_Max, f_AutoStop)
        Dim fTempValue As Single

        ' Txt_box_Changed applies the f_AutoStop range handling first; the tooltip is updated only
        ' when the text is numeric.
        If IsNumeric2(txtAutoStop.Text) Then
            fTempValue = txtAutoStop.Text
            ' Zero or a negative value disables the automatic stop, and the tooltip says so.
            If fTempValue <= 0 Then
                toolTip1.SetToolTip(txtAutoStop, "Never terminates Wim-mode.")
            Else
                toolTip1.SetToolTip(txtAutoStop, "Automatically Terminates Wim-mode if there is no axle for more than " + CStr(CSng(txtAutoStop.Text)) + " seconds.")
            End If
        End If
    End Sub


End Class
