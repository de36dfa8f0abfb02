' Keeps a run counter in a text file, creates the data folders beside the working directory,
' appends to an error log, handles the travel-direction and correction-factor controls, and polls
' the board's live weight over the serial port. The polled reading has the PC-side zero subtracted
' before it is shown. Start_test then counts consecutive loaded or unloaded readings to set
' Timer_counter and the start button. Many controls save the train parameters when they lose
' focus. The file also reads WIM registers into text boxes and builds the truck report and the
' wagon animation.
Imports NineRays.Win.Widgets
Imports System.Drawing.Drawing2D
Imports System.IO.Ports
Imports System.Threading
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.Data.OleDb
Imports System
Imports System.ComponentModel.TypeDescriptor
Imports System.Reflection
Imports System.Text

Partial Public Class FrmELRELIO_WIM_AXLES
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Counts runs in Application_Counter.txt in the working directory: a stored
    ''' "Application_Counter: 3" becomes 4 and is written back. A missing file gives 1, and a
    ''' non-numeric value restarts at 0 + 1 = 1. AutoCorrectionFileTest asks the user only when this
    ''' count is above 1.
    ''' </summary>
    Private Sub Application_Counter_Test()
        Dim sFile As String = "Application_Counter.txt"
        Dim Fnum As Integer
        Dim sText As String = ""
        Try
            If System.IO.File.Exists(sFile) Then
                Fnum = FreeFile()
                FileOpen(Fnum, sFile, OpenMode.Input)
                sText = LineInput(Fnum)
                sText = GetParam_StrValueFromString(sText)
                If IsNumeric2(sText) Then
                    Application_Counter = CInt(sText)
                Else
                    Application_Counter = 0
                End If
                ' The input handle is closed first because the same file is reopened below for
                ' Output, which truncates it.
                FileClose(Fnum)
                Application_Counter = Application_Counter + 1
            Else
                Application_Counter = 1
            End If

            Fnum = FreeFile()
            FileOpen(Fnum, sFile, OpenMode.Output)
            PrintLine(Fnum, "Application_Counter: " & Application_Counter)
            FileClose(Fnum)
        Catch ex As Exception
            AppendLogFile("Application_Counter_Test()", "ex", ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' On any run after the first, the user chooses between restoring the file and ending the
    ''' process. The caller's open handle is closed so the default writer can recreate the file. An
    ''' iDo_SubP matching neither constant writes nothing but still returns the default code.
    ''' </summary>
    Private Function AutoCorrectionFileTest(ByVal iFileNumP As Integer, PathFileNameP As String, CaptionLastPartP As String, ByVal iDo_SubP As Integer) As Integer
        If Application_Counter > 1 Then
            If Not ShowAutoCorrectionMessage(PathFileNameP, "File: " & PathFileNameP & CaptionLastPartP & vbCrLf _
                                  & "Click 'Yes' if you want to restore this file with default parameters." & vbCrLf _
                                  & "Click 'No' If you want to terminate the application.") Then End
        End If
        FileClose(iFileNumP)
        Select Case iDo_SubP
            Case ciDo_Default_LastTrainParameters
                Do_Default_LastTrainParameters()
            Case ciDo_cbxFile
                Do_cbxFile(PathFileNameP)
        End Select

        Return cAutoCorrectionFileDefault
    End Function

    ''' <summary>
    ''' FT True enables Start and shows Report. False disables Start and shows Cancel Report
    ''' instead. Stop and Save As are disabled in both cases, and each button is redrawn to match
    ''' its state.
    ''' </summary>
    Private Sub Do_Disabled_Buttons(ByVal FT As Boolean)
        btnStartEnd_Train.Enabled = FT
        btnStop.Enabled = False
        btnSaveAs.Enabled = False
        btnReport.Visible = FT
        btnCancelReport.Visible = Not FT
        btnCancelReport.Enabled = Not FT
        Show_Button_EnDisablbed(btnStartEnd_Train)
        Show_Button_EnDisablbed(btnStop)
        Show_Button_EnDisablbed(btnSaveAs)
        Show_Button_EnDisablbed(btnReport)
    End Sub


    ''' <summary>
    ''' The start and report buttons are restored only when parameters were not yet confirmed. The
    ''' vehicle-type group is shown in either case, and the axle lists are enabled only in train
    ''' mode.
    ''' </summary>
    Private Sub btnCancelReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelReport.Click
        User_clcked_CancelReport_Flag = True
        If Not User_clcked_ConfirmParameters_Flag Then
            Do_Disabled_Buttons(True)
            btnConfirmParameters.Visible = False
            GrVehicleType.Visible = True
        End If
        GrVehicleType.Visible = True
        Do_Enable_all_cbx(RBTrain.Checked)
    End Sub


    ''' <summary>
    ''' Makes the start button bounce as ic counts up. Multiples of 10 move it down one pixel and
    ''' the other multiples of 5 move it up, so ic = 5, 10, 15, 20 gives up, down, up, down, with no
    ''' net drift.
    ''' </summary>
    Private Sub StartButtonActivate(ByVal ic As Integer)
        If ic Mod 10 = 0 Then
            btnStartEnd_Train.Top += 1
        ElseIf ic Mod 5 = 0 Then
            btnStartEnd_Train.Top -= 1
        End If
    End Sub


    Private Sub DoSaveAsWithFileNameCaption(ByVal sOriginFileName As String, ByVal sCopyFileName As String)
        Dim sData As String = ""
        Dim FileTo As Integer
        Dim FileFrom As Integer
        ' Doubled separators are collapsed; this name is both opened and written as the copy's
        ' first line.
        sCopyFileName = sCopyFileName.Replace(System.IO.Path.DirectorySeparatorChar & System.IO.Path.DirectorySeparatorChar, System.IO.Path.DirectorySeparatorChar)
        Try
            If System.IO.File.Exists(sOriginFileName) Then
                Try
                    FileTo = FreeFile()
                    FileOpen(FileTo, sCopyFileName, OpenMode.Output)
                Catch ex As Exception
                    AppendErrLogFile(Me.Name, "DoSaveAsWithFileNameCaption", "ex" & ex.Message, "    sCopyFileName= " & sCopyFileName)
                End Try
                ' The source's first line is read and dropped, and the copy gets its own path as
                ' its first line. Every later line is copied unchanged.
                FileFrom = FreeFile()
                FileOpen(FileFrom, sOriginFileName, OpenMode.Input)
                sData = LineInput(FileFrom)
                PrintLine(FileTo, sCopyFileName)

                Do While Not EOF(FileFrom)
                    sData = LineInput(FileFrom)
                    PrintLine(FileTo, sData)
                    If EOF(FileFrom) Then Exit Do
                Loop
                FileClose(FileFrom)
                FileClose(FileTo)
            End If
        Catch ex As Exception
            ' Both handles are closed here so a failure mid-copy does not leave the files open.
            FileClose(FileFrom)
            FileClose(FileTo)
            AppendErrLogFile(Me.Name, "DoSaveAsWithFileNameCaption", "ex2" & ex.Message, "    sCopyFileName= " & sCopyFileName)
        End Try
    End Sub

    ''' <summary>
    ''' Places WIM-DATA as a sibling of the working directory: from C:\App\Bin the parent is C:\App,
    ''' giving C:\App\WIM-DATA\AXLES and C:\App\WIM-DATA\REPORTS. Directory.CreateDirectory also
    ''' creates the missing WIM-DATA level.
    ''' </summary>
    Private Sub Do_DATA_Folders()
        Dim sCrDir As String = System.IO.Directory.GetCurrentDirectory()
        Dim k1 As Integer = sCrDir.LastIndexOf(System.IO.Path.DirectorySeparatorChar)
        Dim sCrDirParent As String
        If k1 > 0 Then
            sCrDirParent = sCrDir.Substring(0, k1)
        Else
            AppendErrLogFile(Me.Name, "Do_DATA_Folders", "If k1 > 0 (else)", "    k1= " & k1 & " crDir =" & sCrDir)
        End If
        Dim sParentDir As String = System.IO.Path.Combine(sCrDirParent, "WIM-DATA")

        sLastPathAXLES = System.IO.Path.Combine(sParentDir, "AXLES")
        sLastPathREPORTS = System.IO.Path.Combine(sParentDir, "REPORTS")

        If Not System.IO.Directory.Exists(sCrDirParent) Then
            System.IO.Directory.CreateDirectory(sCrDirParent)
        End If

        If Not System.IO.Directory.Exists(sLastPathAXLES) Then
            System.IO.Directory.CreateDirectory(sLastPathAXLES)
        End If

        If Not System.IO.Directory.Exists(sLastPathREPORTS) Then
            System.IO.Directory.CreateDirectory(sLastPathREPORTS)
        End If

    End Sub

    ''' <summary>
    ''' Appends four labelled lines per call to sFileNameErrLog, and Append mode creates the file if
    ''' needed. There is no handler here, so an I/O exception reaches the caller.
    ''' </summary>
    Friend Sub AppendErrLogFile(ByVal sModuleName As String, ByVal sSubName As String, ByVal sErrMsg As String, ByVal sNotes As String)
        Dim Fnum As Integer

        Fnum = FreeFile()
        FileOpen(Fnum, sFileNameErrLog, OpenMode.Append)
        PrintLine(Fnum, "Module Name: " & sModuleName)
        PrintLine(Fnum, "Sub Name: " & sSubName)
        PrintLine(Fnum, "ErrMsg: " & sErrMsg)
        PrintLine(Fnum, "Notes: " & sNotes)

        FileClose(Fnum)
    End Sub

    ''' <summary>
    ''' Returns the text between the first "V" and the first comma as a Single, so "V2.5, ..." gives
    ''' 2.5. CSng parses with the current culture's decimal symbol.
    ''' </summary>
    Private Function Get_ApplVersionNum() As Single
        Dim i As Integer = cAppVersion.IndexOf("V")
        Dim j As Integer = cAppVersion.IndexOf(",")
        Get_ApplVersionNum = CSng(cAppVersion.Substring(i + 1, j - i - 1))
    End Function

    ''' <summary>
    ''' Each LostFocus handler in this file saves all last-train parameters, so every edit is
    ''' persisted as the user leaves the control.
    ''' </summary>
    Private Sub RB_LeftToRight_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_LeftToRight.LostFocus
        SaveToFile_LastTrainParameters()
    End Sub

    Private Sub RB_RightToLeft_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_RightToLeft.LostFocus
        SaveToFile_LastTrainParameters()
    End Sub

    ''' <summary>
    ''' When both buttons share a container, choosing right-to-left unchecks this button, so this
    ''' single handler refreshes the display for both directions.
    ''' </summary>
    Private Sub RB_LeftToRight_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_LeftToRight.CheckedChanged
        Show_DirectionFactor()
    End Sub
    Private Sub txt_LTR_CorrectionFactor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_LTR_CorrectionFactor.LostFocus
        SaveToFile_LastTrainParameters()
    End Sub

    Private Sub txt_RTL_CorrectionFactor_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RTL_CorrectionFactor.LostFocus
        SaveToFile_LastTrainParameters()
    End Sub

    ''' <summary>
    ''' Both direction boxes use the same min/max range, but each passes its own factor field to
    ''' Txt_box_Changed.
    ''' </summary>
    Private Sub txt_LTR_CorrectionFactor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_LTR_CorrectionFactor.TextChanged
        Txt_box_Changed(sender, fDirectionFactor_Min, fDirectionFactor_Max, fLTR_DirectionFactor)
    End Sub

    Private Sub txt_RTL_CorrectionFactor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_RTL_CorrectionFactor.TextChanged
        Txt_box_Changed(sender, fDirectionFactor_Min, fDirectionFactor_Max, fRTL_DirectionFactor)
    End Sub

    ''' <summary>
    ''' Only the chosen direction's box can show, and only if ShowDirection_Flag is set. Its colour
    ''' (light blue or light pink) is copied onto the chosen radio button, and the other button gets
    ''' the group colour. The current factor comes from that box's text, and CSng throws if it is
    ''' not numeric.
    ''' </summary>
    Private Sub Show_DirectionFactor()
        If RB_LeftToRight.Checked Then
            txt_LTR_CorrectionFactor.Visible = ShowDirection_Flag
            txt_LTR_CorrectionFactor.BackColor = Color.LightBlue
            RB_LeftToRight.BackColor = txt_LTR_CorrectionFactor.BackColor
            RB_RightToLeft.BackColor = GrDirection.BackColor
            txt_RTL_CorrectionFactor.Visible = False
            fCurrDirectionFactor = CSng(txt_LTR_CorrectionFactor.Text)
        Else
            txt_LTR_CorrectionFactor.Visible = False
            txt_RTL_CorrectionFactor.Visible = ShowDirection_Flag
            txt_RTL_CorrectionFactor.BackColor = Color.LightPink
            RB_RightToLeft.BackColor = txt_RTL_CorrectionFactor.BackColor
            RB_LeftToRight.BackColor = GrDirection.BackColor
            fCurrDirectionFactor = CSng(txt_RTL_CorrectionFactor.Text)
        End If
        ' Set_Cab gets True for right-to-left.
        Set_Cab(RB_RightToLeft.Checked)
    End Sub

    ''' <summary>
    ''' Snaps a weight onto the nearest step of the resolution grid. Example with fResolution 0.5
    ''' and fResolution_factor 1: 10.3 / 0.5 = 20.6, CInt gives 21, and 21 * 0.5 returns 10.5; a
    ''' weight on a step, such as 10.5 (21), keeps it. Both CInt and Convert.ToInt32 round exact
    ''' halves to the even integer.
    ''' </summary>
    Private Function Get_DirectionWeight_with_Resolution(ByVal fWeight As Single)
        Dim iSteps As Integer = CInt((fWeight / fResolution) / fResolution_factor)
        ' fResolution_factor widens the grid: with fResolution 0.5 and factor 2, 10.3 gives 20.6 /
        ' 2 = 10.3, CInt gives 10, and 10 * 2 * 0.5 returns 10.0. The steps are then 1.0 wide.
        Get_DirectionWeight_with_Resolution = System.Convert.ToInt32(iSteps * fResolution_factor) * fResolution
    End Function

    Private Sub ChkGetResultsimmediately_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles ChkGetResultsimmediately.LostFocus
        SaveToFile_LastTrainParameters()
    End Sub

    Private Sub Appl_SupportsOnly_My_Mode(ByVal XXX_mode As String)
        Dim sMess As String = "This ELRELIO-WIM board supplies " & XXX_mode & " (not Wim-mode)." & vbCrLf _
                        & "This application supports only an ELRELIO-WIM board that supplies Wim-mode." & vbCrLf _
                        & "The applicatiion will terminate."
        System.Windows.Forms.MessageBox.Show(sMess, "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Do_End_application()
    End Sub

    Private Sub FrmFENMETIX_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Control_KeyDown(e)
    End Sub

    ''' <summary>
    ''' Only the key code is tested here. While the running matrix is shown, it briefly swaps in the
    ''' digit display and then restores the matrix and stability labels. The digit display stays
    ''' visible afterwards.
    ''' </summary>
    Private Sub ShowHideWeightByCtrl_W(ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.KeyCode = Keys.W Then
            If mtrxTrainIsRunnig.Visible Then
                mtrxTrainIsRunnig.Visible = False
                LbLStability.Visible = False
                LbLStabilityComments.Visible = False
                DLED_CurWGT.Visible = True
                ' Repaints now so the weight is on screen during the pause.
                Me.Refresh()
                Delay(MAX_LOCAL_MAX)
                mtrxTrainIsRunnig.Visible = True
                LbLStability.Visible = True
                LbLStabilityComments.Visible = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' One poll: clear the input, send "?", read up to 140 characters, scan for the value, subtract
    ''' the PC zero, then pad and display it. Nothing is sent in virtual mode. The exchange's
    ''' exceptions go to the inner handler.
    ''' </summary>
    Private Sub Get_Current_Weight()
        Dim iWgtLen As Integer
        Dim ke As Integer
        Dim cr_pos As Integer
        Dim kExitFrom As Integer
        Dim sWgt As String = ""
        Dim fWgt As Single
        Dim sCurrWTStr As String

        Try
            If Virtual_ELRELIO_Flag Then Exit Sub
            Try
                Delay(10)
                m_CommPort.ClearInputBuffer()
                m_CommPort.WriteCOM("?")

                Delay(10)
                iWgtLen = m_CommPort.ReadCOM(140)
                Delay(10)
                If iWgtLen > 0 Then
                    sWgt = m_CommPort.InputStreamString
                    sCurrWTStr = sWgt
                Else
                    AppendErrLogFile(Me.Name, "Get_Current_Weight()", "If iWgtLen < 0", "Var iWgtLen=" & iWgtLen)
                End If
                ' Swaps the reply's "." for the local decimal symbol so CSng parses it under the
                ' current culture.
                If DecSym <> "." Then sWgt = sWgt.Replace(".", DecSym)
LL:             ke = sWgt.IndexOf("e")
                If ke > 0 Then
                    If ke >= 4 Then
                        ' When the first "e" is beyond index 10, the reply is cut 20 characters
                        ' past the start of "Exit from ". An "e" at index 1–3 is only logged, and
                        ' index 0 or none falls to the final branch.
                        If ke > 10 Then
                            kExitFrom = sWgt.IndexOf("Exit from ")
                            If kExitFrom >= 0 Then
                                AppendErrLogFile(Me.Name, "Get_Current_Weight()", "If k2 >= 0 ", "Var k2=" & kExitFrom & "   sWgt = " & sWgt)
                                sWgt = sWgt.Substring(kExitFrom + 20)
                            Else
                                AppendErrLogFile(Me.Name, "Get_Current_Weight()", "If k2 < 0 ", "Var k2=" & kExitFrom & "   sWgt = " & sWgt)
                            End If
                        End If
                    Else
                        AppendErrLogFile(Me.Name, "Get_Current_Weight()", "If ke < 7 ", "Var ke=" & ke & "   sWgt = " & sWgt)
                    End If

                    cr_pos = sWgt.IndexOf(vbCr)
                    ' A CR at or before the "e" means the value is not first: ke + 5 characters
                    ' after that CR are kept and scanned again. A Substring past the end throws
                    ' and is handled by the read handler. With no CR at all (-1) the reply is not
                    ' complete, and nothing is shown.
                    If 0 <= cr_pos And cr_pos <= ke Then
                        sWgt = sWgt.Substring(cr_pos + 1, ke + 5)
                        GoTo LL
                    End If
                Else
                    AppendErrLogFile(Me.Name, "Get_Current_Weight()", "If ke > 0 (else) ", "Var ke=" & ke & "   sWgt = " & sWgt)
                End If

                ' A CR at index 0 leaves nothing to show. When no "e" was found on the first pass,
                ' cr_pos is still 0 from its declaration and the display is skipped.
                If cr_pos > 0 Then
                    sWgt = sWgt.Substring(0, cr_pos)
                    fWgt = CSng(sWgt)
                    ' fZeroPC is set by the zero button: with fZeroPC 0.35, a raw 10.35 shows as
                    ' 10.00.
                    fWgt -= fZeroPC
                    sWgt = fWgt.ToString(gsCurResolutionFormat)
                    Dim bLen As Byte = sWgt.Length
                    Dim sPad As String = ""
                    ' Shorter strings are centred by half the shortfall from 8, using CInt's even
                    ' rounding: length 4 gets 2 spaces, 5 gets CInt(1.5) = 2, and 6 gets 1.
                    ' Strings of 7 or more get none.
                    If bLen < 7 Then
                        sPad = New String(" "c, CInt(0.5 * (8 - bLen)))
                    End If
                    sWgt = sPad & sWgt
                    DLED_CurWGT.Text = sWgt
                    mtrxTrainIsRunnig.Visible = False
                    ' The flag is consumed by the first displayed reading after it is set, which
                    ' starts the train once.
                    If Zero_On_Flag Then
                        Zero_On_Flag = False
                        DoStartTrain()
                    End If
                    Start_test(CSng(sWgt))
                End If
            Catch ex As Exception
                ' A timeout is matched by its exact message and skipped without logging, since a
                ' missed poll is simply retried next time.
                If ex.Message = "Read Error: Timeout error" Then
                Else
                    AppendErrLogFile(Me.Name, "Get_Current_Weight()", "ReadWgt ", ex.Message)
                End If
            End Try
        Catch ex As Exception
            ' Reopens the port as 8 data bits, no parity, one stop bit and a 4096 buffer at the
            ' current baud rate. Other errors go to CommunicationTest.
            If ex.Message = "Please initialize and open port before using this method" Then
                m_CommPort.Close()
                A2D_WGT_Flag = True
                m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            Else
                CommunicationTest(ex)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Overflow disables Start. Otherwise, readings above twice the auto-zero maximum count as
    ''' loaded, and each kind of reading resets the other's counter. With a maximum of 0.5 the
    ''' threshold is 1.0: readings 1.2 then 1.3 raise the warning on the second. Ten readings of 1.0
    ''' or less in a row set Timer_counter to 60.
    ''' </summary>
    Private Sub Start_test(ByVal fWgt As Single)
        If Overflow_Flag Then
            btnStartEnd_Train.Enabled = False
            Show_Button_EnDisablbed(btnStartEnd_Train)
        Else
            btnStartEnd_Train.Enabled = True
            Show_Button_EnDisablbed(btnStartEnd_Train)

            ' Counting stops while a warning is already shown or a run is in progress.
            If lblErrMessage.Text <> "" Then Exit Sub
            If btnStartEnd_Train.Text = cEnd_Train Then Exit Sub
            ' A non-numeric auto-zero box makes CSng throw, and the polling handler in
            ' Get_Current_Weight logs it.
            If fWgt > 2 * CSng(txtAutoZeroMax.Text) Then
                iLoadedCount += 1
                iUnloadedCount = 0

                If iLoadedCount >= 2 Then
                    lblErrMessage.Text = sWarning
                    lblErrMessage.Visible = True
                    ' The warning is visible here, so the parameter group is disabled until it is
                    ' cleared.
                    GrParameters.Enabled = Not lblErrMessage.Visible
                    Timer_counter = 20
                End If
            Else
                iLoadedCount = 0
                iUnloadedCount += 1
                If iUnloadedCount >= 10 Then
                    Timer_counter = 60
                End If
            End If
            Show_Button_EnDisablbed(btnStartEnd_Train)
            Show_Button_EnDisablbed(btnStop)
            Show_Button_EnDisablbed(btnSaveAs)
            Show_Button_EnDisablbed(btnReport)
        End If
    End Sub

    ''' <summary>
    ''' Puts the stability label 5 px left of the zero group and its comment 2 px right of it, both
    ''' aligned to the group's bottom edge.
    ''' </summary>
    Private Sub InitZeroButton()
        LbLStability.Left = GrZero.Left - LbLStability.Width - 5
        LbLStabilityComments.Left = GrZero.Left + GrZero.Width + 2

        LbLStability.Top = GrZero.Top + GrZero.Height - LbLStability.Height
        LbLStabilityComments.Top = LbLStability.Top
        GrCurWeight.Refresh()
    End Sub

    Private Sub btnZeroPC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZeroPC.Click
        btnZeroPC__Click()
    End Sub

    ''' <summary>
    ''' Switching on takes the displayed weight as the zero offset for later readings, so the
    ''' display must hold a number or Convert.ToSingle throws. Switching off resets the offset to 0.
    ''' </summary>
    Private Sub btnZeroPC__Click()
        If btnZeroPC.Text = csZeroPC_On Then
            fZeroPC = System.Convert.ToSingle(DLED_CurWGT.Text)
            btnZeroPC.Text = csZeroPC_Off
            GrZero.Text = "Zero is On"
        Else
            fZeroPC = 0
            btnZeroPC.Text = csZeroPC_On
            GrZero.Text = "Zero is Off"
        End If
    End Sub

    ''' <summary>
    ''' Only greys the text and adds the change-parameters tooltip; Enabled is left unchanged.
    ''' </summary>
    Public Sub Do_Disabled(ByVal txtcontrol As Control)
        toolTip1.SetToolTip(txtcontrol, sToChangeParameters)
        txtcontrol.ForeColor = SystemColors.ControlDark
    End Sub
    ''' <summary>
    ''' READ REGISTERS FOR NEW WIM PARAMETERS
    ''' </summary>
    Private Sub Read_New_Wim_Parameters()
        Dim sResponse As String
        Dim sFormat As String = "0"
        'WIM REGISTER  0x0E  WIM_START_WEIGHT_AUTO_TIMEOUT_MS

        Read_ELRELIO_WIM(cR_Start_WgtAuto_Timeout_ms, txtStartUpTimeout_ms, "0.00", sResponse, cD_Start_WgtAuto_Timeout_ms)
        ' Each field is parsed from the box Read_ELRELIO_WIM filled, so the box must hold a number or
        ' CSng throws.
        fStart_WgtAuto_Timeout_ms = CSng(txtStartUpTimeout_ms.Text)

        Try
            Dim fWG As Single = System.Convert.ToSingle(txtStartUpTimeout_ms.Text)
        Catch ex As Exception
        End Try
        sFormat = "0.00"

        ' Writes the parsed value back to the box in two-decimal form.
        txtStartUpTimeout_ms.Text = fStart_WgtAuto_Timeout_ms.ToString(sFormat)

        'WIM REGISTER  0x14  WIM_START_INTERVAL_PERC
        Read_ELRELIO_WIM(cR_StartInterval_perc, txtStartNoise, "0.0", sResponse, cD_StartInterval_perc)
        fStartInterval_perc = CSng(txtStartNoise.Text)
        'WIM REGISTER  0x16  WIM_INTERVAL_PERC
        Read_ELRELIO_WIM(cR_Interval_perc, txtMainReadings, "0.0", sResponse, cD_Interval_perc)
        fInterval_perc = CSng(txtMainReadings.Text)

        'WIM REGISTER  0x5D  WIM_ACCUMULATED_DELTA
        Read_ELRELIO_WIM(cR_AccumulatedDelta, TxtIntegration, "0", sResponse, cD_AccumulatedDelta)
        ' CInt rounds a fractional box value to the nearest integer, with halves going to even.
        iAccumulatedDelta = CInt(TxtIntegration.Text)

        'WIM REGISTER  0x7C WIM_EXPECTED_SPEED
        Read_ELRELIO_WIM(cR_ExpectedSpeed, txtExpectedSpeed, "0.00", sResponse, cD_ExpectedSpeed)
        fExpectedSpeed = CSng(txtExpectedSpeed.Text)
    End Sub

    ''' <summary>
    ''' GrFiltering's visibility is the switch: the three board groups toggle together, and the
    ''' auto-zero and parameter groups take the opposite state.
    ''' </summary>
    Private Sub ShowHideBoardParameters()
        If Not GrFiltering.Visible Then
            GrFiltering.Visible = True
            GrNewWimParam.Visible = True
            GrWim_Parameters.Visible = True
        Else
            GrFiltering.Visible = False
            GrNewWimParam.Visible = False
            GrWim_Parameters.Visible = False
        End If
        GrAutoZero.Visible = Not GrFiltering.Visible
        GrParameters.Visible = Not GrFiltering.Visible
        GrAutoZero.Refresh()
    End Sub


    Private Sub RBTrain_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBTrain.LostFocus
        SaveToFile_LastTrainParameters()
    End Sub

    Private Sub RBTruck_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBTruck.LostFocus
        SaveToFile_LastTrainParameters()
    End Sub

    ''' <summary>
    ''' Rebuilds TxtResults_Text from scratch. Order: header, caption, start date and time, axle
    ''' caption, the axle text box, a blank line, total weight in the current resolution format with
    ''' its unit, average speed to two decimals in km/h, end date and time, then the signature.
    ''' </summary>
    Private Sub Do_Report_String_Truck()
        TxtResults_Text = csTRUCK_REPORT

        TxtResults_Text &= "**************************" & vbCrLf
        TxtResults_Text &= GetReportCaption()

        TxtResults_Text &= s_DateStart & vbCrLf
        TxtResults_Text &= s_TimeStart & vbCrLf

        TxtResults_Text &= sAxlesCaption & vbCrLf
        TxtResults_Text &= "-----------------------------" & vbCrLf
        TxtResults_Text &= TxtGetText.Text & vbCrLf

        Dim fAverageSpeed As Single = Get_Average_Speed()

        TxtResults_Text &= vbCrLf

        TxtResults_Text &= csTotalTruckWeight
        TxtResults_Text &= gfTotalWeight.ToString(" " & gsCurResolutionFormat) & " " & LbLUnit.Text & vbCrLf

        TxtResults_Text &= csAverageTruckSpeed
        TxtResults_Text &= fAverageSpeed.ToString(" 0.00") & " km/h" & vbCrLf
        TxtResults_Text &= s_DateEnd & vbCrLf
        TxtResults_Text &= s_TimeEnd & vbCrLf

        TxtResults_Text &= cVELLENO_Signature
    End Sub

    ''' <summary>
    ''' In truck mode sTRAIN_REPORT holds the truck header, so code reading it gets the header for
    ''' the selected vehicle.
    ''' </summary>
    Private Sub RBTrain_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBTrain.CheckedChanged

        If RBTrain.Checked Then
            LbLTrainID.Text = csTrainID
            sTrXXXIsRunning = cTrainIsRunning
            sRawELRELIO_WIM_TRXXX_report = csRawFENMETIX_report
            sTRAIN_REPORT = csTRAIN_REPORT
        Else
            LbLTrainID.Text = csTruckID
            sTrXXXIsRunning = cTruckIsRunning
            sRawELRELIO_WIM_TRXXX_report = csRawELRELIO_WIM_TRUCK_report
            sTRAIN_REPORT = csTRUCK_REPORT
        End If
        Do_Enable_all_cbx(RBTrain.Checked)
    End Sub

    Private Sub Do_Enable_all_cbx(ByVal FT As Boolean)
        cbxLastWagonNumberOfAxles.Enabled = FT
        cbxLocomotiveNumberOfAxles.Enabled = FT
        cbxNumberOfAxlesPerWagon.Enabled = FT
    End Sub

    ''' <summary>
    ''' Runs 20 animation steps of 5 units, refreshing the screen each time. When sDirection is not
    ''' the text "True", the wagon first jumps 200 and then steps back by 5, ending 100 from its
    ''' start. DoEvents keeps the form responsive during the loop.
    ''' </summary>
    Private Sub Show_Train()
        Dim iwagon As Integer
        TxtGetText.Visible = False
        Dim iMovingWagonStep As Integer = 5

        If sDirection <> "True" Then
            iMovingWagonStep = -5
            MovingWagon2(200)
            GrWagon.Refresh()
        End If
        For iwagon = 1 To 100 Step 5
            System.Windows.Forms.Application.DoEvents()
            MovingWagon2(iMovingWagonStep)
            GrWagon.Refresh()
            Me.Refresh()
        Next
    End Sub

End Class
