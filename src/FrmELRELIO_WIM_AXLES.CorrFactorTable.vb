Imports System.IO
Imports System.Drawing

Partial Public Class FrmELRELIO_WIM_AXLES
    Inherits System.Windows.Forms.Form

#Region "Shapes Declaration"

    ''' <summary>
    ''' Holds one axle reading: order number, weight, speed in km/h and distance in mm. The
    ''' constructor copies its four arguments into those fields in the same order.
    ''' </summary>
    Structure TrainAxle
        Dim OrderNumder As Integer
        Dim Weight As Single
        Dim Speed_km_h As Single
        Dim Distance_mm As Single
        Sub New(ON_p As Integer, wgt_p As Single, speed_p As Single, Dist_p As Single)
            Me.OrderNumder = ON_p
            Me.Weight = wgt_p
            Me.Speed_km_h = speed_p
            Me.Distance_mm = Dist_p
        End Sub
    End Structure
    Structure Left_RightControls
        Dim LBL As Control
        Dim TXT As Control
        Dim LBLName As String
        Dim TxtName As String
        Dim SpaceLR As Integer
        ''' <summary>
        ''' Lays out a label and a text box on one row that is Max_X_Size wide. The text box is
        ''' right-aligned, at the label's top and height. Example: with a label 100 wide, a text box
        ''' 80 wide and the default 400, SpaceLR is 220 and the text box's Left is the label's Left
        ''' plus 320. If the two widths add up to more than Max_X_Size, SpaceLR goes negative and
        ''' the text box overlaps the label. Of the structure's own fields, only SpaceLR is
        ''' assigned.
        ''' </summary>
        Sub New(LBLText_p As String, LBLControl_p As Control, TXTText_p As String, TXTControl_p As Control, Optional Max_X_Size As Integer = 400)
            LBLControl_p.Text = LBLText_p
            TXTControl_p.Text = TXTText_p
            SpaceLR = Max_X_Size - TXTControl_p.Width - LBLControl_p.Width
            TXTControl_p.Top = LBLControl_p.Top
            TXTControl_p.Left = LBLControl_p.Left + LBLControl_p.Width + SpaceLR
            TXTControl_p.Height = LBLControl_p.Height
        End Sub
    End Structure

