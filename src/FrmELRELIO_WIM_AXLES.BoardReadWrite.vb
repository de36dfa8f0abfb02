' Talks to the weighing board over a serial port and keeps the form's controls in step with it.
' Reads send a command, check that the reply echoes the command number and show the value in a
' control. Writes send the command number first, then the value, and take the reply text up to
' "OK". Both go through Get_Response_From_ELRELIO, which opens and closes the port on every
' exchange. Saving compares each setting with a stored old value and writes only differences, or
' values whose box is yellow for some settings, then reads the parameters back. Text-box checks, a
' blinking timer and mouse handlers drive the error label and the save button state.
Option Strict Off
Option Explicit On
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Threading
Imports System.Math
Imports System.Drawing.Printing

Partial Public Class FrmELRELIO_WIM_AXLES
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Sends R_command (a letter, a command number and a CR), checks the echoed reply and shows the
    ''' value in txtControl, formatted with sResponseFormat. sResponse ends as the value text. An
    ''' unusable reply is retried every 100 ms, and after 10 failures the board is asked to leave
    ''' WIM mode and then cow mode.
    ''' </summary>
    Public Sub Read_ELRELIO_WIM(ByVal R_command As String, ByRef txtControl As Control, ByVal sResponseFormat As String, ByRef sResponse As String, ByVal defaultValue As String)
        Dim iRetries As Integer
        Dim J As Integer
        Dim iNumberLen As Integer
        Dim index As Integer
        Dim sNumber As String
        Dim ichar As Integer = R_command.IndexOf(ControlChars.Cr)
        ' sNumber is the command number between the leading letter and the first CR, e.g.
        ' "R1040\r" gives "1040".
        If ichar >= 0 Then sNumber = R_command.Substring(1, ichar - 1)
        If CInt(sNumber) > 10 Then
            iNumberLen = 2
            iNumberLen = sNumber.Length
        Else
            iNumberLen = 1
        End If
