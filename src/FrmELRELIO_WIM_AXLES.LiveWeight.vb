' Runs the form's serial loop with the weighing card and reads the card's weigh-in-motion settings
' into the form. do_A2D_WGT opens the port and loops while A2D_WGT_Flag is set. When
' Start_Train_Flag is up, it collects axle lines, rescales each weight and builds the axle list in
' TotalString. Otherwise it polls one raw reading with "<", tracks stability and overflow and
' drives the set-point outputs. Communication errors go through the CommunicationTest helpers,
' which may reopen the port or end the process, and the gsCurResolutionFormat set by
' Read_Wim_Parameters prints each axle weight.
Imports System.Threading
Imports System.Security.Principal
Imports SDMan.SpeedoMeter

Partial Public Class FrmELRELIO_WIM_AXLES
    Inherits System.Windows.Forms.Form

    '----COM----Axles----Communication------

    '--------------------Axle string parcing----------------







    Private Sub do_A2D_WGT()
        ' Holds the tick stamp of the latest idle pass; iTicks receives the previous one, so the
        ' two bracket one pass.
        Dim iTicksImAlive As Integer = 0
        Dim A2D_WGT_Error As Integer
        Dim iBytesRead As Integer
        Dim dStability As Double
        Dim iTicks As Integer
        Dim iCounter As Int64
        Dim iComRv As Integer
        Dim szA2DWgt As String
        Dim szTemp As String
        Dim iAxleDivider, iAxleNdx As Integer
        Dim iFirstSpaceIdx As Integer, sAxleNum, sCorrectedAxleString As String
        Dim iSpace, iPos As Integer
        Dim sAxleString As String
        Dim sNewAxleString As String
        Dim sNewAxleValue As String
        Dim iSpacePos As Integer
        Dim sAxleStringnew As String

        Dim sWgtSpeedDistance As String
        Dim iAxlesRead As Integer = 0
        Dim sAxleValueRead As String
        Dim iCounterWriteCOMouts As Integer
        Dim sLastA2DWgt As String


        ' Failures while opening the port are reported here as error 4; failures inside the loop
        ' are caught by the inner handler as error 3.
        Try
            iCounter = 0
            ' In virtual mode the port is never opened and every card read below is skipped, so
            ' the loop runs on the flags alone.
            If Virtual_ELRELIO_Flag Then
                'Test mode
            Else
                ' The port is reopened with the current baud rate, 8 data bits, no parity, one
                ' stop bit and a 4096 buffer, and A2D_WGT_Flag is raised so the loop below runs.
                m_CommPort.Close()
                A2D_WGT_Flag = True
                m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            End If
            Try
                TotalString = ""
                ' Each pass either runs one whole train in the axle loop or does one poll of the
                ' raw reading, as Start_Train_Flag decides; clearing A2D_WGT_Flag ends the loop.
                While A2D_WGT_Flag
                    Start_by_Input()

                    ' TotalString and iAxlePointer restart on every pass, so each train builds its
                    ' axle list from empty.
                    TotalString = ""
                    iAxlePointer = 0

                    If Start_Train_Flag Then

                        sAxleStringnew = ""
                        sNewAxleString = Nothing

                        iAxleDivider = 0
                        iAxleNdx = 0
                        iAxlesRead = 0

                        ' iAxleDivider is not changed inside this loop, so it ends only by Exit
                        ' While when Start_Train_Flag drops, or by the jump taken on a non-numeric
                        ' weight.
                        While iAxleDivider = 0
                            ' The auto-stop timeout is not checked before an axle number has been
                            ' parsed.
                            If iAxleNdx > 0 Then AutoStopTimeOutTest()
                            If Start_Train_Flag = False Then Exit While
                            'READ AXLES
                            sNewAxleString = ""
                            Try
                                sAxleStringnew = Get_Axle_String()
                                iAxlesRead = iAxlesRead + 1
                                ' The ready text is shown once per train, after its first read.
                                If iAxlesRead = 1 Then
                                    'Show ready text
                                    mtrxTrainIsRunnig.Text = cWIM_READY
                                    mtrxTrainIsRunnig.Refresh()
                                End If
                                ' An empty read means no new axle: the form is serviced,
                                ' Do_STRU_axleRT_from_AxleStringNew is called and the loop goes
                                ' round again without touching the list.
                                If sAxleStringnew = "" Then
                                    Application.DoEvents()
                                    Do_STRU_axleRT_from_AxleStringNew()
                                    GoTo dont_Read_new_Axle
                                End If


                                'FORMAT AXLE STRINGS
                                sNewAxleString = sAxleStringnew
                                ' The text before the first space is the axle number; the rest
                                ' holds weight, then speed and distance, which together are passed
                                ' on to the speed correction.
                                iFirstSpaceIdx = sAxleStringnew.IndexOf(" ")
                                If iFirstSpaceIdx >= 0 Then
                                    '#5 60 000000

                                    sNewAxleValue = sAxleStringnew.Substring(iFirstSpaceIdx).Trim
                                    sAxleNum = sAxleStringnew.Substring(0, iFirstSpaceIdx)
                                    sWgtSpeedDistance = sNewAxleValue

                                    ' The number after "#" is converted implicitly, so "#5" gives
                                    ' 5; a number that cannot convert throws and the line is
                                    ' dropped by the silent Catch below.
                                    iAxleNdx = sAxleNum.Substring(1)
                                    miAxle = iAxleNdx
                                    ' The latest axle number stands as the train's axle count.
                                    TotalNumberOfAxles = iAxleNdx

                                    ' Only exactly "#1" marks the train start; "#12" contains "#1"
                                    ' but fails the inner test.
                                    If sAxleNum.IndexOf("#1") >= 0 Then
                                        If sAxleNum = "#1" Then
                                            DT_TrainStart = Date.Now
                                            mtrxTrainIsRunnig.Text = sTrXXXIsRunning
                                            mtrxTrainIsRunnig.ScrollText = True
                                        End If
                                        'SHOW RED "TRAIN XXX IS RUNNING"
                                    Else
                                        'Nothing to do!!!

                                    End If
                                    mtrxAxle.Text = sAxleNum


                                    ' The weight is the first token of the remainder: "60 000000"
                                    ' gives "60". A remainder with no space adds nothing to the
                                    ' list.
                                    iPos = sNewAxleValue.IndexOf(" ")
                                    If iPos >= 0 Then
                                        sNewAxleValue = sNewAxleValue.Substring(0, iPos)
                                        If (IsNumeric2(sNewAxleValue)) Then
                                            'GET CURRENT WEIGHT
                                            If DLED_TRAIN_Wgt.Visible = False Then
                                                DLED_TRAIN_Wgt.Visible = True
                                                mtrxAxle.Visible = True
                                                mtrxUnit.Visible = True
                                            End If


                                            Dim sfAxleWGT As Single
                                            ' The raw value is multiplied by the direction factor
                                            ' and by the speed correction, then passed through
                                            ' Get_DirectionWeight_with_Resolution. Example: raw 60
                                            ' with factors 1 and 1.02 gives 61.2 before
                                            ' resolution.
                                            sfAxleWGT = fCurrDirectionFactor * CDbl(sNewAxleValue)

                                            fSpeed2WgtCorectionFactor = GetfSpeed2WgtCorectionFactor(sWgtSpeedDistance)    ' and get actual unit id sWgtSpeedDistance

                                            sfAxleWGT = fSpeed2WgtCorectionFactor * sfAxleWGT

                                            sfAxleWGT = Get_DirectionWeight_with_Resolution(sfAxleWGT)


                                            Dim sWeigth As String

                                            sWeigth = sfAxleWGT.ToString(gsCurResolutionFormat)

                                            DLED_TRAIN_Wgt.Text = sWeigth

                                            Dim iLen_AxleValue As Integer = Len(sNewAxleValue)
                                            Dim iLen_CurrentWeight As Integer = Len(sWeigth)
                                            Dim iDelta As Integer
                                            Dim sSpaces As String

                                            ' The shorter of the raw value and the formatted
                                            ' weight is left-padded to the other's length.
                                            ' Example: raw "000060" (6 chars) and weight "60.0" (4
                                            ' chars) give "  60.0", so the line keeps its width
                                            ' after the replacement. A raw value is padded only
                                            ' where the line has those spaces (and its separator)
                                            ' before it; otherwise the line grows by the difference.
                                            If iLen_AxleValue > iLen_CurrentWeight Then
                                                iDelta = iLen_AxleValue - iLen_CurrentWeight
                                                sSpaces = New String(" ", iDelta)
                                                sWeigth = (sSpaces & sWeigth)
                                            ElseIf iLen_AxleValue < iLen_CurrentWeight Then
                                                iDelta = iLen_CurrentWeight - iLen_AxleValue
                                                sSpaces = New String(" ", iDelta)
                                                If sNewAxleString.IndexOf(" " & sSpaces & sNewAxleValue) >= 0 Then sNewAxleValue = (sSpaces & sNewAxleValue)
                                            Else

                                            End If
                                            ' Only the weight field, the first match after the axle
                                            ' number, is replaced; the same digits in the speed or
                                            ' distance stay.
                                            Dim iValuePos As Integer = sNewAxleString.IndexOf(sNewAxleValue, iFirstSpaceIdx)
                                            ' Example: in "#5 60 000000" the weight "61.2" is
                                            ' longer than "60", but the line lacks "   60", so
                                            ' "60" is not padded. It is found at index 3, and the
                                            ' line becomes "#5 61.2 000000".
                                            sCorrectedAxleString = sNewAxleString.Remove(iValuePos, sNewAxleValue.Length).Insert(iValuePos, sWeigth)
                                            ' A pending mmGlobalAxleString is placed before this
                                            ' axle's line once and then cleared, so it is not
                                            ' repeated for later axles.
                                            If (mmGlobalAxleString <> "") Then
                                                TotalString = TotalString & mmGlobalAxleString
                                                mmGlobalAxleString = ""
                                            Else
                                                'Nothing to do!!!
                                            End If
                                            ' TotalString grows by one corrected line per weighed
                                            ' axle; no separator is added here.
                                            TotalString = TotalString & sCorrectedAxleString

                                            ' DT_TrainEnd and iAutoStopStart are refreshed on
                                            ' every weighed axle, so they hold the time of the
                                            ' last one.
                                            DT_TrainEnd = Date.Now

                                            iAutoStopStart = GlobalConsts.GetTickCount()
                                        Else
                                            ' A non-numeric weight ends the train. Its text is
                                            ' shown, Start_Train_Flag is cleared, the thread
                                            ' sleeps ciDecimatorMax milliseconds, and control
                                            ' leaves the axle loop for the next outer pass.
                                            iPos = sNewAxleValue.IndexOf("StartTimeCounterUp")
                                            mtrxTrainIsRunnig.Text = sNewAxleValue
                                            Start_Train_Flag = False
                                            Thread.Sleep(ciDecimatorMax)
                                            GoTo dont_Read_new_Axle_First
                                        End If

                                    Else
                                        'Nothing to do!!!
                                    End If
                                Else
                                    'nothing todo
                                End If

                                ' The axle list text is refreshed after every parsed line, even
                                ' when the line added nothing.
                                TxtGetText.Text = TotalString

                            Catch exError As Exception
                                'COM.TIMEOUT
                            End Try
                            'decode

                            'Display axle list
                            Application.DoEvents()