#End Region


    ''' <summary>
    ''' Requests the zero (R6) and the gain (R7) through Read_ELRELIO_WIM and then reads each answer
    ''' from LBLWork.Text. The gain must be numeric, must convert to Single and must lie in 0..1
    ''' inclusive. For example, "0.5" is accepted, but "1.5" or "abc" counts as no calibration.
    ''' </summary>
    Private Sub Read_Calib_Zero_and_Gain()
        Dim bNoCalibrationv As Boolean = False
        Dim sAnswer As String

        'read iCalibZero,  fCalibGain 
        Read_ELRELIO_WIM("R6" & vbCr, LBLWork, "0", sAnswer, "-123")
        iCalibZero = LBLWork.Text
        Read_ELRELIO_WIM("R7" & vbCr, LBLWork, "0.000000", sAnswer, "-0.01234")
        If IsNumeric2(LBLWork.Text) Then
            Try
                fCalibGain = Convert.ToSingle(LBLWork.Text)
                If fCalibGain < 0 Or fCalibGain > 1 Then bNoCalibrationv = True
            Catch ex As Exception
                bNoCalibrationv = True
            End Try
        Else
            bNoCalibrationv = True
        End If

        ' End stops the whole process at once. Nothing after this point runs, in this method or in
        ' its caller.
        If bNoCalibrationv Then
            Dim sMsg As String = "Attention:" & vbCrLf & "No calibration was found! " & vbCrLf & "Please apply the ELRELIO-WIM-CALIBRATION utility. " & vbCrLf & "Program is terminating."
            MessageBox.Show(sMsg, "No calibration found", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If
    End Sub

    ''' <summary>
    ''' Puts the current first RS485 address into the caption of the current-reading group box.
    ''' </summary>
    Private Sub Update_RS485Address()

        GrCurWeight.Text = "Current Reading " & "(RS485 address = " & iFirstRS485Address & ")"

    End Sub

    ''' <summary>
    ''' Parses one "#...CR" record from TotalString, starting at iAxlePointer, and stores it in
    ''' STRU_axleRT at the index given by its first field. Fields 0 to 3 become order number,
    ''' weight, speed and distance, and the record is then handed to Get_Wagon_Weight. Example: "#1
    ''' 2291 0 33 0" followed by CR gives "1,2291,0,33,0", which sets index 1, weight 2291, speed 0
    ''' and distance 33.
    ''' </summary>
    Private Sub Do_STRU_axleRT_from_AxleStringNew()
        'OrderNumber Example: “#1 2291 0 33 0 1 5 66 0 88 0 99 0 11 ,  0 \r\n”
        If iLastWagonType > iWagonType Then Exit Sub
        Dim uA As Single
        Dim index, iPos, iCrPos, iField, iFieldCount As Integer
        Dim arValue(4) As String
        Dim sRaw As String

        Try
            If TotalString = "" Then Exit Sub

            'STEP 1: FIND “#”
            iPos = TotalString.IndexOf("#", iAxlePointer)
            ' With no "#" at or after the pointer, there is no new record yet, and the method
            ' returns without touching STRU_axleRT.
            If iPos >= 0 Then
                iCrPos = TotalString.IndexOf(vbCr, iPos)
                If iCrPos >= 0 Then
                    ' Takes the text between "#" and CR, excluding both characters.
                    sRaw = TotalString.Substring(iPos + 1, iCrPos - iPos - 1) '[1 2291 0 33 0 1 5 66 0 88 0 99 0 11 , ]
                    ' Moving the pointer to this record's CR makes the next call search from
                    ' there, so each record is parsed only once.
                    iAxlePointer = iCrPos
                Else
                    'System Error
                    DoStop()
                End If
            Else
                Exit Sub 'a zero string is returned
            End If

            'STEP 2 – Remove space before a number
            sRaw = sRaw.Replace(" ", ",")   'Toeptfdt un Gicht - time, position, weight, Ambient temperature….
            sRaw = sRaw.Replace(" ", ",") ' 
            ' Strips any line feeds, so none can end up inside a field.
            sRaw = sRaw.Replace(vbLf, "") ' new line feed "\n"

            'STEP 3: Remove extra spaces or commas
            '[1 2291 0 33 0 1 5 66 0 88 0 99 0 11 , ]
            iField = -1

            ' A single Replace turns ",,," into ",,", so the loop repeats until no doubled comma
            ' remains and each gap becomes one separator.
            Do While True
                iPos = sRaw.IndexOf(",,")
                If iPos >= 0 Then
                    sRaw = sRaw.Replace(",,", ",")
                Else
                    Exit Do
                End If
            Loop
            '[1,2291,0,33,0,1,5,66,0,88,0,99,0,11, 0\r\n]
            arValue = sRaw.Split(",")
            ' A trailing comma yields an empty last element. Elements after index 3 are never
            ' read.
            iFieldCount = arValue.Length

            If iFieldCount <= 3 Then DoStop()         'System Error
            ' The string is converted to an integer on assignment. A non-numeric first field
            ' throws here and ends up in the Catch.
            index = arValue(0) '999999

            ''Expand/resize Array, if necessary
            ReDim Preserve STRU_axleRT(index)

            ' iField starts at -1, so the four increments step through elements 0, 1, 2 and 3 in
            ' turn.
            iField += 1
            If iFieldCount > iField Then
                If IsNumeric2(arValue(iField)) Then
                    If CInt(arValue(iField)) = 0 Then DoStop()
                    ' The order number is the same first field that was used as the array index,
                    ' and it has already been rejected if it is 0.
                    STRU_axleRT(index).OrderNumder = arValue(0)
                Else
                    DoStop()                    'System Error
                End If
            Else
                ' When a field is absent, each member gets its own fixed value instead.
                STRU_axleRT(index).OrderNumder = 11
            End If
            iField += 1
            If iFieldCount > iField Then
                If IsNumeric2(arValue(iField)) Then
                    STRU_axleRT(index).Weight = arValue(1)
                Else
                    DoStop()                    'System Error
                End If
            Else
                STRU_axleRT(index).Weight = 111
            End If
            'speed - km/h (1Byte, uint 0-255km/h)
            iField += 1
            If iFieldCount > iField Then
                If IsNumeric2(arValue(iField)) Then
                    STRU_axleRT(index).Speed_km_h = arValue(2)
                Else
                    DoStop()                    'System Error
                End If
            Else
                STRU_axleRT(index).Speed_km_h = 222
            End If
            iField += 1
            If iFieldCount > iField Then
                If IsNumeric2(arValue(iField)) Then
                    STRU_axleRT(index).Distance_mm = arValue(3)
                Else
                    DoStop()                    'System Error
                End If
            Else
                STRU_axleRT(index).Distance_mm = 333
            End If

            AppendLogFile("Do_STRU_axleRT_from_AxleString", "index", index)

            ' Only when Are_Parameter_N_A returns False is the record passed on to
            ' Get_Wagon_Weight.
            If Not Are_Parameter_N_A() Then
                If STRU_axleRT(index).OrderNumder = 0 Then DoStop()
                Get_Wagon_Weight(index)
            Else
                DoStop()                    'System Error
            End If

        Catch ex As Exception
            ' Exceptions are only logged. The method returns normally, and the caller is not told
            ' that the record was skipped.
            AppendLogFile("Do_STRU_axleRT_from_AxleString", "ex", ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' The menu command opens the correction factor window.
    ''' </summary>
    Private Sub CmnuShowCorrFactorTable_Click(sender As Object, e As EventArgs) Handles CmnuShowCorrFactorTable.Click
        Show_CorrFactorTable()
    End Sub

    ''' <summary>
    ''' Rewrites CorrectionFactorTable.txt in the exact line order that Load_CorrFactorTable_File
    ''' reads: three header lines, five "speed factor" rows, "End", and then the sum of
    ''' GetLocalCheckSum over every one of those lines. SaveCheckSum.txt is emptied first, and it is
    ''' passed to each GetLocalCheckSum call.
    ''' </summary>
    Public Sub Do_Defaullt_CorrFactorTable_File()
        ' This program is only executed if the correction file is missing or corrupt
        Dim CheckSum, File_Handle, FileHandle_Save As Integer
        Dim iCounter As Integer
        Dim sCheckSumFile, strMsg, sLine As String
        ' FreeFile returns the same number again at the label below, because this handle is not
        ' opened until the save file has been closed. That order must be kept.
        File_Handle = FreeFile()
