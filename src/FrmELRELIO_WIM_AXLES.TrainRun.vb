' Runs the train-weighing cycle of this form over a serial link to the weighing board.
' InitTrainParam lays out and fills the parameter controls and then calls InitBasicData.
' DoStartTrain calls InitBasicData again, so each run takes the current axle counts and auto-stop
' time. The caption of the start/end button holds the run state: DoStartTrain switches the board
' into WIM mode with a "w"/"V" handshake and sets the caption to the end text, and DoStopTrain
' sends "x", waits for the board to leave WIM mode and sets it back. Start_Train_Flag, TimerCurWgt
' and the lock on the correction-factor table are set on start and released on stop, and
' AutoStopTimeOutTest ends a run once axles were counted and its timeout has passed.
Imports SDMan
Imports System.IO
Imports System.Security.Cryptography
Imports ModELRELIO_WIM_Axle_Const


Partial Public Class FrmELRELIO_WIM_AXLES
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ' aqui esta definido el nuevo startup timeout 12-09-08
#End Region


    ''' <summary>
    ''' Collects serial input chunk by chunk until the text holds a carriage return past its first
    ''' character, or until the board reports "Too fast". The form title gains an "R" on each pass
    ''' with no line ending yet. A read timeout returns "". A "ReadFile error 0" runs
    ''' CommunicationTest3 and leaves without assigning a result, so the function returns Nothing.
    ''' Any other exception returns "".
    ''' </summary>
    Private Function Get_Axle_String_old() As String 'odl ver works from 03-22-2005
        Dim ibytes As Integer
        Dim sAxleDataInput As String = ""
        Dim iPos As Integer

        Dim ExMsg As String
        Dim sChunk As String
        While (True)
            Try
                ' ReadCOM gives the byte count of this read, and InputStreamString holds the text.
                ' Only the first ibytes characters of that text are taken as new data.
                ibytes = m_CommPort.ReadCOM(MAX_LOCAL_MAX)
                Threading.Thread.Sleep(10)
                sChunk = m_CommPort.InputStreamString
                iPos = sChunk.IndexOf("Too fast")

                ' On "Too fast", the accumulated text plus this chunk, starting one character
                ' after the match, is returned at once with no line-ending check.
                If iPos >= 0 Then
                    AppendLogFile("Get_Axle_String()", sChunk, " --- ")
                    sAxleDataInput += sChunk.Substring(iPos + 1)
                    Get_Axle_String_old = sAxleDataInput
                    Exit Function
                End If
                Try
                    ' If ibytes is larger than the text's length, Substring throws. The error is
                    ' logged and this chunk is dropped, but the loop goes on reading.
                    sChunk = sChunk.Substring(0, ibytes)
                    sAxleDataInput += sChunk
                Catch ex As Exception
                    ExMsg = ex.Message
                    AppendLogFile("Get_Axle_String()", "exMsg", ExMsg)
                End Try

                ' The test is > 0, so a carriage return at index 0 does not end the read. For
                ' example, "12 3.4" followed by a CR has its CR at index 6 and is returned.
                iPos = sAxleDataInput.IndexOf(vbCr)
                If iPos > 0 Then
                    Get_Axle_String_old = sAxleDataInput
                    Exit Function
                End If
                Me.Text = Me.Text + "R"
                ' DoEvents keeps the form repainting and answering input while this loop waits on
                ' the port.
                System.Windows.Forms.Application.DoEvents()

            Catch ex As Exception

                ExMsg = ex.Message
                Select Case ExMsg
                    Case "Read Error: Timeout error"
                        Get_Axle_String_old = ""
                        Exit Function
                    Case "Read Error: ReadFile error 0"
                        CommunicationTest3("")
                    Case Else
                        Get_Axle_String_old = ""
                        Exit Function
                End Select
                Exit Function
            End Try
        End While
    End Function

    ''' <summary>
    ''' Positions and fills the train-parameter controls. The combo boxes are loaded from their text
    ''' files before InitBasicData runs, because it reads its axle counts from those combo boxes.
    ''' </summary>
    Private Sub InitTrainParam()
        txt_LTR_CorrectionFactor.Top = RB_LeftToRight.Top
        txt_RTL_CorrectionFactor.Top = txt_LTR_CorrectionFactor.Top

        ' Each correction-factor box sits beside the opposite direction button, 15 pixels off its
        ' outer edge: the left-to-right box right of the right-to-left button, and the
        ' right-to-left box left of the left-to-right button.
        txt_LTR_CorrectionFactor.Left = RB_RightToLeft.Left + RB_RightToLeft.Width + 15
        txt_RTL_CorrectionFactor.Left = RB_LeftToRight.Left - txt_RTL_CorrectionFactor.Width - 15


        ' The zero button starts with the "on" caption while the group says zero is off.
        ' DoStartTrain tests this caption against csZeroPC_Off to decide whether zeroing must run
        ' first.
        btnZeroPC.Text = csZeroPC_On
        GrZero.Text = "Zero is Off"

        LbLWeight.Top = LbLA2DPoints.Top
        LbLWeight.Height = LbLA2DPoints.Height
        LbLWeight.BackColor = LbLA2DPoints.BackColor
        Show_DirectionFactor()
        toolTip1.SetToolTip(txt_RTL_CorrectionFactor, "Right to Left Correction Factor")
        toolTip1.SetToolTip(txt_LTR_CorrectionFactor, "Left to Right Correction Factor")

        DLED_TRAIN_Wgt.Visible = False


        TrainName = New Left_RightControls(csTrainID, LbLTrainID, "Train ID", txtTrainID, 280)
        OperatorName = New Left_RightControls("OperatorName", LbLOperatorName, "OperatorName", cbxOperatorName, 280)

        ' The current-weight timer runs while no train is being weighed. DoStartTrain turns it off
        ' and DoStopTrain turns it back on.
        TimerCurWgt.Enabled = True

        ReadDataFromFileToComboBox("cbxOperatorName.txt", cbxOperatorName)
        ReadDataFromFileToComboBox("cbxNumberOfAxlesPerWagon.txt", cbxNumberOfAxlesPerWagon)
        ReadDataFromFileToComboBox("cbxLocomotiveNumberOfAxles.txt", cbxLocomotiveNumberOfAxles)
        ReadDataFromFileToComboBox("cbxLastWagonNumberOfAxles.txt", cbxLastWagonNumberOfAxles)
        ProgressBar1.Visible = False

        InitBasicData()
        Dim iDeltaPix As Integer = 50
        ' These values replace the Top and Height that InitBasicData just set on mtrxWagonNumber.
        ' It is placed at GrParameters' top and made 50 pixels shorter than GrCurWeight.
        mtrxWagonNumber.Top = GrParameters.Top
        mtrxWagonNumber.Left = GrParameters.Left
        mtrxWagonNumber.Height = GrCurWeight.Height() - iDeltaPix


        ' mtrxWagonWgt starts just below mtrxWagonNumber and reaches 2 pixels past the bottom edge
        ' of GrAutoZero.
        mtrxWagonWgt.Top = GrParameters.Top + mtrxWagonNumber.Height
        mtrxWagonWgt.Left = GrParameters.Left
        mtrxWagonWgt.Height = GrAutoZero.Top() + GrAutoZero.Height - mtrxWagonWgt.Top + 2
        mtrxWagonNumber.Visible = False
        mtrxWagonWgt.Visible = False
        GrParameters.Visible = True

        toolTip1.SetToolTip(cbxLocomotiveNumberOfAxles, "TOTAL no. of axles BEFORE the first wagon (loco, etc.)")
        toolTip1.SetToolTip(LbLLocomotiveNumberOfAxles, "TOTAL no. of axles BEFORE the first wagon (loco, etc.)")
        toolTip1.SetToolTip(cbxNumberOfAxlesPerWagon, "No. of axles in each wagon")
        toolTip1.SetToolTip(LbLNumberOfAxlesPerWagon, "No. of axles in each wagon")
        toolTip1.SetToolTip(cbxLastWagonNumberOfAxles, "TOTAL no. of axles AFTER the last wagon (bogie, brake-van, etc.)")
        toolTip1.SetToolTip(LbLLastWagonNumberOfAxles, "TOTAL no. of axles AFTER the last wagon (bogie, brake-van, etc.)")
        Load_LastTrainParametersFromFile()
        ' GrParameters moves to GrCurWeight's top only after the two matrices took their positions
        ' from its earlier top. The communication group then aligns with its bottom edge, and the
        ' auto-zero and filtering groups share that top.
        GrParameters.Top = GrCurWeight.Top
        GrCommunication.Top = GrParameters.Top + GrParameters.Height - GrCommunication.Height
        GrAutoZero.Top = GrCommunication.Top
        GrFiltering.Top = GrAutoZero.Top

        ' The running-train banner covers the weight area from the top and is brought to the
        ' front. DoStartTrain and DoStopTrain show and hide it through Start_Train_Flag.
        mtrxTrainIsRunnig.Top = 0
        mtrxTrainIsRunnig.Height = GrCurWeight.Height
        mtrxTrainIsRunnig.BringToFront()

        InitZeroButton()
        toolTip1.SetToolTip(GrAutoZero, sToChangeParameters)
        ' These board parameters are shown read-only, and the group tooltip tells how to change
        ' them.
        Do_Disabled(txtAutoZeroMax)
        Do_Disabled(txtAutoZeroMin)
        Do_Disabled(txtAutoZero_TimeLimit)
        Do_Disabled(txtFilter1)
        Do_Disabled(txtFilter2)
        Do_Disabled(txtDecimator)

        toolTip1.SetToolTip(GrFiltering, sToChangeParameters)

        GrNewWimParam.Visible = False
        GrWim_Parameters.Visible = False
        GrNewWimParam.Top = GrParameters.Top
        GrNewWimParam.Left = GrParameters.Left
        GrWim_Parameters.Top = GrAutoZero.Top
        GrWim_Parameters.Left = GrParameters.Left

        GrCurWeight.Height = GrNewWimParam.Height
        Do_Disabled(txtStartUpTimeout_ms)
        Do_Disabled(txtStartNoise)
        Do_Disabled(txtMainReadings)
        Do_Disabled(TxtIntegration)
        Do_Disabled(txtExpectedSpeed)
        Do_Disabled(txtThreshold)
        Do_Disabled(txtScaleWidth)
        Do_Disabled(txtMaxSpeed)

    End Sub

    ''' <summary>
    ''' Reads the per-run settings from the form. The three combo boxes give the axles before the
    ''' first wagon, the axles per wagon and the axles after the last wagon.
    ''' </summary>
    Private Sub InitBasicData()
        iHeadLastIndex = Get_CoboBoxParam(cbxLocomotiveNumberOfAxles)
        iWagonType = Get_CoboBoxParam(cbxNumberOfAxlesPerWagon)
        iLastWagonType = Get_CoboBoxParam(cbxLastWagonNumberOfAxles)

        TruckFile_Flag = False
        ' The auto-stop box is in seconds and is kept in milliseconds, so "2.5" gives 2500. A
        ' non-numeric entry makes CDbl throw.
        iAutoStopTimeOut = 1000 * CDbl(txtAutoStop.Text)
        btnSaveAs.Enabled = False ' InitBasicData does not relate to save as button.
        btnReport.Enabled = True ' for the 1st time allow saving file from button
        mtrxWagonNumber.Top() = GrCurWeight.Top
        btnCancelReport.Left = btnReport.Left
        GetReportCaption()
        mtrxWagonNumber.Height() = GrCurWeight.Height
        ' Configure Axle Matrix & trailer Matrices
        sAxlesCaption = "No.*Weight(" + LbLUnit.Text + ")*Speed(km/h)*Distance(mm):"
    End Sub

    Private Sub TimerCurWgt_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerCurWgt.Tick

    End Sub

    Private Sub btnStartEnd_Train_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartEnd_Train.Click
        ' The button caption is the only run-state test here: the start caption begins a run, and
        ' any other caption stops one.
        If btnStartEnd_Train.Text = cStart_Train Then
            DoStartTrain()
        Else
            DoStopTrain()
        End If
    End Sub
    ''' <summary>
    ''' Stops a running train after iAutoStopTimeOut milliseconds have passed since iAutoStopStart,
    ''' counted with GetTickCount. Nothing happens before the first axle is counted, when Stop is
    ''' disabled, or when the timeout is zero or negative. For example, a start of 10000, a timeout
    ''' of 2500 and a current tick of 12600 give a gap of 2600, which stops the run.
    ''' </summary>
    Private Sub AutoStopTimeOutTest()
        Dim iCurTime As Integer
        If miAxle = 0 Then Exit Sub
        If btnStop.Enabled = False Then Exit Sub
        iCurTime = GetTickCount()
        If iAutoStopTimeOut > 0 Then
            If iCurTime - iAutoStopStart > iAutoStopTimeOut Then
                DoStopTrain()
                If ChkGetReportImmediately.CheckState = CheckState.Checked Then
                    ' When a report form already exists, the one-second delay gives it time before
                    ' anything else runs.
                    If FrmPrint_Report IsNot Nothing Then Delay(1000)
                End If
            End If
        End If

    End Sub
    Private Sub DoStartTrain()

        ' With zero off, this call only runs the zero button's handler and sets Zero_On_Flag. No
        ' run starts here.
        If btnZeroPC.Text = csZeroPC_Off Then
            btnZeroPC__Click()
            Zero_On_Flag = True
            Exit Sub
        End If

        ' The axle count and collected text are cleared before any check. AutoStopTimeOutTest
        ' therefore stays idle until new axles arrive.
        miAxle = 0
        TxtGetText.Text = ""
        TotalString = ""
        Dim sStartTrain As String = ""
        Dim iK As Integer ' int32
        Dim iWimModePos As Integer
        Dim sSavedTitle As String
        Dim sTimeoutMsg As String
        Dim iRetryCnt As Integer
        Dim questionString As String
        Dim result1 As System.Windows.Forms.DialogResult

        ' Before a run, pending correction-factor edits must be saved or undone, and the table is
        ' locked until DoStopTrain (or until the threshold check below refuses the start). No is
        ' the default button, so pressing Enter discards the edits.
        If CmnuShowCorrFactorTable.Enabled = False Then
            If frm_CorrFactorTable.btnSave.Enabled = True Then
                'If File has changed
                questionString = "Parameters were changed but not saved." + vbCrLf
                questionString = questionString + "Do you want to save them?" + vbCrLf
                questionString = questionString + "Click 'Yes’ to save the changes or ‘No’ to ignore them." + vbCrLf
                result1 = MessageBox.Show(questionString, "Attention!!!", MessageBoxButtons.YesNo, _
                                          MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)

                If result1 = DialogResult.Yes Then
                    frm_CorrFactorTable.Do_CorrFactorTable_File()
                Else
                    frm_CorrFactorTable.UnDo_CorrFactorTable_File()
                End If
            Else
                'There is no changes
            End If
            frm_CorrFactorTable.ChkActivate.Enabled = False
            frm_CorrFactorTable.Do_Table_Enabled(False)
            frm_CorrFactorTable.BringToFront()
        End If

        ' A run is refused while the scale already reads more than the start threshold. CSng
        ' throws if either box is not numeric.
        If CSng(DLED_CurWGT.Text) > CSng(txtThreshold.Text) Then
            lblErrMessage.Text = "Current weight: " + DLED_CurWGT.Text + " " + LbLUnit.Text + "  > Threshold " + txtThreshold.Text + " " + LbLUnit.Text
            lblErrMessage.Visible = True
            Timer_counter = 0
            ' No run starts, so the correction-factor table locked above is unlocked again, its
            ' fields as its Activate box sets them.
            If CmnuShowCorrFactorTable.Enabled = False Then
                frm_CorrFactorTable.ChkActivate.Enabled = True
                frm_CorrFactorTable.Do_Table_Enabled(frm_CorrFactorTable.ChkActivate.Checked)
            End If
            Exit Sub
        Else
            ' The board-parameter panel is closed and the train parameters are locked for the run.
            ' They are unlocked only in DoStopTrain.
            If GrFiltering.Visible Then
                ShowHideBoardParameters() ' Close BoardParameters in case it is open
            End If
            GrParameters.Enabled = False
            Start_Train_Flag = True
            iK = -1
            sStartTrain = ""
            sTimeoutMsg = "Read Error: Timeout error"
            sSavedTitle = Me.Text
            Me.Text = ""
            ' iRetryCnt counts only read timeouts. A wrong or short reply resends the commands
            ' without counting.
            iRetryCnt = 0
' Handshake into WIM mode: send "w", wait 150 ms, then send "V". The board's reply must contain
' "Wim-mode"; any other reply, also one shorter than 8 characters, resends both commands.
loop_get_WimSignature:
            m_CommPort.Write("w")
            Delay(150)
            m_CommPort.Write("V")

loop_get_WimSignature_1:
            Try
                Delay(500)
                ' iCurrentAxle is reset on each attempt, before the reply is read.
                iCurrentAxle = 0
                iK = m_CommPort.Read(20)
                ' Read(20) returns the byte count. Eight is the length of "Wim-mode", so fewer
                ' bytes cannot hold the signature.
                If iK >= 8 Then
                    Delay(100)
                    sStartTrain = m_CommPort.InputStreamString
                    iWimModePos = sStartTrain.IndexOf("Wim-mode")
                    If iWimModePos >= 0 Then
                        mtrxTrainIsRunnig.ScrollText = False
                        mtrxTrainIsRunnig.Visible = Start_Train_Flag
                        mtrxTrainIsRunnig.Text = cWIM_waiting
                        mtrxTrainIsRunnig.Refresh()

                        Real_Time_Flag = True
                        ' This message is only shown; the run still goes on in WIM mode.
                        If Is_GetResultsImmediately_on() = False Then
                            MessageBox.Show(" Parameter 'Get results immediately is off'." + ControlChars.CrLf + _
                                            "Please, close this application, " + ControlChars.CrLf + _
                                            "run Settings utility and redefine this parameter.", _
                                            "Attention!!!", MessageBoxButtons.OK)
                        End If
                        ' The form title marks each attempt: "W" for a wrong reply, "E" for a
                        ' timeout, "R" for success. The saved title is put back once the handshake
                        ' ends.
                        Me.Text = Me.Text + "R"
                        Exit Try
                    End If
                End If
                Me.Text = Me.Text + "W"
                System.Windows.Forms.Application.DoEvents()
                GoTo loop_get_WimSignature
            Catch exc As Exception
                If exc.Message = sTimeoutMsg Then
                    Me.Text = Me.Text + "E"
                    ' Every timeout counts toward the limit, whichever way the handshake is retried.
                    System.Windows.Forms.Application.DoEvents()
                    iRetryCnt = iRetryCnt + 1
                    ' After the eleventh timeout, the application ends with End.
                    If iRetryCnt > 10 Then
                        MessageBox.Show("Board does not respond to Wim-mode." + vbCrLf + "Application will terminate.", _
                                        "Attention", _
                                        MessageBoxButtons.OK, _
                                        MessageBoxIcon.Error)
                        End
                    End If
                    If Is_GetResultsImmediately_on() = False Then
                        MessageBox.Show(" Parameter 'Get results immediately is off'." + ControlChars.CrLf + _
                                        "Please, close this application, " + ControlChars.CrLf + _
                                        "run Settings utility and redefine this parameter.", _
                                        "Attention!!!", MessageBoxButtons.OK)
                    Else
                        ' Board versions above 3.07 are asked again with "V" alone and a fresh
                        ' wait. Older boards get the full "w" then "V" sequence again.
                        If fCard_version > 3.07 Then
                            m_CommPort.Write("V")
                            GoTo loop_get_WimSignature_1
                        Else
                            GoTo loop_get_WimSignature
                        End If
                    End If
                    GoTo loop_get_WimSignature
                Else
                    ' Any read error other than a timeout ends the application after its message.
                    MessageBox.Show(exc.Message, "Attention", _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Error)
                    End
                End If
            End Try

            Me.Text = sSavedTitle
            TxtGetText.Text = ""
            lblErrMessage.Text = ""
            btnStartEnd_Train.Text = cEnd_Train
            ' Start_Train_Flag is True here, so the current-weight timer is disabled for the whole
            ' run.
            TimerCurWgt.Enabled = Not Start_Train_Flag

            Delay(500)
            ' The auto-stop clock starts 500 ms after the handshake. AutoStopTimeOutTest measures
            ' from this tick.
            iAutoStopStart = GetTickCount()

            DLED_CurWGT.Visible = False
            DLED_TRAIN_Wgt.Visible = False
            mtrxAxle.Visible = False
            mtrxUnit.Visible = False
            btnStop.Enabled = True
            Show_Button_EnDisablbed(btnStop)


            ' Re-reads the axle counts and auto-stop time, so edits made since the form loaded
            ' apply to this run.
            InitBasicData()

            ' Report is disabled until DoStopTrain re-enables it. DT_TrainStart records when this
            ' run began.
            btnReport.Enabled = False
            DT_TrainStart = Date.Now
        End If

    End Sub

    ''' <summary>
    ''' Sends "x" and polls the port until the board reports "Exit from WIM-mode", then restores the
    ''' idle form. The weights are saved and reported only if axle weights were shown.
    ''' </summary>
    Private Sub DoStopTrain()
        Dim iK As Integer
        Dim iTotalSumIndex As Integer
        Dim sTotalSum As String
        Dim sInputString As String
        Dim iExitFromWim As Integer
        Dim iErrCounter As Integer
        Dim sStepTrace As String

        sTotalSum = ""
        sInputString = ""
        iTotalSumIndex = -1
        iExitFromWim = -1
        iErrCounter = 0
        ' sStepTrace records the path taken: 1 for the command sent, 2 for data read, 3 for the
        ' read after "Total sum", 4 for a chunk without it, 5 for an empty read, 6 for an
        ' exception, and 7 for leaving the loop.
        m_CommPort.Write("x")
        sStepTrace = sStepTrace + "1"
        ProgressBar1.Visible = True
        ProgressBar1.Value = 1
        While (True)
            Threading.Thread.Sleep(100)
            Try
                iK = m_CommPort.ReadCOM(130)
                Threading.Thread.Sleep(100)
                If iK > 0 Then
                    sTotalSum = m_CommPort.InputStreamString
                    sTotalSum = sTotalSum.Substring(0, iK)
                    ' When a chunk holds "Total sum", the exit notice is looked for in the next
                    ' chunk. Otherwise it is looked for in this same chunk.
                    iTotalSumIndex = sTotalSum.IndexOf("Total sum")
                    sStepTrace = sStepTrace + "2"
                    If iTotalSumIndex >= 0 Then
                        iK = m_CommPort.ReadCOM(130)
                        Threading.Thread.Sleep(100)
                        If iK > 0 Then
                            sTotalSum = m_CommPort.InputStreamString
                            sTotalSum = sTotalSum.Substring(0, iK)
                            iExitFromWim = sTotalSum.IndexOf("Exit from WIM-mode")
                            sStepTrace = sStepTrace + "3"
                            ' The tests use > 0, so an exit notice at the very start of a chunk
                            ' does not end the loop. The loop then keeps polling.
                            If iExitFromWim > 0 Then
                                AppendErrLogFile(Me.Name, "DoStopTrain", "if iExitFromWim > 0 ", " iK = " + iK.ToString + _
                                                                                                 "  sExitFromWim = " + sTotalSum + _
                                                                                                 "  iExitFromWim = " + iExitFromWim.ToString)
                                Exit While
                            Else
                                AppendErrLogFile(Me.Name, "DoStopTrain", "if iExitFromWim > 0 (else)", " iK = " + iK.ToString + _
                                                                                                 "  sExitFromWim = " + sTotalSum + _
                                                                                                 "  iExitFromWim = " + iExitFromWim.ToString)

                            End If
                        Else
                            AppendErrLogFile(Me.Name, "DoStopTrain", "if iK > 0 (else)", " iK = " + iK.ToString + _
                                                                                                 "  sExitFromWim = " + sTotalSum + _
                                                                                                 "  iExitFromWim = " + iTotalSumIndex.ToString)

                        End If
                    Else
                        iExitFromWim = sTotalSum.IndexOf("Exit from WIM-mode")
                        sStepTrace = sStepTrace + "4"
                        If iExitFromWim > 0 Then
                            Exit While
                        End If
                    End If
                Else
                    sStepTrace = sStepTrace + "5"
                    AppendLogFile("DoStopTrain", "if else {iK<=0}", "iK=" + iK.ToString)
                End If
            Catch exc As Exception
                iErrCounter = iErrCounter + 1
                sStepTrace = sStepTrace + "6"
                ' Empty reads and chunks without the exit notice keep the loop going. Exceptions
                ' are counted, and the eleventh one ends the wait.
                If iErrCounter > 10 Then
                    AppendErrLogFile(Me.Name, "DoStopTrain", "ex", "Ex.msg" + exc.Message)
                    Exit While
                End If
            End Try
            System.Windows.Forms.Application.DoEvents()
        End While
        sStepTrace = sStepTrace + "7"
        btnStartEnd_Train.Text = cStart_Train
        Start_Train_Flag = False
        ' Real_Time_Flag stays True after a run. The current-weight timer and display come back
        ' once Start_Train_Flag is False.
        Real_Time_Flag = True
        System.Threading.Thread.Sleep(10)
        TimerCurWgt.Enabled = (Not Start_Train_Flag)
        mtrxTrainIsRunnig.Visible = Start_Train_Flag
        DLED_CurWGT.Visible = Not Start_Train_Flag


        ' A visible train-weight display is the sign that axles were weighed. DoStartTrain hides
        ' it at the start of each run.
        If DLED_TRAIN_Wgt.Visible Then
            SaveToFileLastWim_mode_string()
        Else
            sTotalSum = sTotalSum
            MessageBox.Show("No Axles detected.", "Attention", _
                           MessageBoxButtons.OK, MessageBoxIcon.Information)
            ProgressBar1.Visible = False
            btnStop.Enabled = False
            btnReport.Enabled = True
            Show_Button_EnDisablbed(btnStop)
            Show_Button_EnDisablbed(btnReport)
            GrParameters.Visible = True
            GrParameters.Enabled = True
            ' The correction-factor table is unlocked with all its fields enabled, whatever its
            ' Activate box is set to. This holds both here and after a normal stop.
            If CmnuShowCorrFactorTable.Enabled = False Then
                frm_CorrFactorTable.ChkActivate.Enabled = True
                frm_CorrFactorTable.Do_Table_Enabled(True)
            End If

            Exit Sub
        End If
        ' Report is enabled after a run. Stop is disabled, which also makes AutoStopTimeOutTest
        ' skip until the next start.
        btnReport.Enabled = True
        btnStop.Enabled = False
        Show_Button_EnDisablbed(btnStop)
        mtrxWagonNumber.Visible = False
        mtrxWagonWgt.Visible = False
        ' The report is built at once only when the parameters are not marked N/A and "Get report
        ' immediately" is checked.
        If Are_Parameter_N_A() = False Then
            If ChkGetReportImmediately.CheckState = CheckState.Checked Then
                Do_Report_String()
            End If
        End If

        GrParameters.Visible = True
        GrParameters.Enabled = True
        If CmnuShowCorrFactorTable.Enabled = False Then
            frm_CorrFactorTable.ChkActivate.Enabled = True
            frm_CorrFactorTable.Do_Table_Enabled(True)
        End If

    End Sub


End Class
