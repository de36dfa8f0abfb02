' Manages the serial or USB link to the weighing board and checks edited settings before they are
' saved to it. Listen_Comm_Port opens the shared m_CommPort through OpenPort at 115200 baud and
' captures the board's first reply. Test_1st_Char and Exit_From_XXX_mode use that reply and
' sCard_version to detect a busy mode and leave it by sending "t" then "x". Setting handlers
' compare each edited value with the value read from the board, mark differing controls LightGray
' and drive btnSaveToBord. The validation functions scan Coll for Yellow (out of range) and
' LightGray (changed) controls and report through lblErrMessage.
Imports Microsoft.Win32
Imports System.Threading

Partial Public Class FrmELRELIO_WIM_AXLES
    Inherits System.Windows.Forms.Form

#Region " Autozero "
#End Region

    Private Sub chkAutoTareAct_Click2(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Does nothing while Activated_form_Flag is False, so state changes made before it is set
        ' neither mark the control nor touch the save button.
        If Not Activated_form_Flag Then Exit Sub
        If chkAutoZeroAct.CheckState = CheckState.Checked Then
            txtAutoZeroMin.Enabled = True
            txtAutoZeroMax.Enabled = True
            txtAutoZero_TimeLimit.Enabled = True
            i_AutoZeroAct = 1
        Else
            txtAutoZeroMin.Enabled = False
            txtAutoZeroMax.Enabled = False
            txtAutoZero_TimeLimit.Enabled = False
            i_AutoZeroAct = 0
        End If
        ' txt_AutoZeroAct holds the board's value, so the control turns gray only while the user's
        ' choice differs from it. sender is typed Object, so backcolor is set through late
        ' binding.
        If i_AutoZeroAct <> txt_AutoZeroAct Then
            sender.backcolor = Color.LightGray
            Data1_are_changed_Flag = True
            Do_btnSaveToBord_Enabled(True)
        Else
            Data1_are_changed_Flag = False
            sender.backcolor = Me.BackColor
            Do_btnSaveToBord_Enabled(False)
        End If
    End Sub

    ''' <summary>
    ''' Returns 3 when Card_Response lacks the first seven characters of the mode name, 0 when the
    ''' user declines to exit, and 1 after the tare and exit commands have been sent and the reply
    ''' has been polled. Wim-mode is exited without asking.
    ''' </summary>
    Private Function Exit_From_XXX_mode(ByVal Card_Response As String, ByVal XXX_mode As String) As Integer
        Dim iWaiteTime As Integer = 1500
        Dim iSleep As Integer = 150
        ' XXX_mode must have at least seven characters, or Substring throws. "Catch-mode" gives
        ' "Catch-m", and "Fill-mode" gives "Fill-mo".
        Dim s_xxx_mode As String = XXX_mode.Substring(0, 7)

        Select Case XXX_mode 'Cow-mode; Wim-mode; CAW-mode; CHW-mode; Fill-mode; 
            Case "Fill-mode"
                iWaiteTime = 5000
            Case "Cow-mode"
                iWaiteTime = 2300
            Case "Wim-mode"
                iWaiteTime = 6000
            Case "CAW-mode"
                iWaiteTime = 6000
            Case "CHW-mode"
                iWaiteTime = 6000
            Case "Catch-mode"
                iWaiteTime = 6000
        End Select
        ' The poll step is a tenth of the wait. For 6000 it is 600, so the loop below runs with iT
        ' = 0, 600, … 6000, eleven passes. For 2300 the step is 230.
        iSleep = iWaiteTime * 0.1

        If Card_Response.IndexOf(s_xxx_mode) > -1 Then
            If XXX_mode = "Wim-mode" Then
                ' Tare first, then exit, with a 200 ms pause so the two commands arrive
                ' separately.
                m_CommPort.WriteCOM("t") 'tare
                System.Threading.Thread.Sleep(200)
                m_CommPort.WriteCOM("x") 'exit
            Else
                ' Button2 is the default, so pressing Enter answers No and the function returns 0.
                Dim iAns As DialogResult = MessageBox.Show("Board is busy in " + XXX_mode + "." + vbLf + vbCr + "Do you want to exit from " + XXX_mode + "?" + vbCrLf + _
                                                           "--->   PLEASE MAKE SURE THAT INPUT #1 IS OFF!!!   <---" + vbCrLf + _
                                                           "If you click 'No' this application will terminate.", "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                Refresh()
                If iAns <> Windows.Forms.DialogResult.Yes Then
                    Return 0 'the program terminate
                Else
                    Try
                        Refresh()
                        F_SEL_PRT.Refresh()

                        m_CommPort.WriteCOM("t") 'tare
                        System.Threading.Thread.Sleep(200)
                        m_CommPort.WriteCOM("x") 'exit
                    Catch ex As Exception
                        m_CommPort.Close()
                        m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
                        m_CommPort.WriteCOM("t") 'tare
                        System.Threading.Thread.Sleep(200)
                        m_CommPort.WriteCOM("x") 'exit

                    End Try

                    F_SEL_PRT.Refresh()
                End If
            End If
            If A2D_WGT_Flag Then
                lblErrMessage.Text = "Wait please!..."
                lblErrMessage.Visible = True
            End If
            Dim iPos As Integer
            Dim iWait_res As Integer = 0
            Dim sReply As String = 0
            ' Read errors are swallowed, so a timeout only moves to the next pass. The loop stops
            ' early once the buffered reply contains "Exit from" or any "x". The total wait is
            ' about iWaiteTime plus the time spent reading.
            For iT As Integer = 0 To iWaiteTime Step iSleep
                Try
                    iWait_res = m_CommPort.Read(40)
                    System.Threading.Thread.Sleep(iSleep)
                    If iWait_res > 1 Then
                        sReply = m_CommPort.InputStreamString
                        iPos = sReply.IndexOf("Exit from")
                        If iPos >= 0 Then Exit For
                        iPos = sReply.IndexOf("x")
                        If iPos >= 0 Then Exit For
                    End If

                Catch ex As Exception
                End Try
            Next
            ' Returns 1 whether or not an exit reply was seen within the wait.
            Return 1
        Else
            Return 3
        End If

    End Function

    ''' <summary>
    ''' A first character of line feed gives -10, and a Substring failure gives -1. Otherwise the
    ''' result is 9 for an ELRELIO-WIM banner, -9 for another text starting with "E", or the
    ''' Exit_From_XXX_mode code.
    ''' </summary>
    Private Function Test_1st_Char(ByVal Card_Response As String) As Integer
        Dim First_Char As String
        Dim retVal As Integer
        If Card_Response.Length >= 1 Then
            Try
                First_Char = Card_Response.Substring(0, 1)
                If Asc(First_Char) = 10 Then
                    Return -10
                End If

            Catch ex As Exception
                Return -1
            End Try
        End If

        ' Only the first character comes from Card_Response. Every branch then inspects
        ' sCard_version.
        Select Case First_Char
            Case "W"
                retVal = Exit_From_XXX_mode(sCard_version.Substring(0, 8), "Wim-mode")
            ' The C modes are tried in turn: Cow, CAW, CHW, then Catch. Each is tried only when
            ' the previous one returned 3, meaning its name was not in the version text.
            Case "C"
                '---New order for Board, variable strings --2008-05-05 -----------------------------

                retVal = Exit_From_XXX_mode(sCard_version.Substring(0, 8), "Cow-mode")
                If retVal = 3 Then
                    retVal = Exit_From_XXX_mode(sCard_version.Substring(0, 8), "CAW-mode")
                    If retVal = 3 Then
                        retVal = Exit_From_XXX_mode(sCard_version.Substring(0, 8), "CHW-mode")
                        If retVal = 3 Then
                            retVal = Exit_From_XXX_mode(sCard_version.Substring(0, 7), "Catch-mode")
                        End If
                    End If

                End If
            Case "F"
                retVal = Exit_From_XXX_mode(sCard_version.Substring(0, 9), "Fill-mode")

            Case "E"  'ELRELIO-WIM
                ' With no Try here, an sCard_version shorter than 11 characters throws to the
                ' caller.
                If sCard_version.Substring(0, 11) = "ELRELIO-WIM" Then
                    retVal = 9
                Else
                    retVal = -9
                End If
            ' Gives -10 unless characters 2 to 9 read "Wim-mode". In that case the message is
            ' shown and End terminates the application.
            Case Else
                If sCard_version.Substring(2, 8) = "Wim-mode" Then
                    MessageBox.Show("Board is busy in Wim-mode." + vbLf + vbCr + "The program will terminate.", "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    Return -10
                End If
                End
        End Select
        Return retVal
    End Function

    ''' <summary>
    ''' Clamped so Value never exceeds Maximum, which the ProgressBar setter rejects. The F_Splash bar
    ''' hides itself once it is full.
    ''' </summary>
    Private Sub Add_Step_Show_ProgrBar(ByVal add_x As Integer)
        ' With Value 90, Maximum 100 and add_x 15, Value becomes 100 rather than 105.
        If (F_SEL_PRT.ProgressBar1.Value + add_x) > F_SEL_PRT.ProgressBar1.Maximum Then
            F_SEL_PRT.ProgressBar1.Value = F_SEL_PRT.ProgressBar1.Maximum
        Else
            F_SEL_PRT.ProgressBar1.Value += add_x
        End If
        If (F_Splash.ProgressBar1.Value + add_x) > F_Splash.ProgressBar1.Maximum Then
            F_Splash.ProgressBar1.Value = F_Splash.ProgressBar1.Maximum
            F_Splash.ProgressBar1.Visible = False
        Else
            F_Splash.ProgressBar1.Value += add_x
        End If
    End Sub

    ''' <summary>
    ''' m_ELRELIOPort and iBaudRateCur set here are reused when Exit_From_XXX_mode reopens the port.
    ''' The result is True only when non-empty text arrives. A failed open, a read timeout or any
    ''' other exception leaves the default False.
    ''' </summary>
    Public Function Listen_Comm_Port(ByVal port As Integer, ByRef FirstELRELIO_WIM_response As String) As Boolean
        Try
            m_ELRELIOPort = port
            iBaudRateCur = 115200
            If OpenPort(port, iBaudRateCur) Then
                m_CommPort.Port = port
                ' After the read, a 30 ms pause comes before InputStreamString is taken as the
                ' board's first response.
                m_CommPort.ReadCOM(50)
                System.Threading.Thread.Sleep(30)
                FirstELRELIO_WIM_response = m_CommPort.InputStreamString()
                If FirstELRELIO_WIM_response <> "" Then 'if property ID exists
                    Return True
                Else
                    Return False 'no ELRELIO_WIM device is connected
                End If
            End If


        Catch ex As Exception
            If ex.Message = "Read Error: Timeout error" Then
                Return False
            Else : End If
        End Try
    End Function

    ''' <summary>
    ''' For USB, port is 1-based: port 1 uses Serial_Number(0). With Virtual_ELRELIO_Flag set, nothing
    ''' is opened and the result is False.
    ''' </summary>
    Public Function OpenPort(ByVal port As Integer, ByVal i_BaudRate As Integer) As Boolean
        If Not Virtual_ELRELIO_Flag Then
            Try
                ' The shared port object is closed before Port is set and reopened, so it can move
                ' to another port. The COM and USB branches differ only in setting SerialNumber
                ' before Open.
                m_CommPort.Close()
                m_CommPort.Port = port
                If m_CommPort.sPortType = "COM" Then
                    m_CommPort.Open(port, i_BaudRate, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
                Else 'we have USB
                    m_CommPort.SerialNumber = Serial_Number(port - 1)
                    m_CommPort.Open(port, i_BaudRate, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
                End If
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Closes the one shared m_CommPort whatever port is passed. With Virtual_ELRELIO_Flag set, it
    ''' does nothing and returns False.
    ''' </summary>
    Public Function ClosePort(ByVal port As Integer) As Boolean
        If Not Virtual_ELRELIO_Flag Then
            Try
                m_CommPort.Close()
                Return True
            Catch ex As Exception
                Return False
            End Try
        End If
    End Function

#Region "General events"
    Private Function GetRadioButtonActiveIndex() As Byte
    End Function

    ''' <summary>
    ''' Compares the PC-side value with the board's value. It colors sender and sets the save button
    ''' directly, without changing Data1_are_changed_Flag.
    ''' </summary>
    Private Sub RadioButtonChangedTest(ByVal sender As System.Object, ByVal iStart_by_PC_only_Card_par As Integer, ByRef iStart_by_PC_only_PC_par As Integer)
        If Not Activated_form_Flag Then Exit Sub
        If iStart_by_PC_only_PC_par <> iStart_by_PC_only_Card_par Then
            sender.Backcolor = Color.LightGray
            Do_btnSaveToBord_Enabled(True)
        Else
            sender.backcolor = SystemColors.Control
            Do_btnSaveToBord_Enabled(False)
        End If
    End Sub

    ''' <summary>
    ''' Unlike RadioButtonChangedTest, this ends with Are_data_changed. The save button then stays
    ''' enabled while any other control in Coll is still gray.
    ''' </summary>
    Private Sub ChkGetResultsimmediately__Click()
        If Not Activated_form_Flag Then Exit Sub
        If ChkGetResultsimmediately.CheckState = CheckState.Checked Then
            i_Resultsimmediatelly = 1
        Else
            i_Resultsimmediatelly = 0
        End If
        If i_Resultsimmediatelly <> txt_Resultsimmediatelly Then
            ChkGetResultsimmediately.BackColor = Color.LightGray
            Data1_are_changed_Flag = True
        Else
            Data1_are_changed_Flag = False
            ' The unqualified BackColor is the form's, so an unchanged check box takes the form's
            ' color.
            ChkGetResultsimmediately.BackColor = BackColor
        End If
        Are_data_changed()
    End Sub

    ''' <summary>
    ''' The logic sits in a parameterless method so it can be invoked without event arguments.
    ''' </summary>
    Private Sub ChkGetResultsimmediately_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ChkGetResultsimmediately.Click
        ChkGetResultsimmediately__Click()
    End Sub

    Private Sub ChkWithPC_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles ChkWithPC.Click
        If Not Activated_form_Flag Then Exit Sub
        If ChkWithPC.CheckState = CheckState.Checked Then
            i_With_PC = 1
        Else
            i_With_PC = 0
        End If
        ' Same pattern as the other check boxes: gray and flagged while i_With_PC differs from the
        ' board's txt_With_PC.
        If i_With_PC <> txt_With_PC Then
            sender.backcolor = Color.LightGray
            Data1_are_changed_Flag = True

        Else
            Data1_are_changed_Flag = False
            sender.backcolor = BackColor
        End If
        Are_data_changed()
    End Sub

#End Region

    Private Sub ChkStartsByReset__Click()
    End Sub

#Region " Set groups parameters "
    Private Sub Set_Gr_CowParam()

    End Sub
    Private Sub Set_Gr_FILLParam()
    End Sub

    Private Sub Set_Gr_CW_Param()
    End Sub

    ''' <summary>
    ''' End stops the process as soon as the message box is closed. No clean-up code in this class
    ''' runs.
    ''' </summary>
    Private Sub Set_Gr_Catch_W_Param()
        Dim sMess As String
        sMess = "This ELRELIO-WIM board supplies only Catch-Weigher-mode (not Wim-mode)." + vbCrLf + _
                "This application supports only an ELRELIO-WIM board that supplies Wim-mode." + vbCrLf + _
                "The applicatiion will terminate."
        MessageBox.Show(sMess, "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End
    End Sub

    Private Sub Set_Gr_WimParam()

        GrWim_Parameters_Flag = True ' The user didn't read this group

    End Sub

#End Region ' Set groups parameters '

    ''' <summary>
    ''' Formats 2.5 in the current culture. Because the integer part is one digit, the second
    ''' character is the separator. For example, "2,5" gives ",".
    ''' </summary>
    Private Function Get_DecSymbol() As String
        Dim Test_Number As Single = 2.5
        Dim s_Test_Number As String = Test_Number.ToString
        If s_Test_Number = "2.5" Then
            Return "."
        Else
            Return s_Test_Number.Substring(1, 1)
        End If
    End Function

    Private Sub Control_KeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
        ' Shortcuts work only while btnStartEnd_Train shows cStart_Train.
        If btnStartEnd_Train.Text <> cStart_Train Then Exit Sub

        ' And binds more loosely than =, so this reads Shift And Control And (KeyCode = I).
        If e.Shift And e.Control And e.KeyCode = Keys.I Then
            If ShowDirection_Flag Then
                ShowDirection_Flag = False
            Else
                ShowDirection_Flag = True
            End If
            Show_DirectionFactor()
        ElseIf e.Shift And e.Control And e.KeyCode = Keys.T Then

            If ShowCorrectionTable_Flag Then
                ShowCorrectionTable_Flag = False
            Else
                ShowCorrectionTable_Flag = True
            End If
            Show_CorrFactorTable()
        ElseIf e.Control Then
            If e.KeyCode = Keys.B Then
                ' Cursor_Xb and Cursor_Yb come from the mouse handlers below. They are -1 after
                ' the pointer leaves, so Ctrl+B acts only while the pointer is over GrPortName.
                If (0 <= Cursor_Xb AndAlso Cursor_Xb < GrPortName.Width AndAlso 0 <= Cursor_Yb AndAlso Cursor_Yb <= GrPortName.Height) Then
                    ' Control_B alternates, so successive Ctrl+B presses show the baud-rate
                    ' tooltip, then clear it.
                    If Control_B Then
                        toolTip1.SetToolTip(GrPortName, "Baudrate =" & iBaudRateCur)

                    Else
                        toolTip1.SetToolTip(GrPortName, "")
                    End If
                    Control_B = Not Control_B
                End If
            ElseIf e.KeyCode = Keys.X Then
                ' Each Ctrl+X opens a new Lib_Settings window.
                Dim F_Lib_Settings As New Lib_Settings
                F_Lib_Settings.Show()
            ElseIf e.KeyCode = Keys.F Then
                ShowHideBoardParameters()
            Else : End If
        Else
        End If
    End Sub

    Private Sub GrPortName_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GrPortName.MouseMove
        Cursor_Xb = e.X
        Cursor_Yb = e.Y
    End Sub

    Private Sub GrPortName_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GrPortName.MouseLeave
        ' -1 lies outside the range tested for Ctrl+B.
        Cursor_Xb = -1
        Cursor_Yb = -1
    End Sub

#Region " FILL "
    Private Sub Read_FILL_Parameters()
        Dim sRes As String
        Dim sFormat As String
        ' Each request is a register command ending in a carriage return. fResolution_factor takes
        ' sRes through implicit string-to-number conversion.
        Read_ELRELIO_WIM("R7" + vbCr, LBLWork, "0", sRes, "25")
        fResolution_factor = sRes
        Read_ELRELIO_WIM("R1081" + vbCr, LBLWork, "0", sRes, "1")
        If i_FiLL_by_Start = 2 Then
            sFormat = "0"
        Else : sFormat = gsCurResolutionFormat
        End If

        Read_ELRELIO_WIM("R1084" + vbCr, LBLWork, "0", sRes, "1")
        Read_ELRELIO_WIM("R1095" + vbCr, LBLWork, "0", sRes, "2")
        ' The value comes from LBLWork.Text after the R1095 request. It is copied into
        ' txt_LazyTareAct_Fill so the baseline and the current value start equal.
        i_LazyAct_Fill = LBLWork.Text
        txt_LazyTareAct_Fill = i_LazyAct_Fill
        DefaultParamFlag = False
        Read_ELRELIO_WIM("R1082" + vbCr, LBLWork, "0", sRes, "1")
        ' Reading finishes with nothing marked as changed: save is disabled and the text boxes are
        ' enabled.
        Do_btnSaveToBord_Enabled(False)
        Do_txt_enabled(True)
    End Sub

    Public Sub SaveToBord_FILL_Parameters(ByVal General_0__FromLibrary_1 As Integer)

        Dim txt_Start_by_PC_only As Integer = iStart_by_PC_only_Card
        Dim i_Start_by_PC_only As Integer = iStart_by_PC_only_PC
        Dim sRes As String
        ' W1084 is written only when the PC value differs from the board's. The frame is "W1084",
        ' CR, the digit, CR, followed by a 200 ms pause.
        If txt_Start_by_PC_only <> i_Start_by_PC_only Then
            Write_ELRELIO_WIM("W1084" + vbCr + i_Start_by_PC_only.ToString("0") + vbCr, LBLWork, "0", sRes)
            Thread.Sleep(200)
        End If

    End Sub
#End Region
    ''' <summary>
    ''' Same logic as chkAutoTareAct_Click2. Here, though, an unchanged box takes GrAutoZero's
    ''' color, and the save button is left to Are_data_changed.
    ''' </summary>
    Private Sub ChkAutoZeroAct__Click()
        If Not Activated_form_Flag Then Exit Sub
        If chkAutoZeroAct.CheckState = CheckState.Checked Then
            txtAutoZeroMin.Enabled = True
            txtAutoZeroMax.Enabled = True
            txtAutoZero_TimeLimit.Enabled = True
            i_AutoZeroAct = 1
        Else
            txtAutoZeroMin.Enabled = False
            txtAutoZeroMax.Enabled = False
            txtAutoZero_TimeLimit.Enabled = False
            i_AutoZeroAct = 0
        End If
        If i_AutoZeroAct <> txt_AutoZeroAct Then
            chkAutoZeroAct.BackColor = Color.LightGray
            Data1_are_changed_Flag = True
        Else
            Data1_are_changed_Flag = False
            chkAutoZeroAct.backcolor = GrAutoZero.BackColor
        End If
        Are_data_changed()

    End Sub

    Private Sub chkAutoZeroAct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ChkAutoZeroAct__Click()
    End Sub

    Public Sub ChkAutoTare__Click()

    End Sub

    Public Sub ChkAutoCorrection__Click()
    End Sub

    ''' <summary>
    ''' Disables save first and returns True only if Yellow controls yield a message. Setting "???"
    ''' and then the saved text changes Text twice, so each Yellow control's TextChanged handlers
    ''' run again and can refresh lblErrMessage.
    ''' </summary>
    Private Function Are_data_With_Yellow_BC() As Boolean
        Dim Num_of_Wrong_params As Integer = 0
        Dim EbrControl As Control
        Dim sErrMessage As String = ""
        Dim sEbrCont_val As String
        Do_mm_button_Enabled(btnSaveToBord, False)
        For Each EbrControl In Coll
            sEbrCont_val = EbrControl.Text
            If EbrControl.Name = "txtRS485address" Then
                Continue For
            End If
            If EbrControl.BackColor.Equals(Color.Yellow) Then
                EbrControl.Text = "???"
                EbrControl.Text = sEbrCont_val
                Num_of_Wrong_params += 1
                sErrMessage = lblErrMessage.Text
            End If
        Next
        ' One wrong control shows its own message, and several show the generic one. If
        ' revalidation leaves lblErrMessage empty, the result is False even though controls are
        ' Yellow.
        If sErrMessage <> "" Then
            lblErrMessage.Visible = True
            If Num_of_Wrong_params = 1 Then
                lblErrMessage.Text = sErrMessage
            Else
                lblErrMessage.Text = "Value out of range (See corresponding tip)"
            End If
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Unlike Are_data_With_Yellow_BC, this rewrites every control except txtRS485address before
    ''' testing for Yellow. The colors checked are therefore the ones left after revalidation.
    ''' </summary>
    Private Function Are_data_Invalid() As Boolean
        Dim Num_of_Wrong_params As Integer = 0
        Dim EbrControl As Control
        Dim sErrMessage As String = ""
        Dim sEbrCont_val As String
        Do_mm_button_Enabled(btnSaveToBord, False)
        For Each EbrControl In Coll
            sEbrCont_val = EbrControl.Text
            If EbrControl.Name = "txtRS485address" Then
                Continue For
            End If

            EbrControl.Text = "???"
            EbrControl.Text = sEbrCont_val
            If EbrControl.BackColor.Equals(Color.Yellow) Then
                Num_of_Wrong_params += 1
                sErrMessage = lblErrMessage.Text
            End If
        Next
        If sErrMessage <> "" Then
            If Num_of_Wrong_params = 1 Then
                lblErrMessage.Text = sErrMessage
            Else
                lblErrMessage.Text = "Value out of range (See corresponding tip)"
            End If
            lblErrMessage.Visible = True
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns False while the form is hidden. It returns True without touching the button while an
    ''' error message is set. Otherwise it disables save and re-enables it at the first LightGray
    ''' control. For example, only ChkWithPC gray gives True and an enabled button.
    ''' </summary>
    Private Function Are_data_changed() As Boolean
        If Not Me.Visible Then Return False
        If lblErrMessage.Text <> "" Then Return True
        Dim B_result As Boolean = False

        Dim EbrControl As Control
        Do_mm_button_Enabled(btnSaveToBord, False)
        For Each EbrControl In Coll
            If EbrControl.BackColor.Equals(Color.LightGray) Then
                B_result = True
                Do_mm_button_Enabled(btnSaveToBord, True)
                Exit For
            End If
        Next
        Return B_result
    End Function

    ''' <summary>
    ''' Must run before the scan functions, which iterate Coll.
    ''' </summary>
    Private Sub Create_Coll()
        Coll = New Collection
        Coll.Add(txtRS485address)
        Coll.Add(ChkRS485address)
        Coll.Add(chkAutoZeroAct)
        Coll.Add(ChkGetResultsimmediately)
        Coll.Add(ChkWithPC)
    End Sub

    ''' <summary>
    ''' Only the auto-zero pair is checked here, with cLess so Max must exceed Min. A thrown
    ''' exception skips the check and the result is True.
    ''' </summary>
    Private Function Validation_Test_Before_save2board() As Boolean
        Dim B_General_P_save As Boolean = True
        Try

            If Not ValidationTest2(txtAutoZeroMax, txtAutoZeroMin, LbLAutoZeroMax, LbLAutoZeroMin, cLess) Then Return False
        Catch Exc As Exception
        End Try
        Restore_Forecolor_4_textbox()
        Return True

    End Function

    Private Sub ShowLBLErrorMessage(ByVal TxtlblErrorMsg As Control)
        ' Blinking is skipped when there is no message and for the two generic texts.
        If lblErrMessage.Text = "" Then Exit Sub
        If lblErrMessage.Text = "Invalid Data" Then Exit Sub
        If lblErrMessage.Text.IndexOf("Value out of range") = 0 Then Exit Sub

        ' Called with a rising Timer_counter: at 20 and 40 the control turns red bold italic, and
        ' at 10 and 30 black regular.
        If Timer_counter Mod 20 = 0 Then
            TxtlblErrorMsg.ForeColor = Color.Red
            TxtlblErrorMsg.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

        ElseIf Timer_counter Mod 10 = 0 Then
            TxtlblErrorMsg.ForeColor = Color.Black
            TxtlblErrorMsg.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        End If
    End Sub

    ''' <summary>
    ''' Passes when Hi &gt; Lo, or when Hi = Lo and L_E is cLess_and_EQ. Otherwise all text boxes
    ''' are disabled except the two compared, and the label texts are joined with " &lt; " or " = ".
    ''' For example, Max 5 and Min 8 gives "Max label &lt; Min label" and False.
    ''' </summary>
    Private Function ValidationTest2(ByVal txtHiContr As Control, ByVal txtLoContr As Control, ByVal LbLHiContr As Control, ByVal LblLoContr As Control, ByVal L_E As Integer) As Boolean
        Try
            Dim fHiRange As Single
            Dim fLoRange As Single
            ' Parsing uses the current culture, matching Get_DecSymbol. Non-numeric text throws
            ' and leaves by Exit Function with the default False.
            fLoRange = Convert.ToSingle(txtLoContr.Text)
            fHiRange = Convert.ToSingle(txtHiContr.Text)
            If fHiRange <= fLoRange Then
                If fHiRange = fLoRange Then
                    If L_E = cLess_and_EQ Then
                        Do_txt_enabled(True) 'Any Txt.WINDOW!!!
                        Return True
                    End If
                End If
                Do_txt_enabled(False) 'Any Txt.WINDOW!!!
                Dim S_sign As String
                If fHiRange < fLoRange Then
                    S_sign = " < "
                Else
                    S_sign = " = "
                End If
                lblErrMessage.Text = LbLHiContr.Text + S_sign + LblLoContr.Text
                lblErrMessage.Visible = True
                ' The offending pair is stored in ErrorHiControl and ErrorLoControl so other code
                ' can find it.
                ErrorHiControl = txtHiContr
                ErrorLoControl = txtLoContr
                txtHiContr.Enabled = True
                txtLoContr.Enabled = True
                Return False
            End If
            Return True
        Catch ex As Exception
            Exit Function
        End Try
    End Function


End Class