SaveCheckSum:
        Try
            sCheckSumFile = "SaveCheckSum.txt"
            FileHandle_Save = FreeFile()
            ' Opening for Output creates or truncates the file, so SaveCheckSum.txt starts out
            ' empty.
            FileOpen(FileHandle_Save, sCheckSumFile, OpenMode.Output)
            FileClose(FileHandle_Save)

            CheckSum = 0 : iTotalCheckSum = 0
            FileOpen(File_Handle, "CorrectionFactorTable.txt", OpenMode.Output)
            PrintLine(File_Handle, "csCorrFactorTable_FileName()")      'the name of the configuration file (CorrectionFactorTable.txt)
            PrintLine(File_Handle, "Speed CorrFactor")                  'speed    correction factor
            PrintLine(File_Handle, "Flag_ChkActivate, False")
            CheckSum = CheckSum + GetLocalCheckSum(sCheckSumFile, "csCorrFactorTable_FileName()")
            CheckSum = CheckSum + GetLocalCheckSum(sCheckSumFile, "Speed CorrFactor")
            CheckSum = CheckSum + GetLocalCheckSum(sCheckSumFile, "Flag_ChkActivate, False")

            iCounter = 0
            For iCounter = 1 To 5
                ' Produces "5 1.000", "10 1.000" and so on up to "25 1.000": speeds 5 to 25 in
                ' steps of 5, each with a neutral factor.
                sLine = iCounter * 5 & " 1.000" 'Do the same precision for both tables
                PrintLine(File_Handle, sLine)
                CheckSum = CheckSum + GetLocalCheckSum(sCheckSumFile, sLine)
            Next

            PrintLine(File_Handle, "End") : CheckSum = CheckSum + GetLocalCheckSum(sCheckSumFile, "End")
            ' The checksum line itself is not added to the sum. The loader reads it separately as
            ' the value to compare against.
            PrintLine(File_Handle, CheckSum)
            FileClose(File_Handle)
        Catch ex As Exception
            FileClose(File_Handle)  'it is also performed with an error!!!
            strMsg = "The process cannot access the file"
            ' Both branches act the same way. If the user answers Yes, the whole file is rewritten
            ' from the label; if No, Do_End_application is called.
            If ex.Message.IndexOf(strMsg) >= 0 Then         'if yes, there is really A problem!
                If Cannot_access_the_file(ex.Message) Then GoTo SaveCheckSum                  '2nd perform of the copy of the line
                Do_End_application()
            Else
                'There is A different reason for this error, e.g. access denied: ask as well
                If Cannot_access_the_file(ex.Message) Then GoTo SaveCheckSum                  '2nd perform of the copy of the line
                Do_End_application()
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Loads the speed and factor table into CFT_fSpeed_CorFacTab and CFT_fCorrFact_CorFacTab at
    ''' indexes 1 to 5, recomputing the checksum over every line up to "End". If the file is
    ''' missing, its checksum does not match, or reading fails for any reason other than a declined
    ''' access retry, a default file is written and loading starts again from the label.
    ''' </summary>
    Public Sub Load_CorrFactorTable_File()
        Dim sLine As String
        Dim CheckSum, File_Handle, FileHandle_Save As Integer
        Dim iSpeedIndex As Integer
        Dim sCheckSumFile As String
        Dim arFields() As String
        Dim strTmp, strMsg As String
