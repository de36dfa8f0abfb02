' Builds an axle report from a previously saved axles text file and can write corrected header
' values back into that file. Do_Report_From_file lets the operator pick a file and passes it to
' GetGenWimStringFrom_Axles_File. That function loads the header values into the form's controls
' and stores the dates, times and caption in shared fields. It returns the axle lines, or a code
' containing "BAFS" when it fails. For train files, the method then polls, pumping messages, until
' the four parameters are filled in and Confirm is clicked; truck files are confirmed at once.
' Other helpers write the default combo-box option files, rewrite the axles file when its header
' was edited, check an axle count and append to the log file.
#Region "Imports"

Imports System
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices

Imports System.Drawing.Printing
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Data.SqlClient

Imports NineRays.Win.Widgets
Imports FENMETIX.GlobalConsts
Imports FENMETIX.GlobalVars
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports System.Math

#End Region

Partial Public Class FrmELRELIO_WIM_AXLES
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on the UI thread and stays inside busy-wait loops that call DoEvents, so button
    ''' handlers run between passes and change the shared flags these loops poll.
    ''' </summary>
    Private Sub Do_Report_From_file()

        Dim CurrentPath As String = System.IO.Directory.GetCurrentDirectory()

        ' If the operator cancels the file dialog, the method leaves before any control state
        ' changes.
        If Not SelectFileNameForOpen("Axles_", "Select Axles File Name to Create the Report") Then
            Exit Sub
        End If

        GrVehicleType.Visible = RBTruck.Checked

        Do_Enable_all_cbx(RBTrain.Checked)

        AutoFileName = AutoFileName

        Do_Disabled_Buttons(False)

        ' The name is joined to LastPath without adding a separator, so the path only resolves
        ' when LastPath ends with one; AutoFileName then holds the full path used by the print
        ' window and by the save routine.
        Dim Source_Axles_File As String = LastPath & AutoFileName
        AutoFileName = Source_Axles_File


        If System.IO.File.Exists(AutoFileName) Then
            sWimGeneralString_N_W_S_d = GetGenWimStringFrom_Axles_File(AutoFileName)

            ' The parser's error results are codes beginning with "BAFS", so a valid axles file
            ' must not contain that text in its axle lines.
            If sWimGeneralString_N_W_S_d.IndexOf("BAFS") >= 0 Then
                MessageBox.Show("File " & AutoFileName & " has bad file structure.", "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)

                btnReport.Visible = True
                btnCancelReport.Visible = False
                Exit Sub
            End If

            'Check Current Parameters
            '------------------------------------
            If TruckFile_Flag Then
                ' Truck files need no axle parameters, so the report is produced as if Confirm had
                ' been clicked; the confirm flag this sets makes the loop below finish on its
                ' first pass.
                btnConfirmParameters___Click()
            Else
                ' Train files wait for an explicit click, so a click left over from an earlier run
                ' is cleared first.
                User_clcked_ConfirmParameters_Flag = False
                Me.Refresh()
            End If


            ' Alternates between two waiting states: parameters filled in (wait for Confirm) and
            ' parameters N/A (wait until they are filled); it is left only through Exit Sub or the
            ' Exit While inside the confirm branch.
            While True
                'CHECK IF Parameter IS N/A
                '--------------------------------------
                If Not Are_Parameter_N_A() Then

                    btnConfirmParameters.Visible = True
                    btnConfirmParameters.Enabled = True

                    ' Moves the Confirm button 3 pixels right and back, 600 ms each way, to draw
                    ' the operator's attention, and checks the flags again on each cycle.
                    While Not User_clcked_ConfirmParameters_Flag

                        ' If a field is set back to N/A while waiting, the button is hidden and
                        ' the outer loop switches to the N/A state.
                        If Are_Parameter_N_A() Then
                            btnConfirmParameters.Visible = False
                            Exit While
                        ElseIf User_clcked_ConfirmParameters_Flag Then
                            btnConfirmParameters.Visible = False
                            Exit Sub

                        ElseIf User_clcked_CancelReport_Flag Then
                            ' Cancel re-enables the buttons and clears its own flag so the next
                            ' report run does not start out cancelled.
                            Do_Disabled_Buttons(True)
                            btnConfirmParameters.Visible = False
                            User_clcked_CancelReport_Flag = False
                            Exit Sub
                        End If

                        btnConfirmParameters.Left += 3
                        btnConfirmParameters.Refresh()
                        Delay(600)
                        System.Windows.Forms.Application.DoEvents()

                        btnConfirmParameters.Left -= 3
                        btnConfirmParameters.Refresh()
                        Delay(600)
                        System.Windows.Forms.Application.DoEvents()
                    End While

                    ' A click runs btnConfirmParameters___Click, which hides the button, so the
                    ' outer loop makes one more pass: the button is shown again, the inner loop is
                    ' skipped because the flag is set, and this block hides it, re-enables the
                    ' buttons and exits.
                    If btnConfirmParameters.Visible Then
                        If User_clcked_ConfirmParameters_Flag Then
                            btnConfirmParameters.Visible = False
                            Do_Disabled_Buttons(True)
                            Exit Sub
                        End If
                        Exit While
                    End If
                Else
                    'Parameters are N/A
                    '------------------------------------
                    lblErrMessage.Text = cParameters_are_N_A
                    lblErrMessage.Visible = True
                    btnConfirmParameters.Visible = False

                    ' Poll every 150 ms until all four fields have values, or until the operator
                    ' cancels. The outer loop then shows the Confirm button again.
                    While Are_Parameter_N_A()
                        ' The cancel flag is cleared here so that the next run does not stop
                        ' immediately.
                        If User_clcked_CancelReport_Flag Then
                            lblErrMessage.Visible = False
                            User_clcked_CancelReport_Flag = False
                            Exit Sub
                        End If
                        Delay(150)
                        System.Windows.Forms.Application.DoEvents()
                    End While

                    ' The message is cleared before the outer loop returns to the confirm state.
                    lblErrMessage.Text = ""
                    lblErrMessage.Visible = False
                End If
            End While
        Else
            MessageBox.Show("File " & Source_Axles_File & "  does not exist.", "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Reads the layout written by SaveToFile_AxlesFileWithRightParameters: path line, header line,
    ''' ID line, operator line, three axle-count lines (trains only), direction, blank line, start
    ''' date, start time, caption, axle lines up to a blank line, end date, end time and a final
    ''' line. It fills the controls and the shared Before/After fields as it goes and sets
    ''' TruckFile_Flag.
    ''' </summary>
    Private Function GetGenWimStringFrom_Axles_File(ByVal sAxles_File As String) As String

        Dim sAxlesFilePath As String = sAxles_File

        Dim fnum_Axles_File As Int32

        Dim s_Line As String = ""
        Dim sGeneralString As String = ""

        Try

            Dim iLine As Int32
            ' For a missing file, control jumps past every Return, so the result is Nothing rather
            ' than a BAFS code.
            If Not System.IO.File.Exists(sAxlesFilePath) Then
                GoTo End133
            End If

            iLine = -1

            fnum_Axles_File = FreeFile()
            FileOpen(fnum_Axles_File, sAxlesFilePath, OpenMode.Input)

            ' The first line holds the file's own path and is discarded.
            s_Line = LineInput(fnum_Axles_File)

            ' The ID line normally comes third, after the header line, but it is also accepted as
            ' the second line.
            s_Line = LineInput(fnum_Axles_File)

            If s_Line.IndexOf(csTrainID) >= 0 Then
            Else
                s_Line = LineInput(fnum_Axles_File)
            End If

            ' A line with neither the train marker nor the truck marker rejects the file with
            ' BAFS12 and leaves train mode set.
            If s_Line.IndexOf(csTrainID) < 0 Then
                If s_Line.IndexOf(csTruckID) < 0 Then
                    FileClose(fnum_Axles_File)
                    TruckFile_Flag = False
                    Return "BAFS12"
                Else
                    TruckFile_Flag = True
                End If
            Else
                TruckFile_Flag = False
            End If

            GrVehicleType.Visible = TruckFile_Flag

            ' Parsed values go straight into the controls and overwrite whatever the operator had
            ' entered before.
            txtTrainID.Text = GetParam_StrValueFromString(s_Line)
            s_Line = LineInput(fnum_Axles_File)
            cbxOperatorName.Text = GetParam_StrValueFromString(s_Line)

            If Not TruckFile_Flag Then
                ' The file's values are captured once they are in the controls.
                ' Are_Parameters_changed compares against these to decide whether to rewrite the
                ' file.
                sTrainIDBeforeCorrection = txtTrainID.Text
                sOperatorNameBeforeCorrection = cbxOperatorName.Text

                s_Line = LineInput(fnum_Axles_File)
                cbxLocomotiveNumberOfAxles.Text = GetParamValueFromString(s_Line)

                s_Line = LineInput(fnum_Axles_File)
                cbxNumberOfAxlesPerWagon.Text = GetParamValueFromString(s_Line)

                s_Line = LineInput(fnum_Axles_File)
                cbxLastWagonNumberOfAxles.Text = GetParamValueFromString(s_Line)
                ' The three counts are captured only after all of them are read, so
                ' Are_Parameters_changed compares them with the values as loaded.
                sLocomotiveNumberOfAxlesBeforeCorrection = cbxLocomotiveNumberOfAxles.Text
                sNumberOfAxlesPerWagonBeforeCorrection = cbxNumberOfAxlesPerWagon.Text
                sLastWagonNumberOfAxlesBeforeCorrection = cbxLastWagonNumberOfAxles.Text

            End If
            s_Direction = LineInput(fnum_Axles_File)

            ' This skipped line is the blank line left by the trailing line break of
            ' GetReportCaption when the save routine writes it with PrintLine.
            s_Line = LineInput(fnum_Axles_File)
            s_DateStart = LineInput(fnum_Axles_File)
            s_TimeStart = LineInput(fnum_Axles_File)

            ' The start date and time are kept verbatim, so a rewrite by the save routine
            ' reproduces them unchanged.
            StartDateAfterCorrection = s_DateStart
            StartTimeAfterCorrection = s_TimeStart

            s_Line = LineInput(fnum_Axles_File)

            CaptionAfterCorrection = s_Line

            ' Axle records run until the first blank line, and each one is joined with CRLF; lines
            ' "A" and "B" give "A" CRLF "B" CRLF. If the loop ends at end of file instead, the
            ' next LineInput throws and the Catch returns BAFS13.
            While Not EOF(fnum_Axles_File)
                s_Line = LineInput(fnum_Axles_File)

                If s_Line = "" Then
                    Exit While
                Else
                    If s_Line.Substring(0, 3) = "#25" Then
                    End If
                    sGeneralString += s_Line & vbCrLf

                End If
            End While

            ' The end date must carry "End Date:" (otherwise BAFS11), and the end time must carry
            ' "End Time:" (otherwise BAFS12, the same code used for a missing ID marker).
            s_DateEnd = LineInput(fnum_Axles_File)
            If s_DateEnd.IndexOf("End Date:") < 0 Then
                FileClose(fnum_Axles_File)
                Return "BAFS11"
            End If

            s_TimeEnd = LineInput(fnum_Axles_File)
            If s_TimeEnd.IndexOf("End Time:") < 0 Then
                FileClose(fnum_Axles_File)
                Return "BAFS12"
            End If

            EndDateAfterCorrection = s_DateEnd
            EndTimeAfterCorrection = s_TimeEnd

            ' The final line is read but not checked.
            s_Line = LineInput(fnum_Axles_File)

            FileClose(fnum_Axles_File)

            Return sGeneralString

        Catch ex As Exception

            AppendLogFile("GetGenWimStringFrom_Axles_File()", "ex", ex.Message)
            FileClose(fnum_Axles_File)
            Return "BAFS13"
        End Try

End133:
    End Function

    ''' <summary>
    ''' Maps a combo box's text to a count: N/A gives 0, numeric text gives its integer value and
    ''' any other text gives -1.
    ''' </summary>
    Private Function Get_CoboBoxParam(ByVal cbxCoboBox As Control) As Int32

        If cbxCoboBox.Text = cN_A Then
            Return 0
        Else
            If IsNumeric2(cbxCoboBox.Text) Then
                Return CInt(cbxCoboBox.Text)
            Else
                Return -1
            End If
        End If

    End Function

    ''' <summary>
    ''' In truck mode the result is always False. Otherwise it is True if any of the operator name
    ''' or the three axle-count fields shows N/A; the train ID is not checked. It is called on every
    ''' polling pass, so while anything is N/A it keeps unchecking the immediate-report box.
    ''' </summary>
    Friend Function Are_Parameter_N_A() As Boolean

        Dim Is_Parameter_N_A_Flag As Boolean = False

        If RBTruck.Checked Then
            Return Is_Parameter_N_A_Flag
        End If

        If cbxNumberOfAxlesPerWagon.Text = cN_A Then
            Is_Parameter_N_A_Flag = True
        End If

        If cbxLastWagonNumberOfAxles.Text = cN_A Then
            Is_Parameter_N_A_Flag = True
        End If

        If cbxLocomotiveNumberOfAxles.Text = cN_A Then
            Is_Parameter_N_A_Flag = True
        End If

        If cbxOperatorName.Text = cN_A Then
            Is_Parameter_N_A_Flag = True
        End If

        If Is_Parameter_N_A_Flag Then
            ChkGetReportImmediately.Checked = False
        End If

        Return Is_Parameter_N_A_Flag

    End Function

    ''' <summary>
    ''' Holds the confirm logic shared by the button and the truck path. It sets the flags polled by
    ''' Do_Report_From_file and builds the report text. CALL_PRINT_REPORT_FORM must create
    ''' FrmPrint_Report before Do_Report_Interface is called on it.
    ''' </summary>
    Private Sub btnConfirmParameters___Click()

        User_clcked_ConfirmParameters_Flag = True
        Confirm_Flag = True

        Do_Report_String_3()

        MasterForm.CALL_PRINT_REPORT_FORM()

        FrmPrint_Report.Do_Report_Interface()

        btnConfirmParameters.Visible = False
        GrVehicleType.Visible = True

    End Sub

    Private Sub btnConfirmParameters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirmParameters.Click
        btnConfirmParameters___Click()
    End Sub

    ''' <summary>
    ''' Builds the header block, one "label: value" line per field, each ending with CRLF, so the
    ''' string ends with a line break. Axle-count lines appear only in train mode, which matches the
    ''' parser skipping them for trucks. For left-to-right, the first two characters of the radio
    ''' text are dropped and "=&gt;" is appended, so a text "xxAB" gives "AB=&gt;".
    ''' </summary>
    Private Function GetReportCaption() As String

        Dim Caption As String = ""

        Caption = ""
        Caption += LbLTrainID.Text & ": " & txtTrainID.Text & vbCrLf
        Caption += LbLOperatorName.Text & ": " & cbxOperatorName.Text & vbCrLf

        If RBTrain.Checked Then
            Caption += LbLLocomotiveNumberOfAxles.Text & ": " & cbxLocomotiveNumberOfAxles.Text & vbCrLf
            Caption += LbLNumberOfAxlesPerWagon.Text & ": " & cbxNumberOfAxlesPerWagon.Text & vbCrLf
            Caption += LbLLastWagonNumberOfAxles.Text & ": " & cbxLastWagonNumberOfAxles.Text & vbCrLf

        End If

        Dim sDirCaption As String
        If RB_LeftToRight.Checked Then
            sDirCaption = RB_LeftToRight.Text.Substring(2) & "=>"
        Else
            sDirCaption = RB_RightToLeft.Text
        End If

        Caption += GrDirection.Text & ": " & sDirCaption & vbCrLf

        Return Caption

    End Function

    ''' <summary>
    ''' Each call opens a new window and leaves earlier ones open; the counter numbers the titles
    ''' [1], [2] and so on. The results start with a source-file line, followed by TxtResults_Text,
    ''' and the caret is put at the start with nothing selected.
    ''' </summary>
    Friend Sub CALL_PRINT_REPORT_FORM()
        Try

            FrmPrint_Report = New FrmPrintReport()
            iReportWindowCount += 1
            FrmPrint_Report.txtResults.Text = "Source File: " & AutoFileName & vbCrLf
            FrmPrint_Report.txtResults.Text += TxtResults_Text

            FrmPrint_Report.Text = sTRAIN_REPORT & " [" & iReportWindowCount & "]"
            FrmPrint_Report.Show()

            FrmPrint_Report.txtResults.SelectionStart = 0
            FrmPrint_Report.txtResults.SelectionLength = 0

        Catch ex As Exception
            AppendLogFile("CALL_PRINT_REPORT_FORM()", "ex", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The file name serves both as the output path, relative to the current directory, and as the
    ''' selector for the option list. Each list starts with N/A and ends with the signature line. An
    ''' unknown name still creates or truncates the file, because it is opened before the Select,
    ''' and is logged.
    ''' </summary>
    Public Sub Do_cbxFile(ByVal scbxFileName As String)

        Dim sFilePath As String = scbxFileName

        Dim fnum As Integer

        Try

            fnum = FreeFile()
            FileOpen(fnum, sFilePath, OpenMode.Output)

            Select Case scbxFileName

                Case "cbxLastWagonNumberOfAxles.txt"
                    PrintLine(fnum, cN_A)
                    PrintLine(fnum, "2")
                    PrintLine(fnum, "4")
                    PrintLine(fnum, "6")
                    PrintLine(fnum, cVELLENO_Signature)

                Case "cbxLocomotiveNumberOfAxles.txt"

                    PrintLine(fnum, cN_A)
                    PrintLine(fnum, "2")
                    PrintLine(fnum, "3")
                    PrintLine(fnum, "4")
                    PrintLine(fnum, "5")
                    PrintLine(fnum, "6")

                    PrintLine(fnum, "7")
                    PrintLine(fnum, "8")
                    PrintLine(fnum, "9")
                    PrintLine(fnum, "10")
                    PrintLine(fnum, cVELLENO_Signature)


                Case "cbxOperatorName.txt"

                    PrintLine(fnum, cN_A)
                    PrintLine(fnum, "Operator1")
                    PrintLine(fnum, "Operator2")
                    PrintLine(fnum, "Operator3")
                    PrintLine(fnum, cVELLENO_Signature)

                Case "cbxNumberOfAxlesPerWagon.txt"

                    PrintLine(fnum, cN_A)
                    PrintLine(fnum, "2")
                    PrintLine(fnum, "4")
                    PrintLine(fnum, "6")
                    PrintLine(fnum, "8")

                    PrintLine(fnum, cVELLENO_Signature)

                Case Else
                    AppendLogFile("Do_cbxFile()", "Case Else", "scbxFileName=" & scbxFileName)

            End Select

            FileClose(fnum)

        Catch ex As Exception
            AppendLogFile("Do_cbxFile()", "ex", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Shows sToRestoreFile as the message; it returns True for Yes and False for No.
    ''' </summary>
    Private Function ShowAutoCorrectionMessage(ByVal sFileName As String, ByVal sToRestoreFile As String) As Boolean

        Dim Response As DialogResult
        Response = MessageBox.Show(sToRestoreFile, "Attention!!!", MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

        If Response = DialogResult.No Then ' User chose No
            Return False    ' Take no action
        End If

        Return True

    End Function

    ''' <summary>
    ''' Aligns the Min and TimeLimit rows horizontally with the Max row's label, text box and unit
    ''' label. Each row's text box and unit label then take the top and height of that row's own
    ''' label.
    ''' </summary>
    Private Sub Do_AutoZeroInterFace()
        '==============================================
        ' AutoZero Interface
        '==============================================

        LbLAutoZeroMin.Left = LbLAutoZeroMax.Left
        LbLAutoZero_TimeLimit.Left = LbLAutoZeroMax.Left
        LbLAutoZeroMin.Width = LbLAutoZeroMax.Width
        LbLAutoZero_TimeLimit.Width = LbLAutoZeroMax.Width

        txtAutoZeroMin.Left = txtAutoZeroMax.Left
        txtAutoZero_TimeLimit.Left = txtAutoZeroMax.Left
        txtAutoZeroMin.Width = txtAutoZeroMax.Width
        txtAutoZero_TimeLimit.Width = txtAutoZeroMax.Width


        LbLUnit_AutoZeroMin.Left = LbLUnit_AutoZeroMax.Left
        LbLUnit_AutoZero_TimeLimit.Left = LbLUnit_AutoZeroMax.Left

        LbLUnit_AutoZeroMin.Width = LbLUnit_AutoZeroMax.Width
        LbLUnit_AutoZero_TimeLimit.Width = LbLUnit_AutoZeroMax.Width

        txtAutoZeroMax.Top = LbLAutoZeroMax.Top
        LbLUnit_AutoZeroMax.Top = LbLAutoZeroMax.Top
        txtAutoZeroMax.Height = LbLAutoZeroMax.Height
        LbLUnit_AutoZeroMax.Height = LbLAutoZeroMax.Height

        txtAutoZeroMin.Top = LbLAutoZeroMin.Top
        LbLUnit_AutoZeroMin.Top = LbLAutoZeroMin.Top
        txtAutoZeroMin.Height = LbLAutoZeroMin.Height
        LbLUnit_AutoZeroMin.Height = LbLAutoZeroMin.Height

        txtAutoZero_TimeLimit.Top = LbLAutoZero_TimeLimit.Top

        LbLUnit_AutoZero_TimeLimit.Top = LbLAutoZero_TimeLimit.Top
        txtAutoZero_TimeLimit.Height = LbLAutoZero_TimeLimit.Height
        LbLUnit_AutoZero_TimeLimit.Height = LbLAutoZero_TimeLimit.Height

        '==================================================================
    End Sub

    ''' <summary>
    ''' Rewrites the axles file only when all parameters are filled in and at least one header value
    ''' differs from what was loaded. Output mode truncates the file. The header comes from the
    ''' current controls, while the dates, times and caption are the values captured during parsing.
    ''' The axle string ends with CRLF, so PrintLine adds the blank line the parser uses to end the
    ''' axle records.
    ''' </summary>
    Private Sub SaveToFile_AxlesFileWithRightParameters(ByVal New_AxlesString As String)

        If MasterForm.Are_Parameter_N_A() Then
            Exit Sub
        End If

        If Not Are_Parameters_changed() Then
            Exit Sub
        End If

        Dim sFilePath As String = MasterForm.AutoFileName

        Dim fnum As Integer

        Try

            fnum = FreeFile()
            FileOpen(fnum, sFilePath, OpenMode.Output)

            PrintLine(fnum, sFilePath)
            PrintLine(fnum, sRawELRELIO_WIM_TRXXX_report)

            PrintLine(fnum, GetReportCaption())
            PrintLine(fnum, StartDateAfterCorrection)
            PrintLine(fnum, StartTimeAfterCorrection)
            PrintLine(fnum, CaptionAfterCorrection)

            PrintLine(fnum, New_AxlesString)

            PrintLine(fnum, EndDateAfterCorrection)
            PrintLine(fnum, EndTimeAfterCorrection)
            PrintLine(fnum, MasterForm.cVELLENO_Signature)

            FileClose(fnum)

        Catch ex As Exception
            AppendLogFile("SaveToBoard_Setpoint_parameters ()", "ex", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Also stores the three counts in shared fields. It subtracts one locomotive and the last
    ''' wagon from the total; the rest must exceed 1 and be a whole number of wagons. Example: total
    ''' 24, locomotive 4, last wagon 4, per wagon 4 gives 16, and 16 Mod 4 = 0, so True; total 23
    ''' gives 15 Mod 4 = 3, so False.
    ''' </summary>
    Private Function Is_number_of_Axle_Correct(ByVal TotalAxlesNumber As Int32) As Boolean

        LocomotiveNumberOfAxles = Get_CoboBoxParam(cbxLocomotiveNumberOfAxles)
        AxleNumberForOneWagon = Get_CoboBoxParam(cbxNumberOfAxlesPerWagon)
        NumberOfAxlesAfterWagons = Get_CoboBoxParam(cbxLastWagonNumberOfAxles)

        Dim Locomotives_Number As Int32 = 1
        Dim Wagons_Number As Int32

        Dim RemainNumberAfter1Locomotive As Int32 = TotalAxlesNumber - NumberOfAxlesAfterWagons - LocomotiveNumberOfAxles

        If RemainNumberAfter1Locomotive > 1 Then
            Dim RemainMod As Int32 = (RemainNumberAfter1Locomotive Mod AxleNumberForOneWagon)
            If RemainMod <> 0 Then
                Unexpected_no_of_axles()
                Return False
            Else
                Wagons_Number = CInt(RemainNumberAfter1Locomotive / AxleNumberForOneWagon)

                Return True
            End If
        Else
            Unexpected_no_of_axles()
            Return False
        End If


    End Function
    ''' <summary>
    ''' Compares each control with the value captured when the file was parsed and returns True at
    ''' the first difference.
    ''' </summary>
    Private Function Are_Parameters_changed() As Boolean

        If sTrainIDBeforeCorrection <> txtTrainID.Text Then
            Return True
        End If

        If sOperatorNameBeforeCorrection <> cbxOperatorName.Text Then
            Return True
        End If
        If sLocomotiveNumberOfAxlesBeforeCorrection <> cbxLocomotiveNumberOfAxles.Text Then
            Return True
        End If
        If sNumberOfAxlesPerWagonBeforeCorrection <> cbxNumberOfAxlesPerWagon.Text Then
            Return True
        End If
        If sLastWagonNumberOfAxlesBeforeCorrection <> cbxLastWagonNumberOfAxles.Text Then
            Return True
        End If

        Return False

    End Function

    ''' <summary>
    ''' Each entry is three lines; the log file is opened in append mode and closed on every call.
    ''' </summary>
    Friend Sub AppendLogFile(ByVal sSubName As String, ByVal sErrMsg As String, ByVal sNotes As String)

        iFnumLog = FreeFile()
        FileOpen(iFnumLog, sFileNameLog, OpenMode.Append)

        PrintLine(iFnumLog, "Sub Name: " & sSubName)
        PrintLine(iFnumLog, "ErrMsg: " & sErrMsg)
        PrintLine(iFnumLog, "Notes: " & sNotes)

        FileClose(iFnumLog)

    End Sub

End Class