dont_Read_new_Axle:
                        End While
dont_Read_new_Axle_First:
                    Else
                        'Normal weight display in PC and LEDs.bor displays
                        If Save_Board_Flag Then
                            ' A pending save is sent to the card between polls on this loop, then
                            ' cleared so it runs once.
                            SaveToBord_Filters()
                            Save_Board_Flag = False
                        End If
                        ' A set-point click switches output SPCurrIndex on or off once, according
                        ' to SPchecked, and the request is then cleared.
                        If UserClickedSetPoint_Flag Then
                            SPCurrIndex = SPCurrIndex
                            If SPchecked Then
                                'Set output ON if SP bit is set to 1
                                Do_Output_On(SPCurrIndex)
                            Else
                                Do_Output_Off(SPCurrIndex)
                            End If

                            UserClickedSetPoint_Flag = False
                        End If


                        ' iCounter counts idle passes and wraps to 0 after passing 100000. It
                        ' paces the stability update below, which runs when it is a multiple of 5.
                        iCounter = iCounter + 1

                        StartButtonActivate(CInt((iCounter)))
                        If iCounter > 100000 Then
                            iCounter = 0
                        End If

                        iTicks = iTicksImAlive
                        iTicksImAlive = GetTickCount()


                        iBytesRead = 0

                        Try
                            If Virtual_ELRELIO_Flag Then
                                'TEST MODE
                            Else
                                ' "<" requests one reading, and up to 8 characters are read back.
                                ' szA2DWgt is cleared first, so a pass where nothing arrives counts
                                ' as a non-numeric reply below.
                                szA2DWgt = ""
                                m_CommPort.WriteCOM("<")
                                iBytesRead = m_CommPort.ReadCOM(8)
                                If (iBytesRead > 0) Then
                                    szA2DWgt = m_CommPort.InputStreamString
                                End If
                            End If
                        Catch ex As Exception
                            ' A port-not-open error is met by reopening the port; any other error
                            ' goes to CommunicationTest, which may end the process. The error code
                            ' becomes 2, and the pass continues with whatever szA2DWgt holds.
                            If ex.Message = "Please initialize and open port before using this method" Then

                                m_CommPort.Close()
                                A2D_WGT_Flag = True
                                m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)

                            Else
                                CommunicationTest(ex)
                                'COM.ERROR 1
                            End If
                            A2D_WGT_Error = 2
                        End Try
                        '------------------------------------------------------------------
                        Try
                            If Virtual_ELRELIO_Flag Then

                            Else
                                ' Get_Current_Weight runs after the raw poll on every non-virtual
                                ' pass, with the same recovery as above.
                                Call Get_Current_Weight()
                            End If
                        Catch ex As Exception
                            If ex.Message = "Please initialize and open port before using this method" Then
                                m_CommPort.Close()
                                A2D_WGT_Flag = True
                                m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)

                            Else
                                CommunicationTest(ex)
                                'COM.ERROR 2
                            End If
                            A2D_WGT_Error = 2
                        End Try
                        sLastA2DWgt = szA2DWgt
                        ' A numeric reply resets the non-numeric count. Only when iCounter is a
                        ' multiple of 5 does the pass update the stability label, store Cur_A2D
                        ' and reach the set-point outputs. The other passes run Get_StAbility and
                        ' Overflow_test and jump straight to dont_Do_Outputs.
                        If IsNumeric2(szA2DWgt) = True Then
                            NotNumberCounter = 0
                            If iCounter Mod 5 = 0 Then

                                ' Stability is 100 × (1 − (Max_A2D − Min_A2D)/2^24)^30. Example: a
                                ' spread of 1678 gives 0.9999, and 0.9999^30 ≈ 0.997, shown as
                                ' about 99.7%. A zero spread gives exactly 100, which the strict
                                ' test keeps off the label.
                                dStability = 1 - (CDbl((Max_A2D - Min_A2D)) / 2 ^ 24)
                                dStability = 100 * dStability ^ 30
                                If 0 < dStability And dStability < 100 Then LbLStability.Text = "Stability " & dStability.ToString("0.000000") & "%"

                                Stability_Flag = False
                            Else
                                Get_StAbility(szA2DWgt)
                                ' szA2DWgt is converted to Integer implicitly for the overflow
                                ' check.
                                Overflow_test(szA2DWgt)
                                GoTo dont_Do_Outputs
                            End If

                            Cur_A2D = CLng(szA2DWgt)
                        Else
                            ' A "Fill-mode" reply is neither counted nor reported.
                            If szA2DWgt = "Fill-mode" Then
                            Else
                                ' More than 10 non-numeric replies in a row prompt the user. Only
                                ' a numeric reply resets the count, so each further failure
                                ' prompts again.
                                NotNumberCounter = NotNumberCounter + 1
                                If NotNumberCounter > 10 Then
                                    'GLOBALCONST.MESSAGE
                                    CommunicationTest2("====>>>>")
                                End If
                            End If

                        End If

                        ' Set-point outputs run only while SetPointForm_Flag is set, and only on
                        ' the passes that get this far.
                        If SetPointForm_Flag Then Do_Outputs()

                    End If