CheckCorrespondingFiless:
        ' As in the writer, FreeFile gives the same number again below. It stays valid only
        ' because FileHandle_Save is closed before this handle is opened.
        File_Handle = FreeFile()
        Try
            If File.Exists("CorrectionFactorTable.txt") Then
                'Read the file SaveCheckSum.txt
                sCheckSumFile = "SaveCheckSum.txt"
                FileHandle_Save = FreeFile()
                FileOpen(FileHandle_Save, sCheckSumFile, OpenMode.Output)
                FileClose(FileHandle_Save)

                ''------------------------------------------------------------------------
                'Open the file
                CheckSum = 0 : iTotalCheckSum = 0
                FileOpen(File_Handle, "CorrectionFactorTable.txt", OpenMode.Input)

                'the name of the configuration file (CorrectionFactorTable.txt)
                sLine = LineInput(File_Handle) : CheckSum = CheckSum + GetLocalCheckSum(sCheckSumFile, sLine)
                'speed    correction factor
                sLine = LineInput(File_Handle) : CheckSum = CheckSum + GetLocalCheckSum(sCheckSumFile, sLine)
                sLine = LineInput(File_Handle) : CheckSum = CheckSum + GetLocalCheckSum(sCheckSumFile, sLine)

                ' Any "True" in the third line turns speed correction on. The default file writes
                ' "False", so correction starts off.
                Flag_ChkActivate = (sLine.IndexOf("True") >= 0)

                'read 5 lines
                iSpeedIndex = 0
                ' A bound of 5 gives six slots. Index 0 is never filled, and the table uses slots
                ' 1 to 5.
                ReDim Preserve CFT_fSpeed_CorFacTab(5)
                ReDim Preserve CFT_fCorrFact_CorFacTab(5)
                For iSpeedIndex = 1 To 5
                    sLine = LineInput(File_Handle) : CheckSum = CheckSum + GetLocalCheckSum(sCheckSumFile, sLine)
                    ' Only spaces separate the fields: the first is the speed and the second the
                    ' factor. Each is converted on assignment to the array's element type.
                    arFields = DoOnly1spaceAsSeporator(sLine)
                    CFT_fSpeed_CorFacTab(iSpeedIndex) = arFields(0)
                    CFT_fCorrFact_CorFacTab(iSpeedIndex) = arFields(1)
                Next
                'read a line
                ' Read the next line
                sLine = LineInput(File_Handle) : CheckSum = CheckSum + GetLocalCheckSum(sCheckSumFile, sLine)

                ' This last line holds the stored checksum and is not added to the running sum.
                sLine = LineInput(File_Handle)
                'check if the file is corrupted
                FileClose(File_Handle)
                ' Trim removes the leading space that PrintLine writes before a positive number. A
                ' non-numeric line makes CInt throw, and the Catch then rewrites the default file.
                If CheckSum <> CInt(sLine.Trim) Then
                    strTmp = "Correction Factors table is corrupt. " & vbCrLf & _
                              "All correction factors are set to the default (1.000)." & vbCrLf & _
                              "Click 'OK’ to continue." & vbCrLf
                    MessageBox.Show(strTmp, "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Do_Defaullt_CorrFactorTable_File()
                    GoTo CheckCorrespondingFiless
                End If
            Else
                Do_Defaullt_CorrFactorTable_File()
                GoTo CheckCorrespondingFiless
            End If ''------------------------------------------------------------------------

        Catch ex As Exception
            FileClose(File_Handle)  'it is also performed with an error!!!
            strMsg = "The process cannot access the file"
            If ex.Message.IndexOf(strMsg) >= 0 Then         'if yes, there is really A problem!
                If Cannot_access_the_file(ex.Message) Then
                    Do_Defaullt_CorrFactorTable_File()
                    GoTo CheckCorrespondingFiless                  '2nd perform of the copy of the line
                End If
                Do_End_application()
            Else 'There is A different reason for this error 'and now try it again! 
                ' Errors other than file access, such as running out of lines or an unconvertible
                ' field, rebuild the default table without asking the user.
                Do_Defaullt_CorrFactorTable_File()
                GoTo CheckCorrespondingFiless                  '2nd perform of the copy of the line
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Trims outer spaces, collapses each run of spaces to one and splits on the space. Example: "
    ''' Station   14453   75      13" gives four fields. An empty input gives a single empty field.
    ''' </summary>
    Function DoOnly1spaceAsSeporator(stringWithSpaces As String) As String()
        Dim sTemp As String = stringWithSpaces
        Dim MultiSpaceIndex, istringWithSpaces As Integer


        sTemp = sTemp.Trim(" ")
        'Replace 2 or more spaces
        MultiSpaceIndex = sTemp.IndexOf("  ")
        If MultiSpaceIndex > 0 Then
            Do While MultiSpaceIndex > 0
                sTemp = sTemp.Replace("  ", " ")
                MultiSpaceIndex = sTemp.IndexOf("  ")
            Loop

            ' " Station   14453   75      13" is processed
        End If
        Return sTemp.Split(" ")
    End Function

    ''' <summary>
    ''' Returns 1 unless correction is active. Otherwise it takes the second space-separated token
    ''' as the speed and returns the factor of the table row with the nearest speed. Example: with
    ''' speeds 5 to 25, "2291 12 33" picks row 2 (speed 10, distance 2). "2291 12" has no space
    ''' after the speed, so it returns 1.
    ''' </summary>
    Function GetfSpeed2WgtCorectionFactor(ByVal sWgt_Speed_Distance As String) As Single
        '' Search for the best speed 

        Dim minDist As Single = 11111
        Dim iClosestIndex As Integer
        Dim fCF As Single
        Dim iSpeedIndex, iSpacePos As Integer
        Dim str_Speed_Vag As String : Dim fSpeed As Single
        Dim A() As String

        fCF = 1 : 'Default value

        If Flag_ChkActivate Then
            iSpacePos = sWgt_Speed_Distance.IndexOf(" ")
            If iSpacePos > 0 Then
                str_Speed_Vag = sWgt_Speed_Distance.Substring(iSpacePos).Trim
                iSpacePos = str_Speed_Vag.IndexOf(" ")
                If iSpacePos > 0 Then
                    str_Speed_Vag = str_Speed_Vag.Substring(0, iSpacePos)
                    ''----------------------------------------------------------------------
                    If IsNumeric2(str_Speed_Vag) Then
                        fSpeed = str_Speed_Vag
                        ''----------------------------------------------------------------------
                        For iSpeedIndex = 1 To 5
                            ' The strict comparison keeps the first row on a tie. At speed 7.5,
                            ' rows 5 and 10 are both 2.5 away, so row 1 wins.
                            If minDist > Math.Abs(CFT_fSpeed_CorFacTab(iSpeedIndex) - fSpeed) Then
                                minDist = Math.Abs(CFT_fSpeed_CorFacTab(iSpeedIndex) - fSpeed)
                                iClosestIndex = iSpeedIndex
                                fCF = CFT_fCorrFact_CorFacTab(iSpeedIndex)
                            End If
                        Next
                    End If

                End If

            End If
        End If

        Return fCF
    End Function

    ''' <summary>
    ''' A new table form is created and shown non-modally on each call. Disabling the menu item
    ''' keeps it from being clicked again.
    ''' </summary>
    Sub Show_CorrFactorTable()
        ''Code Adapted from old software
        'Run the correction table
        frm_CorrFactorTable = New frmCorrFactorTable
        frm_CorrFactorTable.Show()
        CmnuShowCorrFactorTable.Enabled = False


    End Sub

    ''' <summary>
    ''' Appends a retry prompt to the exception text. Returns True only when the user chooses Yes,
    ''' the default button.
    ''' </summary>
    Public Function Cannot_access_the_file(ex_Message As String) As Boolean
        Dim res As DialogResult
        Dim strTmp As String = ex_Message & vbCrLf
        strTmp = strTmp & "Click 'Yes' to retry or 'No' to close the application." & vbCrLf

        res = MessageBox.Show(strTmp, "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        If res = Windows.Forms.DialogResult.Yes Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Sets the control's text color to match its enabled state, and Refresh repaints it
    ''' immediately.
    ''' </summary>
    Public Sub Show_Button_EnDisablbed(oButton As Control)

        If oButton.Enabled Then
            oButton.ForeColor = SystemColors.HighlightText
        Else
            oButton.ForeColor = SystemColors.ControlDark
        End If
        oButton.Refresh()

    End Sub
End Class