ReadAgain:
        sResponse = ""
        ' The expected reply length is 25 characters plus the echo. If the exchange itself fails,
        ' the sub returns with sResponse empty and the control unchanged.
        If Not Get_Response_From_ELRELIO(R_command, 25 + iNumberLen, sResponse) Then
            Exit Sub
        End If
        J = sResponse.Length
        ' The board must echo the command number first and end the value with a CR; any other
        ' reply, e.g. an empty or partial one after a timeout, is retried.
        If sResponse.Length > iNumberLen AndAlso sResponse.Substring(0, iNumberLen) = sNumber AndAlso sResponse.LastIndexOf(ControlChars.Cr) > iNumberLen Then
            index = sResponse.LastIndexOf(ControlChars.Cr)
            ' Reply layout is the echoed number, a CR, the value and a final CR; e.g.
            ' "1040\r12.5\r" with iNumberLen 4 gives Substring(5, 4) = "12.5".
            Dim sValue As String = sResponse.Substring(iNumberLen + 1, index - 1 - iNumberLen)

            sResponse = sResponse.Substring(iNumberLen + 1)
            sResponse = sValue
            ' The reply uses "." as decimal point, so it is swapped for the local DecSym before
            ' Convert.ToSingle parses it under the current culture. A value starting with "." is
            ' not converted.
            If sResponse.IndexOf(".") > 0 Then
                If DecSym <> "." Then sResponse = sResponse.Replace(".", DecSym)
            End If
            Try
                ' A value that does not parse goes to Do_defaultValue with defaultValue instead.
                txtControl.Text = (Convert.ToSingle(sResponse).ToString(sResponseFormat))
                txtControl.Forecolor = Color.Black
                txtControl.Backcolor = Color.White
                Add_Step_Show_ProgrBar(5)
            Catch ex As Exception
                Do_defaultValue(txtControl, defaultValue)
            End Try
        Else
            Thread.Sleep(100)
            Application.DoEvents()
            ' A reply containing "Cow" means the card is busy in cow mode, so the read stops
            ' without retrying.
            If sResponse.IndexOf("Cow") >= 0 Then
                MessageBox.Show("Card is buzy in Cow-mode", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' iRetries is not reset when jumping back to ReadAgain, so after a successful mode
            ' exit each further failed read goes straight back to the mode-exit attempt.
            iRetries += 1
            If iRetries >= 10 Then
                ' Result 1 means the mode was left and the read is retried, and 0 ends the
                ' application (End here, Do_End_application for cow mode). Any other result tries
                ' the next mode and finally reports "Error reading".
                Select Case Exit_From_XXX_mode(sResponse, "Wim-mode")
                    Case 1
                        GoTo ReadAgain
                    Case 0
                        End
                    Case Else
                        Select Case Exit_From_XXX_mode(sResponse, "Cow-mode")
                            Case 1
                                GoTo ReadAgain
                            Case 0
                                Do_End_application()
                            Case Else
                        End Select
                End Select
                MessageBox.Show("Error reading", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            GoTo ReadAgain
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' Opens the port fresh for each exchange, sends CommandString, waits for ResponseLength
    ''' characters and returns the received text. It returns True once the exchange ran, even after
    ''' repeated timeouts, so callers still check the reply. It returns False only when opening or
    ''' sending throws.
    ''' </summary>
    Public Function Get_Response_From_ELRELIO(ByVal CommandString As String, ByVal ResponseLength As Integer, ByRef ResponseString As String) As Boolean
        Try
            ' Closing first lets Open start from a closed port even if an earlier exchange left it
            ' open.
            m_CommPort.Close()
            A2D_WGT_Flag = True
            m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            Dim Timeout As Long
            Timeout = 0

            Dim j As Integer = 0
            Try
                While True
                    j += 1
                    ' The leading letter is written alone and the rest after a 13 ms pause, then
                    ' 20 ms pass before reading starts.
                    Dim mySymb1 As String = CommandString.Substring(0, 1)
                    m_CommPort.WriteCOM(mySymb1)
                    Dim mySymbols As String = CommandString.Substring(1)
                    Thread.Sleep(13)
                    m_CommPort.WriteCOM(mySymbols) 'send command without 1-st simbol
                    Application.DoEvents()
                    Thread.Sleep(20)
                    Try
                        m_CommPort.ReadCOM(ResponseLength)
                        Exit While
                    Catch ex As Exception
                        ' A timeout resends the whole command, up to 5 attempts in all. Any other
                        ' read error, or the fifth timeout, ends the loop, and whatever arrived is
                        ' still collected below.
                        If ex.Message = "Read Error: Timeout error" Then
                            If j < 5 Then
                                Continue While
                            End If
                        Else
                        End If
                        Exit While
                    End Try
                End While
                Try
                    ' If reading the buffer fails, ResponseString keeps the value it came in with.
                    ResponseString = m_CommPort.InputStreamString()
                Catch ex As Exception

                End Try

                m_CommPort.Close()
                Get_Response_From_ELRELIO = True

            Catch ex As Exception
                m_CommPort.Close()
                Get_Response_From_ELRELIO = False
            End Try
        Catch ex As Exception
            ' ResponseString is cleared only on this outer path; the inner failure path leaves it
            ' unchanged.
            ResponseString = ""
            m_CommPort.Close()
            Get_Response_From_ELRELIO = False
        End Try
    End Function

    Private Sub AdvancedLevel2_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        MouseDown_True__Up_False_Flag = True
    End Sub

    ''' <summary>
    ''' Writes changed WIM settings to the board one command at a time, each followed by a 200 ms
    ''' pause, then reads the parameters back. Each setting is compared with a stored old value
    ''' (lblDecimatorD_Text, i_WIM_PARAM40_D, txt_AutoZeroAct, txt_With_PC and others), so unchanged
    ''' settings cause no traffic.
    ''' </summary>
    Private Sub SaveToBord_WIM_Parameters()
        Dim i_param As Integer
        Dim iOld_param As Integer
        Dim sResponse As String

        Do_btnSaveToBord_Enabled(False)
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = 30
        ProgressBar1.Visible = True
        ProgressBar1.Value = 0

        If IsNumeric2(txtDecimator.Text) Then
            iDecimator = CInt(txtDecimator.Text)
            If iDecimator <> Convert.ToInt32(lblDecimatorD_Text) Then
                ' A write command is "W", the command number, CR, the value and CR;
                ' Write_ELRELIO_WIM splits it at the first CR.
                Write_ELRELIO_WIM("W25" & ControlChars.Cr & iDecimator.ToString("0") & ControlChars.Cr, LBLWork, "0", sResponse)
                ProgressBar1.Value = 30
                Thread.Sleep(200)
            End If
        Else
        End If

        ProgressBar_max = ProgressBar1.Maximum
        ' The bar starts at 10 here and gains 10 per completed write in Write_ELRELIO_WIM, up to
        ' Maximum 30.
        ProgressBar1.Value = 10
        iOld_param = i_WIM_PARAM40_D
        i_param = Get_Param40()
        If i_param <> iOld_param Then
            Write_ELRELIO_WIM("W1040" & ControlChars.Cr & i_param.ToString("0") & ControlChars.Cr, LBLWork, "0", sResponse)
            Thread.Sleep(200)
        End If

        iOld_param = txt_AutoZeroAct

        If Me.chkAutoZeroAct.CheckState = CheckState.Checked Then
            i_param = 1
        Else
            i_param = 0
        End If
        If i_param <> iOld_param Then
            Write_ELRELIO_WIM("W1047" & ControlChars.Cr & i_param.ToString("0") & ControlChars.Cr, LBLWork, "0", sResponse)
            Thread.Sleep(200)
        End If

        ' No control on this form sets cow-mode-starts-by-reset, so i_param takes that setting itself
        ' (not the auto-zero checkbox state) and the board keeps its value.
        i_param = f_CowModeStartsByReset
        iOld_param = f_CowModeStartsByReset
        If i_param <> iOld_param Then
            Write_ELRELIO_WIM(cW_CowModeStartsByReset & i_param.ToString("0") & ControlChars.Cr, LBLWork, "0", sResponse)
            Thread.Sleep(200)
        End If
        ' With the RS-485 checkbox cleared, the address is written as 0 and then read back by
        ' Read_RS_485_address.
        If Me.ChkRS485address.CheckState = CheckState.Checked Then
        Else
            Me.txtRS485address.Text = CStr(0)
        End If

        If_Param_is_New_Then_Save_to_Board(txtRS485address, i_RS485_address, cW_RS485_address)
        Read_RS_485_address()

        iOld_param = txt_With_PC
        If Me.ChkWithPC.CheckState = CheckState.Checked Then
            i_param = 1
        Else
            i_param = 0
        End If
        If i_param <> iOld_param Then
            Write_ELRELIO_WIM("W1039" & ControlChars.Cr & i_param.ToString("0") & ControlChars.Cr, LBLWork, "0", sResponse)
            Thread.Sleep(200)
        End If

        ' These three are sent with four decimals. A yellow text box forces the write even when
        ' the number equals the stored one.
        If_fParam_is_New_Then_Save_to_Board(txtAutoZero_TimeLimit, i_AutoZero_TimeLimit, "W1050" & ControlChars.Cr)
        If_fParam_is_New_Then_Save_to_Board(txtAutoZeroMin, f_AutoZeroMin, "W1048" & ControlChars.Cr)
        If_fParam_is_New_Then_Save_to_Board(txtAutoZeroMax, f_AutoZeroMax, "W1049" & ControlChars.Cr)

        If ProgressBar1.Value = 0 Then
            lblErrMessage.Text = "???????"
            lblErrMessage.Visible = True
        Else
            ProgressBar1.Value = ProgressBar1.Maximum
        End If
        Read_Wim_Parameters()


        SaveToBord_FILL_Parameters(0)
        Read_FILL_Parameters()
        ProgressBar1.Visible = False
        Do_btnSaveToBord_Enabled(False)
        Me.Enabled = True
    End Sub

    ''' <summary>
    ''' Writes filter 1 (W23), filter 2 (W24) and the decimator (W25) when they differ from their
    ''' stored label values, then runs the full WIM parameter save. After that it resets the board
    ''' at the current baud rate.
    ''' </summary>
    Private Sub SaveToBord_Filters()
        Dim sResponse As String

        Do_btnSaveToBord_Enabled(False)
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = 30
        ProgressBar1.Visible = True
        ProgressBar1.Value = 0

        If IsNumeric2(txtFilter1.Text) Then
            iFilter1 = CInt(txtFilter1.Text)
            If iFilter1 <> Convert.ToInt32(LbLFilter1D_Text) Then
                Write_ELRELIO_WIM("W23" & ControlChars.Cr & iFilter1.ToString("0") & ControlChars.Cr, LBLWork, "0", sResponse)
                Thread.Sleep(200)
            End If
        Else
        End If

        If IsNumeric2(txtFilter2.Text) Then
            iFilter2 = CInt(txtFilter2.Text)
            If iFilter2 <> Convert.ToInt32(LbLFilter2D_Text) Then
                Write_ELRELIO_WIM("W24" & ControlChars.Cr & iFilter2.ToString("0") & ControlChars.Cr, LBLWork, "0", sResponse)
                ProgressBar1.Value = 20
                Thread.Sleep(200)
            End If
        Else
        End If

        If IsNumeric2(txtDecimator.Text) Then
            iDecimator = CInt(txtDecimator.Text)
            If iDecimator <> Convert.ToInt32(lblDecimatorD_Text) Then
                Write_ELRELIO_WIM("W25" & ControlChars.Cr & iDecimator.ToString("0") & ControlChars.Cr, LBLWork, "0", sResponse)
                ProgressBar1.Value = 30
                Thread.Sleep(200)
            End If
        Else
        End If

        SaveToBord_WIM_Parameters()


        ' The reset follows all writes. The 2200 ms sleep blocks the UI thread before the bar is
        ' hidden.
        Do_Board_Reset(iBaudRateCur)
        If ProgressBar1.Value = 0 Then
            lblErrMessage.Text = "???????"
            lblErrMessage.Visible = True
        Else
            ProgressBar1.Value = ProgressBar1.Maximum
        End If
        System.Threading.Thread.Sleep(2200)
        ProgressBar1.Visible = False
        Do_btnSaveToBord_Enabled(False)
        btnSaveToBord.ForeColor = Color.LightGray

    End Sub


    ''' <summary>
    ''' Writes a value in two exchanges: first "W&lt;number&gt;\r", whose echo is checked, then the
    ''' value itself with "." as decimal point. The reply text between the echoed number and "OK" is
    ''' shown in txtControl, and the progress bar gains 10. Any exception shows "Error writing".
    ''' </summary>
    Public Sub Write_ELRELIO_WIM(ByVal W_command As String, ByVal txtControl As Control, ByVal sResponseFormat As String, ByRef sResponse As String)
        Dim I As Integer
        Dim J As Integer
        Dim sReply As String
        Dim sQuestCommand As String = ""
        Dim iRetries As Integer = 0
        Dim ichar As Integer
        Dim effectiveCom As String
        Dim lenCom As Integer
        Dim sNumber As String
        Dim iChByte As Integer
        Try
            ichar = W_command.IndexOf(ControlChars.Cr)
            ' Example: "W1040\r3\r" gives sNumber "1040", sQuestCommand "W1040\r" and effectiveCom
            ' "3\r". Without a CR after the letter, sNumber stays Nothing and the sub ends in the
            ' error message.
            If ichar >= 1 Then
                sNumber = W_command.Substring(1, ichar - 1)
                sQuestCommand = W_command.Substring(0, ichar + 1)
                effectiveCom = W_command.Substring(ichar + 1)
            End If
            ' The expected reply length is the whole command length plus one, and it is used for
            ' both exchanges.
            iChByte = W_command.Length + 1
            While True
                If Get_Response_From_ELRELIO(sQuestCommand, iChByte, sResponse) Then
                    ichar = sResponse.IndexOf(ControlChars.Cr)
                    ' A reply with no CR after its first character is sent again, up to 5 sends in
                    ' all; after that the loop stops with the raw reply.
                    If ichar >= 1 Then
                        sResponse = sResponse.Substring(0, ichar)
                    Else
                        iRetries = iRetries + 1
                        If iRetries < 5 Then
                            Continue While
                        End If
                    End If
                    ' When the board echoes the number, sQuestCommand becomes that bare number,
                    ' which later prefixes the combined reply. A mismatch is not treated as an
                    ' error.
                    If sResponse = sNumber Then
                        sQuestCommand = sResponse
                    Else
                    End If
                Else
                End If
                Exit While
            End While
            ' Values go out with "." as decimal point, e.g. "0,5000\r" becomes "0.5000\r" when
            ' DecSym is ",".
            If DecSym <> "." Then
                If effectiveCom.IndexOf(DecSym) > 0 Then effectiveCom = effectiveCom.Replace(DecSym, ".")
            End If
            ' The second reply is kept whatever the call returns.
            If Get_Response_From_ELRELIO(effectiveCom, iChByte, sResponse) Then
            End If


            sResponse = sQuestCommand & ControlChars.Cr & sResponse
            sReply = sResponse

            J = sResponse.Length
            lenCom = sNumber.Length
            ' Trace: sResponse "1040\r3\rOK" gives J 7 and Substring(5, 1) = "3", the value
            ' between the CR after the number and the CR before "OK". If "OK" is not found beyond
            ' position 2, txtControl is left unchanged.
            J = sReply.IndexOf("OK") 'waits response = "notOK" if data changed and accepted
            If J > 2 Then
                sReply = sReply.Substring(lenCom + 1, J - lenCom - 2)
                If IsNumeric2(sReply) Then
                    txtControl.Text() = Convert.ToSingle(sReply).ToString(sResponseFormat)
                Else
                    txtControl.Text() = sReply
                End If
            End If
            ' The bar only rises while it stays within Maximum.
            If ProgressBar1.Value + 10 <= ProgressBar1.Maximum Then ProgressBar1.Value = ProgressBar1.Value + 10
        Catch ex As Exception
            MessageBox.Show("Error writing", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' Checks the inputs and refuses to save while any value is marked yellow. Only then does it
    ''' set Save_Board_Flag, without writing anything itself.
    ''' </summary>
    Public Sub MultimediaButton1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnSaveToBord.Click
        Do_txt_enabled(False)

        If Not Validation_Test_Before_save2board() Then
            Exit Sub
        End If

        If Are_data_With_Yellow_BC() Then
            Exit Sub
        End If
        Save_Board_Flag = True
    End Sub

    ''' <summary>
    ''' Closing is handled by FrmELRELIO_Closing, which receives the CancelEventArgs and so may
    ''' cancel the close.
    ''' </summary>
    Private Sub FrmELRELIO_WIM_FILTERS_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        FrmELRELIO_Closing(e)
    End Sub

    Private Function WarningBeforeExit_old() As Boolean
        Dim myResult As DialogResult
        ' Button2 (No) is the default button, so pressing Enter does not confirm the exit.
        myResult = MessageBox.Show(sAreUsureUwant2ExitFromLCW, "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
        Refresh()
        If myResult = DialogResult.Yes Then Return True Else Return False
    End Function

    ''' <summary>
    ''' Checks that txtBox holds a number within [min, max]. A valid value restores normal colours,
    ''' clears the error label, enables the inputs and returns True. An invalid one shows red on
    ''' yellow with a range message, disables the inputs and returns False. The yellow backcolour is
    ''' what forces a write in the If_*Param_is_New_Then_Save_to_Board subs.
    ''' </summary>
    Private Function txt_Test(ByVal txtBox As System.Windows.Forms.TextBox, ByVal min As Single, ByVal max As Single) As Boolean
        Dim ufMax As String
        Dim ufMin As String
        Dim dblV As Double
        ' Whole bounds print without decimals, e.g. 100 gives "100"; other bounds use the default
        ' Single-to-String conversion.
        If min = Int(min) Then
            ufMin = min.ToString("0")
        Else
            ufMin = min
        End If
        If max = Int(max) Then
            ufMax = max.ToString("0")
        Else
            ufMax = max
        End If

        ' Any exception is swallowed, and the function then returns False, the Boolean default.
        Try
            If IsNumeric2(txtBox.Text) Then
                dblV = Convert.ToDouble(txtBox.Text)
                If min <= dblV And dblV <= max Then
                    txtBox.Forecolor = Color.Black
                    txtBox.Backcolor = Color.White
                    lblErrMessage.Text = ""
                    lblErrMessage.Visible = False

                    Do_txt_enabled(True)

                    Restore_Forecolor_4_textbox()
                    Return True
                Else
                    lblErrMessage.Visible = True
                    txtBox.Forecolor = Color.Red
                    txtBox.Backcolor = Color.Yellow
                    lblErrMessage.Text = "Value out of range [" + ufMin + ", " + ufMax + " ]"
                    Do_txt_enabled(False)
                    ' Values above 1,000,000 lose their last digit, e.g. 1234567 becomes "123456".
                    If dblV > 1000000 Then txtBox.Text = CStr(CLng(dblV) \ 10)
                    Return False
                End If
            Else
                txtBox.Forecolor = Color.Red
                lblErrMessage.Visible = True
                lblErrMessage.Text = "Invalid Data"
                txtBox.Backcolor = Color.Yellow
                Do_txt_enabled(False)
                Return False
            End If
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' The counter wraps to 0 after 30000. Transient messages ("Data not changed", "Current
    ''' weight", "Attention!!!") are hidden once more than 50 ticks have passed since Timer_counter
    ''' was last reset, and the parameters group is then re-enabled.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Timer_counter = Timer_counter + 1
        If Timer_counter > 30000 Then Timer_counter = 0

        If lblErrMessage.Visible Then
            Dim fntOld As Font = LbLWeight.Font

            ShowLBLErrorMessage(ErrorHiControl)
            ShowLBLErrorMessage(ErrorLoControl)
            If lblErrMessage.Text = "Data not changed" Or lblErrMessage.Text.IndexOf("Current weight") >= 0 Or lblErrMessage.Text.IndexOf("Attention!!!") >= 0 Then
                If Timer_counter > 50 Then
                    lblErrMessage.Text = ""
                    lblErrMessage.Visible = False
                    GrParameters.Enabled = Not lblErrMessage.Visible
                End If
            End If
            ' Font and message colour alternate every 2 ticks, which makes the message blink; the
            ' font replaced is disposed.
            If Timer_counter Mod 4 = 0 Then
                LbLWeight.Font = New Font("Arial", 14.25!, FontStyle.Bold Or FontStyle.Italic, GraphicsUnit.Point, CType(0, Byte))
                lblErrMessage.ForeColor = Color.Red
            Else
                If Timer_counter Mod 2 = 0 Then
                    LbLWeight.Font = New Font("Arial", 14.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                    lblErrMessage.ForeColor = Color.Yellow
                End If
            End If
            If LbLWeight.Font IsNot fntOld Then fntOld.Dispose()
        Else
        End If
        If LbLWeight.Visible Then
            ' The weight label turns red on multiples of 6 and yellow on odd multiples of 3, e.g.
            ' 6 red, 9 yellow, 12 red. On other ticks it keeps its colour.
            If Timer_counter Mod 6 = 0 Then
                LbLWeight.ForeColor = Color.Red
            Else
                If Timer_counter Mod 3 = 0 Then
                    LbLWeight.ForeColor = Color.Yellow
                    lblErrMessage.ForeColor = Color.Yellow
                End If
            End If
        Else
        End If

    End Sub

    ''' <summary>
    ''' Does nothing while the form is hidden. It enables or disables the operator inputs and action
    ''' buttons together, then restyles four buttons through Show_Button_EnDisablbed. btnStop is
    ''' restyled, but its Enabled is not changed here.
    ''' </summary>
    Public Sub Do_txt_enabled(ByVal FT As Boolean)
        If Not Me.Visible Then Exit Sub
        Me.ChkGetResultsimmediately.Enabled = FT
        Me.txtRS485address.Enabled = FT
        Me.ChkWithPC.Enabled = FT

        Me.txtTrainID.Enabled = FT
        Me.cbxOperatorName.Enabled = FT
        Me.txtAutoStop.Enabled = FT

        Me.cbxNumberOfAxlesPerWagon.Enabled = FT
        Me.cbxLocomotiveNumberOfAxles.Enabled = FT
        Me.cbxLastWagonNumberOfAxles.Enabled = FT

        Me.btnReport.Enabled = FT
        Me.btnSaveAs.Enabled = FT
        Me.btnStartEnd_Train.Enabled = FT

        Me.btnReport.Enabled = FT

        Show_Button_EnDisablbed(btnStartEnd_Train)
        Show_Button_EnDisablbed(btnStop)
        Show_Button_EnDisablbed(btnSaveAs)

        Show_Button_EnDisablbed(btnReport)

    End Sub


    ''' <summary>
    ''' Tracks the range of A2D readings. The first sample while Stability_Flag is False seeds
    ''' Max_A2D and Min_A2D, and later samples widen them, e.g. 100, 104, 98 give max 104 and min
    ''' 98. ElseIf is enough, since no sample can be both above the max and below the min.
    ''' </summary>
    Private Sub Get_StAbility(ByVal s_A2D As Integer)
        Cur_A2D = s_A2D
        If Not Stability_Flag Then
            Max_A2D = Cur_A2D
            Min_A2D = Cur_A2D
            Stability_Flag = True
        End If
        If Max_A2D < Cur_A2D Then
            Max_A2D = Cur_A2D
        ElseIf Min_A2D > Cur_A2D Then
            Min_A2D = Cur_A2D
        End If
    End Sub


    ''' <summary>
    ''' Stores the cursor position for the button hit tests. After a click on the form, leaving the
    ''' save button clears the click state and any "Data not changed" text. Staying on the button
    ''' with no changes shows that message and resets Timer_counter, so Timer1_Tick hides it after
    ''' 50 ticks.
    ''' </summary>
    Private Sub FrmELRELIO_WIM_FILTERS_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        Cursor_X = e.X
        Cursor_Y = e.Y
        If User_Clicked_on_Form_Flag Then
            If Cursor_out_of_Button() Then
                User_Clicked_on_Form_Flag = False
                If lblErrMessage.Text = "Data not changed" Then lblErrMessage.Text = ""
            Else
                If Are_data_changed() Then
                Else
                    lblErrMessage.Text = "Data not changed"
                    lblErrMessage.Visible = True
                    Timer_counter = 0
                    User_Clicked_on_Form_Flag = False
                End If

            End If
        End If
    End Sub

    Private Sub FrmELRELIO_WIM_FILTERS_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        User_Clicked_on_Form_Flag = True

    End Sub

    ''' <summary>
    ''' Releasing the mouse runs the same check as a move, so a click released over the button is
    ''' judged at once.
    ''' </summary>
    Private Sub FrmELRELIO_WIM_FILTERS_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        FrmELRELIO_WIM_FILTERS_MouseMove(sender, e)

    End Sub

    ''' <summary>
    ''' Acts only after a click, with nothing changed and the save button disabled. A click inside
    ''' the button rectangle shows "Data not changed" if the label is empty. A click elsewhere hides
    ''' the label and clears the click state.
    ''' </summary>
    Public Sub Show_data_not_changed()
        If Not User_Clicked_on_Form_Flag Then Exit Sub
        ' The data count as changed when any of the three flags is set.
        Data_are_changed_Flag = Data1_are_changed_Flag Or Data2_are_changed_Flag Or DataD_are_changed_Flag
        If Data_are_changed_Flag Then Exit Sub
        If Not btnSaveToBord.Enabled Then
            ' The rectangle includes the right edge but not the bottom edge; Cursor_out_of_Button
            ' uses the same bounds.
            If Cursor_Y >= btnSaveToBord.Top And Cursor_Y < btnSaveToBord.Top + btnSaveToBord.Height Then
                If Cursor_X >= btnSaveToBord.Left And Cursor_X <= btnSaveToBord.Left + btnSaveToBord.Width Then
                    If lblErrMessage.Text = "" Then
                        lblErrMessage.Text = "Data not changed"
                    Else
                    End If
                    lblErrMessage.Visible = True
                Else
                    User_Clicked_on_Form_Flag = False
                    lblErrMessage.Visible = False
                End If
            Else
                User_Clicked_on_Form_Flag = False
                lblErrMessage.Visible = False
            End If
        End If

    End Sub

    Private Sub FrmELRELIO_WIM_FILTERS_Click(sender As Object, e As System.EventArgs) Handles Me.Click
        Show_data_not_changed()
    End Sub

    ''' <summary>
    ''' True when the stored cursor position lies outside btnSaveToBord, e.g. Y equal to Top +
    ''' Height counts as outside.
    ''' </summary>
    Private Function Cursor_out_of_Button() As Boolean
        If Cursor_Y >= btnSaveToBord.Top And Cursor_Y < btnSaveToBord.Top + btnSaveToBord.Height Then
            If Cursor_X >= btnSaveToBord.Left And Cursor_X <= btnSaveToBord.Left + btnSaveToBord.Width Then
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Returns True when s_Response is unusable (not numeric, not an Integer, or outside
    ''' [i_Filter_Min, i_Filter_Max]) and then sets i_Filter to 100. A valid value stays in
    ''' i_Filter, and the function falls off its end and returns False. E.g. "250" with range 1..200
    ''' gives i_Filter 100 and True.
    ''' </summary>
    Private Function Read_Filters_Test(ByRef i_Filter As Integer, ByVal i_Filter_Min As Integer, ByVal i_Filter_Max As Integer, ByVal s_Response As String) As Boolean
        If IsNumeric2(s_Response) Then
            Try
                i_Filter = CInt(s_Response)
            Catch ex As Exception
                i_Filter = 100
                Return True
            End Try
            If i_Filter_Min <= i_Filter And i_Filter <= i_Filter_Max Then
            Else
                i_Filter = 100
                Return True
            End If
        Else
            i_Filter = 100
            Return True
        End If
    End Function


    ''' <summary>
    ''' Writes the box value as an integer when it differs from iOld_param, or when the box is
    ''' yellow even if equal. CInt rounds halves to even, so "2.5" is sent as 2. Any exception here
    ''' is swallowed.
    ''' </summary>
    Private Sub If_Param_is_New_Then_Save_to_Board(ByVal txtBox As System.Windows.Forms.TextBox, ByVal iOld_param As Integer, ByVal W_Command As String)

        Dim i_param As Integer
        Dim sResponse As String
        Dim d_param As Double
        Try
            If IsNumeric2(txtBox.Text) Then
                d_param = CDbl(txtBox.Text)
                i_param = CInt(d_param)
                If i_param <> iOld_param Then
                    Write_ELRELIO_WIM(W_Command & i_param.ToString("0") & ControlChars.Cr, LBLWork, "0", sResponse)
                    Threading.Thread.Sleep(200)
                Else
                    If txtBox.Backcolor.Equals(Color.Yellow) Then
                        Write_ELRELIO_WIM(W_Command & i_param.ToString("0") & ControlChars.Cr, LBLWork, "0", sResponse)
                        Threading.Thread.Sleep(200)
                    End If
                End If
            Else
            End If

        Catch ex As Exception
        End Try


    End Sub
    ''' <summary>
    ''' Float variant: the value is sent with four decimals, e.g. 0.5 as "0.5000" in local format,
    ''' and Write_ELRELIO_WIM restores the "." point. A yellow box sets fOldValue one below f_param
    ''' so the write goes ahead. Conversion errors are not caught here.
    ''' </summary>
    Private Sub If_fParam_is_New_Then_Save_to_Board(ByVal txtBox As System.Windows.Forms.TextBox, ByVal fOld_param As Single, ByVal W_Command As String)

        Dim f_param As Single
        Dim sResponse As String
        Dim fOldValue As Single
        If IsNumeric2(txtBox.Text) Then
            f_param = Convert.ToSingle(txtBox.Text)
            fOldValue = fOld_param
            If txtBox.Backcolor.Equals(Color.Yellow) Then fOldValue = f_param - 1
            If f_param <> fOldValue Then
                Write_ELRELIO_WIM(W_Command & f_param.ToString("0.0000") & ControlChars.Cr, LBLWork, "0", sResponse)
                Thread.Sleep(200)
            End If
        Else
        End If
    End Sub

    ''' <summary>
    ''' Ignored until Activated_form_Flag is set. A valid value different from OldValue turns the
    ''' box light grey, sets Data1_are_changed_Flag, and adds 1 to SaveToBoardCounter and 10 to
    ''' ProgressBar_max. Returning to OldValue reverses these. Data1_are_changed_Flag is shared, so
    ''' the last edited box decides it.
    ''' </summary>
    Private Sub Txt_box_Changed(ByVal sender As System.Object, ByVal Min As Single, ByVal max As Single, ByVal OldValue As Single)
        Dim fcurValue As Single

        If Not Activated_form_Flag Then Exit Sub
        If txt_Test(sender, Min, max) Then
            fcurValue = Convert.ToSingle(sender.text)
            If fcurValue <> OldValue Then
                sender.backcolor = Color.LightGray
                Data1_are_changed_Flag = True
                SaveToBoardCounter = SaveToBoardCounter + 1

                ProgressBar_max = ProgressBar_max + 10
            Else
                Data1_are_changed_Flag = False
                sender.backcolor = Color.White
                SaveToBoardCounter = SaveToBoardCounter - 1
                ProgressBar_max = ProgressBar_max - 10
            End If
            Are_data_changed()
            ErrorLoControl.Forecolor = Color.Black
            ErrorHiControl.Forecolor = Color.Black
        Else
            Do_btnSaveToBord_Enabled(False)
        End If
        ' Re-enabling and refocusing the sender keeps it editable even after txt_Test has called
        ' Do_txt_enabled(False).
        sender.Enabled = True
        sender.Focus()

    End Sub

End Class