dont_Do_Outputs:
                    ' The form processes pending messages once per pass, on both the train path
                    ' and the poll path.
                    Application.DoEvents()
                End While

                ' Reached only after A2D_WGT_Flag is cleared. The port is then closed; an error
                ' in the loop closes it too and is shown to the user.
                m_CommPort.Close()
            Catch ex As Exception
                'COM.ERROR 3
                A2D_WGT_Error = 3
                m_CommPort.Close()
                MessageBox.Show("Card communication error " & A2D_WGT_Error & ": " & ex.Message, "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try
        Catch ex As Exception
            'COM.ERROR 4
            A2D_WGT_Error = 4
            MessageBox.Show("Card communication error " & A2D_WGT_Error & ": " & ex.Message, "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' A message containing "rite Error - Bytes Written " after its first character is taken as a
    ''' missing card: it is reported and End stops the whole process. Any other message calls
    ''' Activate485_adress, whose result is not used. "Write Error - Bytes Written ..." matches at
    ''' index 1.
    ''' </summary>
    Private Sub CommunicationTest(ByVal exp As Exception)
        Dim iPos As Integer

        iPos = exp.Message.IndexOf("rite Error - Bytes Written ")
        If iPos > 0 Then
            MessageBox.Show("Card not connected", "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End
        Else
            If (Activate485_adress()) Then
            End If

        End If
    End Sub
    ''' <summary>
    ''' Asks whether to quit, with No as the default button. Yes ends the process; No reopens the
    ''' port with the usual settings and keeps A2D_WGT_Flag raised so polling carries on.
    ''' </summary>
    Private Sub CommunicationTest2(ByVal s As String)
        Dim iAns As DialogResult
        iAns = MessageBox.Show("Card not connected. Do you wish terminate application? " & s, "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
        If iAns = DialogResult.Yes Then
            End
        Else
            m_CommPort.Close()
            A2D_WGT_Flag = True
            m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
        End If

    End Sub
    ''' <summary>
    ''' Shows the missing-card message with s appended and always ends the process after OK.
    ''' </summary>
    Private Sub CommunicationTest3(ByVal s As String)
        Dim iAns As DialogResult

        iAns = MessageBox.Show("Card not connected. Application will terminate." & s, "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End

    End Sub

    ''' <summary>
    ''' Checks a raw reading against ±8388408: 8388500 shows csOverflow, −8388500 shows csUnderflow
    ''' and 100 clears the label. The flag is cleared only in range, and exactly one of the label
    ''' and the weight display is then visible.
    ''' </summary>
    Private Sub Overflow_test(ByVal a2d As Integer)

        Overflow_Flag = True

        If a2d >= 8388408 Then
            LbLWeight.Text = csOverflow


        ElseIf a2d <= -8388408 Then
            LbLWeight.Text = csUnderflow

        Else
            LbLWeight.Text = ""
            Overflow_Flag = False
        End If
        If Overflow_Flag Then
        Else
        End If

        LbLWeight.Visible = Overflow_Flag
        DLED_CurWGT.Visible = Not LbLWeight.Visible
        If bo_Analog_Output_Frm_is_Open Then
        End If


    End Sub
    ''' <summary>
    ''' Sets the overflow display directly: True hides the overflow label and shows the weight
    ''' display, False does the reverse.
    ''' </summary>
    Private Sub Do_Overflow_disable(ByVal FT As Boolean)
        Overflow_Flag = Not FT
        LbLWeight.Visible = Overflow_Flag
        DLED_CurWGT.Visible = Not LbLWeight.Visible
    End Sub



    ''' <summary>
    ''' Reads the card's settings one register at a time through Read_ELRELIO_WIM, each with a
    ''' target control, display format, reply and default text, and copies them into the form and
    ''' its globals. In virtual mode no register is read, and the globals come from whatever the
    ''' text boxes hold. The resolution must be read before the auto-zero limits and threshold,
    ''' because its format prints them.
    ''' </summary>
    Private Sub Read_Wim_Parameters()

        Dim sResolutionFormat As String
        Dim Result As String
        Dim Filter1Err As Boolean
        Dim Filter2Err As Boolean
        Dim DecimatorErr As Boolean
        Dim sReply As String
        Dim sResolutionCalib As String
        Dim sResolution As String
        Dim iVar As Integer
        Dim f_AutoZeroAct As Single
        Dim sWriteReply As String
        ' Cleared before any read; at the end the Save to Board button is enabled only if this is
        ' True by then.
        Is_Default_Value = False
        iVar = 10
        If Virtual_ELRELIO_Flag Then
            'Emulator mode
        Else
            System.Threading.Thread.Sleep(100)
            Read_ELRELIO_WIM("R2" & vbCr, LBLWork, "0", sReply, "1")

            If IsNumeric2(sReply) Then
                Try
                    fResponse = Convert.ToSingle(sReply)
                    ' A unit index from 0 up to the list's count minus one is kept, and anything
                    ' else falls back to 0, the first unit. A conversion error is logged and End
                    ' stops the process.
                    If 0.0 <= fResponse And fResponse < Cbx_Unit.Items.Count Then
                    Else
                        sReply = 0
                    End If
                Catch exp As Exception
                    AppendLogFile("Read_Wim_Parameters", "ex ", exp.Message)
                    sReply = 0
                    End
                End Try
                AppendLogFile("Read_Wim_Parameters", "Unit ", "---" & sReply)
                Cbx_Unit.Text = Cbx_Unit.Items(CInt(sReply))
                Unit_Text = Cbx_Unit.Text

                LbLUnit_AutoZeroMax.Text = Cbx_Unit.Text
                LbLUnit_AutoZeroMin.Text = Cbx_Unit.Text
                LbLUnit.Text = Cbx_Unit.Text
                mtrxUnit.Text = Cbx_Unit.Text

            Else
                ' A non-numeric unit reply stops the process after a message; a reply containing
                ' "Cow" is reported as the card being busy.
                If sReply.IndexOf("Cow") >= 0 Then
                    MessageBox.Show("Card is buzy in Cow-mode", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    MessageBox.Show("Unknown unit :( ", "Error ", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                End
            End If
            Init_Resolution()
            Read_ELRELIO_WIM("R5" & vbCr, LBLWork, "00", sReply, "11") 'Resolution
            If IsNumeric2(sReply) Then
                Try
                    fResponse = Convert.ToSingle(sReply)
                    ' Resolution codes 0 to 17 are kept; out-of-range or unreadable replies fall
                    ' back to code 11.
                    If fResponse >= 0 And fResponse <= 17 Then
                    Else
                        fResponse = CSng("11")
                    End If
                Catch exp As Exception
                    fResponse = CSng("11")
                End Try
            Else
                fResponse = 11
            End If

            sResolutionCalib = ResolutionCalib(fResponse)
            fResolution = CSng(sResolutionCalib)
            If IsNumeric2(sResolutionCalib) Then
                If Convert.ToSingle(sResolutionCalib) < 1 Then
                    ' A step below 1 has its last digit swapped for 0, giving a format with the
                    ' same decimals: "0.05" becomes "0.00" and "0.5" becomes "0.0". Steps of 1 or
                    ' more use "0".
                    sResolutionFormat = sResolutionCalib.Substring(0, sResolutionCalib.Length - 1) & "0"
                Else
                    sResolutionFormat = "0"
                End If
                ' sResolutionFormat is also passed below as the format for the auto-zero limits and
                ' threshold.
                gsCurResolutionFormat = sResolutionFormat
                toolTip1.SetToolTip(DLED_CurWGT, "Weight Resolution = " & sResolutionCalib)
            End If
            AppendLogFile("Read_Wim_Parameters", "Resolution ", "---" & sReply)
            '=============================================Filter1
            Read_ELRELIO_WIM("R23" & vbCr, txtFilter1, "0", sReply, cD_CowSamplingRate)
            AppendLogFile("Read_Wim_Parameters", "Filter1 ", "---" & sReply)
            ' A True result from Read_Filters_Test marks the filter as undefined for the message
            ' and yellow box at the end; the decimator is checked the same way against its own
            ' bounds.
            Filter1Err = Read_Filters_Test(iFilter1, ciFilter_Min, ciFilter_Max, sReply)

            LbLFilter1_Text = "Filter1:"
            LbLFilter1D_Text = iFilter1
            txtFilter1.Text = iFilter1

            '=============================================Filter2
            Read_ELRELIO_WIM("R24" & vbCr, txtFilter2, "0", sReply, cD_CowSamplingRate)
            AppendLogFile("Read_Wim_Parameters", "Filter2 ", "---" & sReply)
            Filter2Err = Read_Filters_Test(iFilter2, ciFilter_Min, ciFilter_Max, sReply)

            LbLFilter2_Text = "Filter2:  "
            LbLFilter2D_Text = iFilter2
            txtFilter2.Text = iFilter2
            '=============================================Decimator
            Read_ELRELIO_WIM("R25" & vbCr, txtDecimator, "0", sReply, cD_CowSamplingRate)
            AppendLogFile("Read_Wim_Parameters", "Decimator ", "---" & sReply)
            DecimatorErr = Read_Filters_Test(iDecimator, ciDecimatorMin, ciDecimatorMax, sReply)

            lblDecimator_Text = "Decimator:"
            lblDecimatorD_Text = iDecimator
            txtDecimator.Text = iDecimator

            '=========================Read DeviceStatusRegister40
            Read_ELRELIO_WIM("R1040" & vbCr, LBLWork, "0", sReply, "5")

            ' The R1040 reply is a status value in which bit 0x4 selects immediate results.
            ' Example: 6 And 4 = 4 checks the box, while 3 And 4 = 0 clears it.
            i_WIM_PARAM40_D = LBLWork.Text
            Read_Param40()

            If (i_WIM_PARAM40_D And &H4) = &H4 Then
                ChkGetResultsimmediately.CheckState = CheckState.Checked
                txt_Resultsimmediatelly = 1
            Else
                ChkGetResultsimmediately.CheckState = CheckState.Unchecked
                txt_Resultsimmediatelly = 0
            End If
            i_Resultsimmediatelly = txt_Resultsimmediatelly

            ' When LBLWork is yellow after the read, its colours are copied to the check box;
            ' otherwise the box takes the form's colours.
            If LBLWork.BackColor.Equals(Color.Yellow) Then
                ChkGetResultsimmediately.BackColor = LBLWork.BackColor
                ChkGetResultsimmediately.ForeColor = LBLWork.ForeColor
            Else
                ChkGetResultsimmediately.BackColor = Me.BackColor
                ChkGetResultsimmediately.ForeColor = Me.ForeColor

            End If


            ' The same R1040 value is compared whole for the with-PC flag, and only exactly 1
            ' checks it. So 5 sets immediate results (5 And 4 = 4) but leaves with-PC off.
            i_WIM_WITH_PC_D = LBLWork.Text
            If i_WIM_WITH_PC_D = 1 Then
                ChkWithPC.CheckState = CheckState.Checked
                txt_With_PC = 1
            Else
                ChkWithPC.CheckState = CheckState.Unchecked
                txt_With_PC = 0
                If LBLWork.Text = "0" Then
                Else
                End If
            End If
            i_With_PC = txt_With_PC
            ChkWithPC.BackColor = Me.BackColor
            If LBLWork.BackColor.Equals(Color.Yellow) Then
                ChkWithPC.BackColor = LBLWork.BackColor
                ChkWithPC.ForeColor = LBLWork.ForeColor
            Else
                ChkWithPC.BackColor = Me.BackColor
                ChkWithPC.ForeColor = Me.ForeColor
            End If


            ' R1047 is the auto-zero switch: "1" checks the box and "0" clears it. Any other value
            ' clears it, writes 0 back to the register and waits 200 ms.
            Read_ELRELIO_WIM("R1047" & vbCr, LBLWork, "0", sReply, "1")
            ' txt_AutoZeroAct keeps the raw reply, while txt_AutoTareAct is reduced to 1 or 0.
            i_AutoZeroAct = LBLWork.Text
            txt_AutoZeroAct = i_AutoZeroAct
            If LBLWork.Text = "1" Then
                chkAutoZeroAct.CheckState = CheckState.Checked
                chkAutoZeroAct.ForeColor = LBLWork.ForeColor

                txt_AutoTareAct = 1
            Else
                chkAutoZeroAct.CheckState = CheckState.Unchecked
                chkAutoZeroAct.ForeColor = LBLWork.ForeColor
                txt_AutoTareAct = 0
                If LBLWork.Text = "0" Then

                Else
                    '-----------

                    Write_ELRELIO_WIM("W1047" & vbCr & "0" & vbCr, LBLWork, "0", sWriteReply)
                    System.Threading.Thread.Sleep(200)
                End If
            End If
            i_AutoTareAct = txt_AutoTareAct
            If LBLWork.BackColor.Equals(Color.Yellow) Then
                chkAutoZeroAct.BackColor = GrAutoZero.BackColor
                chkAutoZeroAct.ForeColor = LBLWork.ForeColor
            Else
                chkAutoZeroAct.BackColor = GrAutoZero.BackColor
                chkAutoZeroAct.ForeColor = Me.ForeColor
            End If



            ' The time limit, auto-zero limits and threshold go straight into their text boxes;
            ' the weight values are printed with the resolution format found above.
            Read_ELRELIO_WIM("R1050" & vbCr, txtAutoZero_TimeLimit, "0", sReply, "4")

            Read_ELRELIO_WIM("R1048" & vbCr, txtAutoZeroMin, sResolutionFormat, sReply, "-10")

            Read_ELRELIO_WIM("R1049" & vbCr, txtAutoZeroMax, sResolutionFormat, sReply, "15")

            '-----------
            Read_ELRELIO_WIM("R1042" & vbCr, txtThreshold, sResolutionFormat, sReply, "105")

            ' A non-zero R1041 reply is reset on the card by writing 0 back.
            Read_ELRELIO_WIM("R1041" & vbCr, LBLWork, "0.0", sReply, "0")


            If IsNumeric2(sReply) Then
                If sReply <> "0" Then
                    Write_ELRELIO_WIM("W1041" & vbCr & "0" & vbCr, LBLWork, "0", sReply)
                    f_AutoZeroAct = 0
                Else
                    f_AutoZeroAct = Convert.ToSingle(sReply)
                End If
            End If
            '-----------

        End If

        ' The text boxes feed these globals in both modes, so each must hold a number or the
        ' conversion throws.
        f_AutoZeroMin = CSng(txtAutoZeroMin.Text)
        f_AutoZeroMax = CSng(txtAutoZeroMax.Text)
        i_AutoZero_TimeLimit = CInt(txtAutoZero_TimeLimit.Text)
        i_Resultsimmediatelly = txt_Resultsimmediatelly
        f_Threshold = CSng(txtThreshold.Text)
        i_CowStartByReSet = txt_CowStartByReSet

        Do_mm_button_Enabled(btnSaveToBord, False)
        Do_txt_enabled(True)
        ' Each undefined filter's box turns yellow, and Filter1's text is also emptied.
        If Filter1Err Or Filter2Err Or DecimatorErr Then
            Result = "Filter(s) not defined. Enter desired value(s) and click 'Save to Board'."
            If Filter1Err Then
                txtFilter1.Text = ""
                txtFilter1.BackColor = System.Drawing.Color.Yellow
            End If
            If Filter2Err Then
                txtFilter2.BackColor = System.Drawing.Color.Yellow
            End If
            If DecimatorErr Then
                txtDecimator.BackColor = System.Drawing.Color.Yellow
            End If

            lblErrMessage.Text = "Filter(s) not defined. Enter desired value(s) and click 'Save to Board'."
        Else
            lblErrMessage.Text = ""
        End If
        Do_mm_button_Enabled(btnSaveToBord, False)

        ' A default taken during the reads replaces the filter message with this one and enables
        ' Save to Board; otherwise the button stays disabled.
        If Is_Default_Value Then
            lblErrMessage.Text = "Red parameters are set by default."
            lblErrMessage.Visible = True
        Else
        End If
        Do_mm_button_Enabled(btnSaveToBord, Is_Default_Value)


    End Sub
End Class
