' Saves the last-used train parameters to a text file and restores them into the form's controls.
' The file holds one "label: value" line per setting in a fixed order and ends with a signature
' line. The reader matches values by position and takes only the text after the first colon, so
' the load, default and save writers must keep the same line order. A failed or missing load goes
' to AutoCorrectionFileTest, and a result of 1 rereads the file. The same part also picks open and
' save file names, leaving the folder in LastPath and the name in AutoFileName. It also slides the
' wagon group and its buttons and builds the report text for an unexpected axle count.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.IO
Imports System.Threading
Imports System.Data.SqlClient
Imports NineRays.Win.Widgets
Imports System.Runtime.InteropServices

Partial Public Class FrmELRELIO_WIM_AXLES
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the settings file line by line into controls and the shared fields f_AutoStop,
    ''' sDirection, sTranstortType and the direction factors. Each LineInput call consumes the next
    ''' line, so the reads must stay in the order the writers print them.
    ''' </summary>
    Private Sub Load_LastTrainParametersFromFile()
        Dim file_no As Integer

        Dim fFactor As Single
        Dim str_value As String
        Dim sFilePath As String = cLastTrainParameters_txt
        Dim line As String = ""

        ' The loop exists only so AutoCorrectionFileTest can ask for another attempt. Every path
        ' that does not continue reaches Exit Do, so the read runs once unless the helper returns
        ' 1.
        Do
            Try
                If System.IO.File.Exists(sFilePath) = True Then
                    Dim isCorrupt As Integer = -1
                    file_no = FreeFile()
                    FileOpen(file_no, sFilePath, OpenMode.Input)

                    ' The first line is a caption and is read only to skip it. The default writer
                    ' puts "LastTrainParameters" there, and the save writer puts the file path
                    ' there.
                    line = LineInput(file_no) ' Caption    
                    line = LineInput(file_no) ' Train ID or Vehicle (ID)
                    Me.txtTrainID.Text = GetParam_StrValueFromString(line)

                    line = LineInput(file_no) ' Operator Name
                    Me.cbxOperatorName.Text = GetParam_StrValueFromString(line)

                    line = LineInput(file_no) '  No. of locomotives axles or HEAD cab position
                    ' GetParamValueFromString returns cN_A for values outside 2..1000 and for
                    ' non-numeric text. For example, "…: 1" puts cN_A into the combo box rather
                    ' than "1".
                    Me.cbxLocomotiveNumberOfAxles.Text = GetParamValueFromString(line)

                    line = LineInput(file_no) '  Number of axles per wagon or car 
                    Me.cbxNumberOfAxlesPerWagon.Text = GetParamValueFromString(line)

                    line = LineInput(file_no) '  Number of the last wagon, or vagon or carriage axles
                    Me.cbxLastWagonNumberOfAxles.Text = GetParamValueFromString(line)

                    line = LineInput(file_no) '  Autostop timer
                    str_value = GetParam_StrValueFromString(line)
                    ' A missing colon or non-numeric text both fall back to f_AutoStop_Max, so the
                    ' timer is never left unset by a bad line.
                    If str_value = cN_A Then
                        f_AutoStop = f_AutoStop_Max
                    Else
                        If IsNumeric2(str_value) Then
                            f_AutoStop = CSng(str_value)
                        Else
                            f_AutoStop = f_AutoStop_Max
                        End If
                    End If
                    ' The text box shows the value rounded to a whole number, e.g. 12.6 displays
                    ' as "13", while f_AutoStop keeps 12.6.
                    Me.txtAutoStop.Text = f_AutoStop.ToString("0")

                    line = LineInput(file_no) '  Get report immediately
                    str_value = GetParam_StrValueFromString(line)
                    If str_value = cN_A Then
                        ChkGetReportImmediately.Checked = False
                    Else
                        ' CInt throws on text that is neither cN_A nor numeric. That exception
                        ' lands in the Catch, and the whole file is treated as corrupt.
                        If CInt(str_value) = 0 Then
                            ChkGetReportImmediately.Checked = False
                        Else
                            ChkGetReportImmediately.Checked = True
                        End If
                    End If

                    line = LineInput(file_no) '  Train Direction Left to Right/Right to Left
                    sDirection = GetParam_StrValueFromString(line)
                    ' Convert.ToBoolean accepts only "True" or "False", ignoring case. Any other
                    ' text throws and is handled as a corrupt file. The right-to-left button is
                    ' always set to the opposite.
                    RB_LeftToRight.Checked = Convert.ToBoolean(sDirection)
                    RB_RightToLeft.Checked = Not (RB_LeftToRight.Checked)

                    line = LineInput(file_no) '  LTR Direct Correction Factor
                    str_value = GetParam_StrValueFromString(line)
                    ' A non-numeric factor becomes 1, so a damaged factor line gives no correction
                    ' rather than a failed load.
                    If IsNumeric2(str_value) = False Then str_value = CStr(1)
                    fFactor = Convert.ToSingle(str_value)
                    fLTR_DirectionFactor = fFactor
                    ' Four decimals are shown, e.g. a factor of 1 displays as "1.0000".
                    Me.txt_LTR_CorrectionFactor.Text = fFactor.ToString("0.0000")

                    line = LineInput(file_no) '  RTL Reverse Correction Factor
                    str_value = GetParam_StrValueFromString(line)
                    If IsNumeric2(str_value) = False Then str_value = CStr(1)
                    fFactor = Convert.ToSingle(str_value)
                    fRTL_DirectionFactor = fFactor
                    Me.txt_RTL_CorrectionFactor.Text = fFactor.ToString("0.0000")

                    ' Set Current correction factor
                    If RB_LeftToRight.Checked Then
                        ' This runs after both factors and the direction are read, so
                        ' fCurrDirectionFactor matches the loaded direction.
                        fCurrDirectionFactor = fLTR_DirectionFactor
                    Else
                        fCurrDirectionFactor = fRTL_DirectionFactor
                    End If

                    line = LineInput(file_no) '  Train Type: Train/Truck
                    sTranstortType = GetParam_StrValueFromString(line)
                    ' Parsed the same way as the direction line: non-boolean text throws into the
                    ' Catch. The cab is then set from the loaded direction.
                    RBTrain.Checked = Convert.ToBoolean(sTranstortType)
                    RBTruck.Checked = Not (RBTrain.Checked)

                    ' Set Cab position by Train direction
                    Set_Cab(RB_RightToLeft.Checked)

                    line = LineInput(file_no) '  Firm Name
                    Me.LBLFirmName.Text = GetParam_StrValueFromString(line)
                    ' Centres the firm label over the weight display. For example, a label 300
                    ' wide and a display 200 wide give dD = 50, so the label starts 50 left of the
                    ' display.
                    Dim dD As Integer = CInt(0.5 * (Me.LBLFirmName.Width - Me.DLED_TRAIN_Wgt.Width))
                    Me.LBLFirmName.Left = Me.DLED_TRAIN_Wgt.Left - dD

                    line = LineInput(file_no) '  Signature
                    ' The last line must equal cVELLENO_Signature. A file cut short before it, or one
                    ' with fewer lines, makes LineInput throw past the end and lands in the Catch,
                    ' so both cases are handled as a corrupt file.
                    If line <> cVELLENO_Signature Then
                        ' The handle is passed still open when the signature does not match. A
                        ' result of 1 restarts the loop and reads the file again.
                        Dim result As Integer = AutoCorrectionFileTest(file_no, sFilePath, csCapLastPart_Is_corrupt, 1)
                        If result = 1 Then Continue Do
                    Else
                        ' The file is closed here only on the matching-signature path; the other
                        ' paths hand file_no to AutoCorrectionFileTest instead.
                        FileClose(file_no)
                    End If

                    ' Get Report immediately::= GetReportImmediately
                    ' GetReportImmediately = 1 do report after each train , =0 not
                Else
                    ' Reached when the file does not exist. In that case file_no has not been
                    ' opened during this pass.
                    Dim result As Integer = AutoCorrectionFileTest(file_no, sFilePath, csCapLastPart_does_not_exist, 1)
                    If result = 1 Then Continue Do
                End If

            Catch ex As Exception
                ' Any read or parse error is treated as a corrupt file, including an early end of
                ' file and bad boolean or integer text.
                Dim result As Integer = AutoCorrectionFileTest(file_no, sFilePath, csCapLastPart_Is_corrupt, 1)
                If result = 1 Then Continue Do

            End Try
            Exit Do

        Loop

    End Sub

    ''' <summary>
    ''' Writes a fresh settings file with default values in the same line order the loader expects:
    ''' N/A axles, AutoStop 30, report on, both factors 1, and direction and vehicle type taken from
    ''' the current radio buttons. Errors are logged and not rethrown.
    ''' </summary>
    Private Sub Do_Default_LastTrainParameters()
        Dim file_no As Integer
        Dim sFilePath As String = cLastTrainParameters_txt

        Try

            file_no = FreeFile()
            FileOpen(file_no, sFilePath, OpenMode.Output)

            ' LastTrainParameters p1 
            ' TRAIN ID: Vehicle(ID) 
            ' OPERATOR NAME: N/A
            ' No. of Locomotives axles/Head cab position: N/A
            ' No. of axles per Car/Wagon: N/A
            ' No. of the last Car/Wagon axles: N/A
            ' AutoStop:30
            ' GetReportImmediately: 1 ... do report after each train ;=0 do not
            ' direction (LTR): True
            ' LTR Direct Correction Factor: 1
            ' RTL Reverse Correction Factor: 1
            ' train/truck:  Train
            ' Firm Name
            ' Signature
            PrintLine(file_no, "LastTrainParameters")
            ' The label text before the colon is only for reading the file by eye. The loader
            ' splits at the first colon, so a label caption containing ':' would shift every value
            ' that follows it.
            PrintLine(file_no, LbLTrainID.Text & ": Vehicle(ID)")
            PrintLine(file_no, LbLOperatorName.Text & ": N/A")
            PrintLine(file_no, LbLLocomotiveNumberOfAxles.Text & ": N/A")
            PrintLine(file_no, LbLNumberOfAxlesPerWagon.Text & ": N/A")
            PrintLine(file_no, LbLLastWagonNumberOfAxles.Text & ": N/A")
            PrintLine(file_no, LBLAutoStop.Text & ": 30")
            PrintLine(file_no, ChkGetReportImmediately.Text & ": 1")
            PrintLine(file_no, GrDirection.Text & "(LTR): " & RB_LeftToRight.Checked.ToString)
            PrintLine(file_no, "LTR Correction Factor: " & CStr(1))
            PrintLine(file_no, "RTL Correction Factor: " & CStr(1))
            PrintLine(file_no, GrVehicleType.Text & " (Train): " & RBTrain.Checked.ToString)
            ' The extra space after the colon is removed by Trim when the loader reads the line.
            PrintLine(file_no, "Firm Name:  Northwind Scales Co.")
            ' The signature must be the last line, or the loader treats the file as corrupt.
            PrintLine(file_no, cVELLENO_Signature)
            FileClose(file_no)
            ' Get Report immediately::= GetReportImmediately
            ' GetReportImmediately = 1 do report after each train , =0 not
        Catch ex As Exception
            ' Closes the handle if the write failed partway, so the file number is not left open.
            FileClose(file_no)
            AppendLogFile("Do_Default_LastTrainParameters()", "ex", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Overwrites the settings file with the current control values in loader order. It is called
    ''' from the LostFocus handlers, so every edit is saved at once.
    ''' </summary>
    Private Sub SaveToFile_LastTrainParameters()
        Dim file_no As Integer
        Dim sFilePath As String = cLastTrainParameters_txt
        Dim iValue As Integer

        ' Nothing is saved while an error message is shown or while the form is hidden, so those
        ' states never overwrite the last good settings.
        If lblErrMessage.Text <> "" Then
            Exit Sub
        End If
        If Not Me.Visible Then
            Exit Sub
        End If

        Try

            file_no = FreeFile()
            ' Output mode replaces the existing file. The first line written is the path string
            ' itself, which the loader reads only to skip it.
            FileOpen(file_no, sFilePath, OpenMode.Output)

            ' LastTrainParameters p1 
            ' TRAIN ID: Vehicle(ID) 
            ' OPERATOR NAME: N/A
            ' No. of Locomotives axles/Head cab position: N/A
            ' No. of axles per Car/Wagon: N/A
            ' No. of the last Car/Wagon axles: N/A
            ' AutoStop:30
            ' GetReportImmediately: 1 ... do report after each train ;=0 do not
            ' direction (LTR): True
            ' LTR Direct Correction Factor: 1
            ' RTL Reverse Correction Factor: 1
            ' train/truck:  Train
            ' Firm Name
            ' Signature
            PrintLine(file_no, cLastTrainParameters_txt)
            PrintLine(file_no, LbLTrainID.Text & ": " & txtTrainID.Text)
            PrintLine(file_no, LbLOperatorName.Text & ": " & cbxOperatorName.Text)
            PrintLine(file_no, LbLLocomotiveNumberOfAxles.Text & ": " & cbxLocomotiveNumberOfAxles.Text)
            PrintLine(file_no, LbLNumberOfAxlesPerWagon.Text & ": " & cbxNumberOfAxlesPerWagon.Text)
            PrintLine(file_no, LbLLastWagonNumberOfAxles.Text & ": " & cbxLastWagonNumberOfAxles.Text)
            ' The text is written as typed; the loader falls back to f_AutoStop_Max if it is not
            ' numeric.
            PrintLine(file_no, LBLAutoStop.Text & ": " & txtAutoStop.Text)
            ' Writes the checkbox as 0 or 1 because the loader reads this value with CInt, not as
            ' a boolean.
            If ChkGetReportImmediately.Checked = False Then
                iValue = 0
            Else
                iValue = 1
            End If
            PrintLine(file_no, ChkGetReportImmediately.Text & ": " & iValue)
            PrintLine(file_no, GrDirection.Text & "(LTR): " & RB_LeftToRight.Checked.ToString)
            ' Both factor texts are written as shown; the loader turns any non-numeric factor back
            ' into 1.
            PrintLine(file_no, "LTR Correction Factor: " & txt_LTR_CorrectionFactor.Text)
            PrintLine(file_no, "RTL Correction Factor: " & txt_RTL_CorrectionFactor.Text)
            PrintLine(file_no, GrVehicleType.Text & " (Train): " & RBTrain.Checked.ToString)
            PrintLine(file_no, "Firm Name: " & Me.LBLFirmName.Text)
            PrintLine(file_no, cVELLENO_Signature)
            FileClose(file_no)

            ' Get Report immediately::= GetReportImmediately
            ' GetReportImmediately = 1 do report after each train , =0 not
        Catch ex As Exception
            ' A write error leaves a partial file without the signature, which the next load
            ' treats as corrupt.
            FileClose(file_no)
            AppendLogFile("SaveToFile_LastTrainParameters()", "ex", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the trimmed text after the first colon, e.g. "Train ID:  A12 " gives "A12". A line
    ''' with no colon gives cN_A. Only the first colon is removed, so "x::: 5" gives ":: 5".
    ''' </summary>
    Private Function GetParam_StrValueFromString(ByVal ParamString As String) As String

        Dim i_begin As Integer = -1
        ' Gets string value from a string line "what it is::: value" 

        i_begin = ParamString.IndexOf(":") + 1
        ' IndexOf returns -1 when there is no colon, so i_begin becomes 0 and fails this test.
        If i_begin > 0 Then
            Return ParamString.Substring(i_begin).Trim
        Else
            Return cN_A
        End If

    End Function
    ''' <summary>
    ''' Like GetParam_StrValueFromString, but the value must be numeric and between 2 and 1000
    ''' inclusive. It returns the trimmed original text, not the converted number: "Axles: 4" gives
    ''' "4", while "Axles: 1" or "Axles: 1200" gives cN_A.
    ''' </summary>
    Private Function GetParamValueFromString(ByVal ParamString As String) As String

        Dim i_begin As Integer = -1
        Dim substr As String
        Dim dValue As Double
        ' Gets numeric value from a string line "what it is::: value" 

        i_begin = ParamString.IndexOf(":") + 1
        If i_begin > 0 Then
            substr = ParamString.Substring(i_begin).Trim
            If IsNumeric2(substr) Then

                dValue = Convert.ToDouble(substr)
                If dValue < 2 Or dValue > 1000 Then Return cN_A

                Return substr
            Else
                Return cN_A
            End If
        Else
            Return cN_A
        End If

    End Function

    ''' <summary>
    ''' Each LostFocus handler here rewrites the whole settings file, so leaving any one field saves
    ''' all of them.
    ''' </summary>
    Private Sub cbxLastWagonNumberOfAxles_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxLastWagonNumberOfAxles.LostFocus
        SaveToFile_LastTrainParameters()
    End Sub

    Private Sub cbxLocomotiveNumberOfAxles_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxLocomotiveNumberOfAxles.LostFocus
        SaveToFile_LastTrainParameters()
    End Sub

    Private Sub cbxNumberOfAxlesPerWagon_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxNumberOfAxlesPerWagon.LostFocus
        SaveToFile_LastTrainParameters()
    End Sub

    Private Sub cbxOperatorName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbxOperatorName.LostFocus
        SaveToFile_LastTrainParameters()
    End Sub

    Private Sub txtTrainID_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTrainID.LostFocus
        SaveToFile_LastTrainParameters()
    End Sub

    Private Sub txtAutoStop_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAutoStop.LostFocus
        SaveToFile_LastTrainParameters()
    End Sub

    ''' <summary>
    ''' Builds a file-name-friendly stamp as day, Month3 text, year, then hours, minutes and
    ''' seconds, all joined by underscores. The day is not padded but the time parts are, e.g. day 5
    ''' at 9:07:03 gives "5_…_09_07_03".
    ''' </summary>
    Public Function GetAutoDateTimeMame(ByVal TodayDate As DateTime) As String
        Dim sDate As String
        Dim sTime As String

        sDate = TodayDate.Day & "_" & Month3(TodayDate.Month) & "_" & TodayDate.Year
        sTime = Format(TodayDate.Hour, "00") & "_"
        sTime = sTime & Format(TodayDate.Minute, "00") & "_"
        sTime += Format(TodayDate.Second, "00")
        sTime = sTime.Replace(":", "_")
        Return sDate & "_" & sTime
    End Function

    ''' <summary>
    ''' The prefix contains "Axles", so the save dialog opens in sLastPathAXLES with the Axle
    ''' filter. The chosen folder and name then go to DoSaveAsWithFileNameCaption along with the
    ''' results file in the current directory.
    ''' </summary>
    Private Sub btnSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSaveAs.Click
        ' "AxlesAs_", "Select new file name for the existing file"
        If SelectFileNameForSave("AxlesAs_", "Select File Name to save the Axles") = False Then
            Return
        End If

        If System.IO.File.Exists("LastWim_modeResults.txt") = True Then
            ' After a successful selection, LastPath holds the folder with a trailing separator
            ' and AutoFileName holds only the name.
            DoSaveAsWithFileNameCaption("LastWim_modeResults.txt", Path.Combine(LastPath, AutoFileName))
        Else
            MessageBox.Show("File LastWim_modeResults.txt does not exist.", "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    ''' <summary>
    ''' Shows an open dialog until an existing file is chosen or the user cancels. Cancel returns
    ''' False with AutoFileName restored and LastPath reset to the readings folder. Success splits
    ''' the path into LastPath and AutoFileName, writes the folder to LastPath.txt and sets
    ''' NewFileDefined.
    ''' </summary>
    Private Function SelectFileNameForOpen(ByVal sPrefix As String, ByVal sTitle As String) As Boolean
        Dim LastWimResultsPath As String
        Dim oldFileName As String
        Dim curr_FilePathDir As String
        Dim newFilterIndex As Integer
        Dim pos_slash As Integer
        Dim pos_dot As Integer
        Dim L As Integer

        Dim openFileDialog1 As New OpenFileDialog()

        ' Set parameters for an Open dialog.
        newFilterIndex = 1
        oldFileName = AutoFileName
        curr_FilePathDir = System.IO.Directory.GetCurrentDirectory()
        ' This is the folder LastPath is reset to on cancel, after any commas are removed.
        LastPath = curr_FilePathDir & cELRELIO_Readings
        LastWimResultsPath = LastPath

        ' Set parameters for an Open dialog.
        openFileDialog1.InitialDirectory = sLastPathAXLES
        openFileDialog1.RestoreDirectory = True

        ' Set parameters for an Open dialog.
        openFileDialog1.Filter = "Axles files (Axle*.txt)|Axle*.txt|Report files (Report*.txt)|Report*.txt|txt files (*.txt)|*.txt|All files (*.*)|*.*"
        openFileDialog1.FilterIndex = newFilterIndex
        AutoFileName = "ElrelioData_25Cct2005_222324"
        ' The dialog starts with no suggested file name.
        AutoFileName = ""

        ' Set parameters for an Open dialog.
        L = AutoFileName.Length

        openFileDialog1.FileName = AutoFileName
        openFileDialog1.Title = sTitle

        ' Show Open file dialog box until an existing file is selected
        Do
            ' On cancel, the previous AutoFileName is put back so a dialog the user abandoned
            ' leaves no trace in it.
            If openFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then

                LastPath = LastWimResultsPath.Replace(",", "")
                AutoFileName = oldFileName
                Return False

            End If

            LastPath = openFileDialog1.FileName
            pos_dot = LastPath.LastIndexOf(".")
            ' ".txt" is added only when the path has no dot at all; a dot anywhere, including in a
            ' folder name, counts.
            If pos_dot < 0 Then LastPath += ".txt"

            If System.IO.File.Exists(LastPath) = True Then
                Exit Do
            End If

            Dim Answer As Microsoft.VisualBasic.MsgBoxResult
            Dim msgTxt As String = LastPath & " does not exist." & vbCr & vbCr & "Do you want replace it?"
            ' Both answers put the same name back and loop, so the dialog reappears until an
            ' existing file is picked or the user cancels.
            Answer = MsgBox(msgTxt, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2, openFileDialog1.Title)
            If Answer = MsgBoxResult.Yes Then ' YEs
                openFileDialog1.FileName = LastPath
            Else ' No
                openFileDialog1.FileName = LastPath
            End If
        Loop

        ' Get file_name 
        pos_slash = LastPath.LastIndexOf(System.IO.Path.DirectorySeparatorChar)
        Try
            ' Splits at the last separator, e.g. "C:\data\Axle1.txt" gives AutoFileName
            ' "Axle1.txt" and LastPath "C:\data\".
            AutoFileName = LastPath.Substring(pos_slash + 1)
            LastPath = LastPath.Substring(0, pos_slash + 1)
        Catch ex As Exception
            Me.Text = "Error in SelectFileName"
            Return False
        End Try

        ' LastPath.txt lives in the current directory. WriteLine stores the folder in quotes, so
        ' it must be read back with Input rather than LineInput.
        Dim sFile_LastPath_TXT As String = System.IO.Path.Combine(System.IO.Directory.GetCurrentDirectory(), "LastPath.txt")
        Dim file_no As Integer

        ' Save LastPath into LastPath.txt
        file_no = FreeFile()
        FileOpen(file_no, sFile_LastPath_TXT, OpenMode.Output)
        WriteLine(file_no, LastPath)
        FileClose(file_no)

        NewFileDefined = True

        Return True

    End Function

    ''' <summary>
    ''' Shows a save dialog and returns the chosen folder and name in LastPath and AutoFileName, as
    ''' the open version does. Unless a DefaultFileName is passed, the suggested name is sPrefix
    ''' plus the DT_TrainEnd stamp. Choosing an existing file needs a Yes in the code's own prompt.
    ''' </summary>
    Friend Function SelectFileNameForSave(ByVal sPrefix As String, ByVal sTitle As String, Optional ByVal DefaultFileName As String = "RRR.txt") As Boolean
        Dim LastWimResultsPath As String
        Dim oldFileName As String
        Dim curr_FilePathDir As String
        Dim newFilterIndex As Integer
        Dim pos_slash As Integer
        Dim pos_dot As Integer
        Dim L As Integer

        Dim saveFileDialog1 As New SaveFileDialog()

        ' Set parameters for a Save dialog.
        newFilterIndex = 2
        oldFileName = AutoFileName
        curr_FilePathDir = System.IO.Directory.GetCurrentDirectory()
        LastPath = curr_FilePathDir & cELRELIO_Readings
        LastWimResultsPath = LastPath

        ' Set parameters for a Save dialog.
        If sPrefix.IndexOf("Axles") >= 0 Then
            saveFileDialog1.InitialDirectory = sLastPathAXLES
            newFilterIndex = 1
        Else
            If sPrefix.IndexOf("Report") >= 0 Then
                saveFileDialog1.InitialDirectory = sLastPathREPORTS
                newFilterIndex = 2
            Else
                AppendErrLogFile(Me.Name, "SelectFileNameForSave", "If sPrefix.IndexOf(Report) >= 0 (else)", "   sPrefix = " & sPrefix)
            End If
        End If
        saveFileDialog1.RestoreDirectory = True

        ' Set parameters for a Save dialog.
        saveFileDialog1.Filter = "Axles files (Axle*.txt)|Axle*.txt|Report files (Report*.txt)|Report*.txt|txt files (*.txt)|*.txt|All files (*.*)|*.*"
        saveFileDialog1.FilterIndex = newFilterIndex
        AutoFileName = "ElrelioData_25Cct2005_222324"
        ' "RRR.txt" is the optional parameter's default and means no name was given, so a
        ' timestamped name is built instead.
        If DefaultFileName = "RRR.txt" Then
            AutoFileName = sPrefix & GetAutoDateTimeMame(DT_TrainEnd)
        Else
            AutoFileName = DefaultFileName
        End If

        ' Set parameters for a Save dialog.
        L = AutoFileName.Length

        saveFileDialog1.FileName = AutoFileName
        saveFileDialog1.Title = sTitle

        Dim oldOverwritePrompt As Boolean
        oldOverwritePrompt = saveFileDialog1.OverwritePrompt
        ' The built-in prompt is off because ".txt" may be added after the dialog closes. The
        ' loop's own check then tests the final path.
        saveFileDialog1.OverwritePrompt = False

        ' Show Save file dialog box until a new file or replacement is accepted
        Do
            If saveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then

                LastPath = LastWimResultsPath.Replace(",", "")
                AutoFileName = oldFileName
                Return False

            End If

            LastPath = saveFileDialog1.FileName
            pos_dot = LastPath.LastIndexOf(".")
            If pos_dot < 0 Then LastPath += ".txt"

            If File.Exists(LastPath) = False Then
                Exit Do
            End If

            Dim Answer As Microsoft.VisualBasic.MsgBoxResult
            Dim msgTxt As String = LastPath & " already exists." & vbCr & vbCr & "Do you want replace it?"
            Answer = MsgBox(msgTxt, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation + MsgBoxStyle.DefaultButton2, saveFileDialog1.Title)
            If Answer = MsgBoxResult.Yes Then ' YEs
                Exit Do
            Else ' No
                ' On No, the dialog reopens with the same name so the user can change it.
                saveFileDialog1.FileName = LastPath
            End If
        Loop

        ' Get file_name 
        pos_slash = LastPath.LastIndexOf(Path.DirectorySeparatorChar)
        ' On success LastPath keeps the folder with its trailing separator, and AutoFileName keeps
        ' only the name.
        Try
            AutoFileName = LastPath.Substring(pos_slash + 1)
            LastPath = LastPath.Substring(0, pos_slash + 1)
        Catch ex As Exception
            Me.Text = "Error in SelectFileName"
            Return False
        End Try

        ' As in the open version, the folder is written quoted to LastPath.txt in the current
        ' directory.
        Dim sFile_LastPath_TXT As String = Path.Combine(System.IO.Directory.GetCurrentDirectory(), "LastPath.txt")
        Dim file_no As Integer

        ' Save LastPath into LastPath.txt
        file_no = FreeFile()
        FileOpen(file_no, sFile_LastPath_TXT, OpenMode.Output)
        WriteLine(file_no, LastPath)
        FileClose(file_no)

        NewFileDefined = True

        Return True

    End Function

    ''' <summary>
    ''' Moves the wagon group and its buttons right by x pixels as one unit. Once the group passes
    ''' the form's right edge, it wraps to just off the left edge and the buttons are re-placed at
    ''' the dx1..dx4 offsets. For example, on a form 800 wide a group at left 805 with width 200
    ''' restarts at -200 and then moves by x.
    ''' </summary>
    Private Sub MovingWagon2(ByVal x As Integer)

        If Me.GrWagon.Left > Me.Width Then

            Me.GrWagon.Left = -Me.GrWagon.Width
            Me.btnStartEnd_Train.Left = dx1 + Me.GrWagon.Left
            Me.btnSaveAs.Left = dx2 + Me.GrWagon.Left
            Me.btnReport.Left = dx3 + Me.GrWagon.Left
            ' The cancel-report button shares the report button's position, so the two sit in the
            ' same place.
            Me.btnCancelReport.Left = Me.btnReport.Left
            Me.btnStop.Left = dx4 + Me.GrWagon.Left

        End If

        Me.GrWagon.Left += x
        Me.btnStartEnd_Train.Left += x
        Me.btnSaveAs.Left += x
        Me.btnReport.Left += x
        Me.btnCancelReport.Left += x
        Me.btnStop.Left += x

        ' The buttons are repainted immediately so each step is visible even while the UI thread
        ' stays busy.
        Me.btnStartEnd_Train.Refresh()
        Me.btnSaveAs.Refresh()
        Me.btnReport.Refresh()
        Me.btnCancelReport.Refresh()
        Me.btnStop.Refresh()
    End Sub

    ''' <summary>
    ''' Shows the error and replaces TxtResults_Text with an error report. The report holds the
    ''' banner and reasons, then the report caption, corrected start date and time, axles caption,
    ''' the general WIM string, and corrected end date and time.
    ''' </summary>
    Private Sub Unexpected_no_of_axles()
        Dim sError As String = "Unexpected no. of axles." & vbCrLf & vbCrLf & "Possible reasons:" & vbCrLf & "1. Wrong parameters." & vbCrLf & "2. Data loss." & vbCrLf & "3. 'Start' was clicked too late."
        MessageBox.Show(sError, "Error Message", MessageBoxButtons.OK, MessageBoxIcon.Error)

        TxtResults_Text = "*****  ERROR  *****" & vbCrLf & sError & vbCrLf
        TxtResults_Text += GetReportCaption()
        TxtResults_Text += StartDateAfterCorrection & vbCrLf
        TxtResults_Text += StartTimeAfterCorrection & vbCrLf
        TxtResults_Text += vbCrLf
        TxtResults_Text += "*** List of the AXLES detected: ***" & vbCrLf
        TxtResults_Text += vbCrLf
        TxtResults_Text += sAxlesCaption & vbCrLf

        TxtResults_Text += sWimGeneralString_N_W_S_d
        TxtResults_Text += EndDateAfterCorrection & vbCrLf
        TxtResults_Text += EndTimeAfterCorrection & vbCrLf

    End Sub

    ''' <summary>
    ''' Unchecking or checking the box is saved when focus leaves it, as with the other fields.
    ''' </summary>
    Private Sub ChkGetReportImmediately_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkGetReportImmediately.LostFocus

        SaveToFile_LastTrainParameters()

    End Sub

End Class
