Option Strict Off
Option Explicit On

Imports System.Threading
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.ComponentModel
Imports System.EventArgs



Partial Public Class FrmELRELIO_WIM_AXLES
    Inherits System.Windows.Forms.Form

    Private Function ValidationTest33(ByVal txtHiContr_x_1000 As Control, ByVal txtLoContr As Control, ByVal LbLHiContr As Control, ByVal LblLoContr As Control) As Boolean
        'max Enter should be > than min Enter
        Try
            ' The high field is entered in thousands. For example, high "1.5" and low "1400"
            ' compare as 1500 > 1400 and pass. Equal values fail. Non-numeric text returns False
            ' without a message.
            Dim min_value As Single = Convert.ToSingle(txtLoContr.Text)
            Dim max_value As Single = 1000 * Convert.ToSingle(txtHiContr_x_1000.Text)
            If max_value <= min_value Then
                lblErrMessage.Text = LbLHiContr.Text & " < " & LblLoContr.Text
                lblErrMessage.Visible = True
                ' The failing pair is kept globally. Restore_Forecolor_4_textbox points both
                ' references back at LBLWork.
                GlobalConsts.ErrorHiControl = txtHiContr_x_1000
                GlobalConsts.ErrorLoControl = txtLoContr
                Return False
            End If
            Return True
        Catch ex As Exception
        End Try

    End Function

    Public Sub Do_BackColor4Options(ByVal ft As Boolean)

    End Sub

    Private Sub Do_defaultValue(ByRef txtControl As Control, ByVal defaultValue As String)

        txtControl.Text = defaultValue
        txtControl.ForeColor = Color.Red
        txtControl.BackColor = Color.Yellow
        Is_Default_Value = True
        lblErrMessage.Text = "Red parameters are set by default."
    End Sub

    Private Sub Do_btnSaveToBord_Enabled(ByVal FT As Boolean)
        If FT Then
            btnSaveToBord.Enabled = True
            btnSaveToBord.ForeColor = Color.Black
            btnSaveToBord.FaceColor = Color.LightSteelBlue
        Else
            btnSaveToBord.Enabled = False
            btnSaveToBord.ForeColor = Color.LightGray
            btnSaveToBord.FaceColor = Color.White
        End If
    End Sub

    Private Function Get_WeightInReosolutionFormat(ByVal Strain As Single, ByVal ResolutionIndex As Byte) As String
        ' here we have ResolutionIndex in the Internal View mode (from 0.002..."to "0.5)

        Dim strResolution, strFinalResolution As String
        Dim bytDecimal As Byte

        Dim strLastDigits, strNewFormat, strIndexDecimal As String 'for display

        '***** 1. Get the Default Resolution from the Index and the number of Decimals
        GetFinalResolution(ResolutionIndex, strResolution)
        strIndexDecimal = GetDecimals(ResolutionIndex)
        '***** 2. Get the new Resolution and the new Format for the displaying 
        GetNewFormat(strIndexDecimal, strResolution, bytDecimal, strFinalResolution, strNewFormat, strLastDigits)

        '***** 3. Get the int Final Strain with the new strResolution to send to the board
        GetFinalStrain(Strain, strIndexDecimal, bytDecimal, strFinalResolution, strLastDigits, strNewFormat, Get_WeightInReosolutionFormat)
    End Function

    ' internal format in 0.001 always 
    Private Sub GetFinalStrain(ByVal sngStrain As Single, ByVal StartDecimal As Byte, ByVal FinalDecimal As Byte, ByVal strFinalResolution As String, ByVal lastDigits As String, ByVal NewFormat As String, ByRef strFinalStrain As String)

        Dim bytLastDigit As Byte
        Dim strLastDigit, strHalfResolution As String 'String
        Dim Extra_digit As Single
        Dim NewValue As Single
        Dim Result1, dTmp, Value0, ValueP1, ValueP2, LeftDiff1, LeftDiff2 As Single

        Dim Extra_digit_as_STR As String
        Dim StartDecimal_Normalized As Byte

        '1.Check if  StartDecimal <=4 or > 4
        '    Do Simple Check.
        '2.Get from the Format or Resolution and Decimal  LastDigit as Lng Val, and as text
        '3.Check if the  Resolution(LastDigit) is one of the 1;0.1;0.01;0.001;0.0001;0.0002;0.002;
        '4.Strain to send should be with 4 decimals and Like this:
        '
        '  If (strain >= P_strain) and (Strain < P_strain + 1 digit of LastDigit) then 
        '        digit of In2Send = digit of (P_strain) 
        '  If Strain > P_strain + 1 digit of LastDigit  and Strain< P_strain+2 digit of LastDigit then 
        '        digit of In2Send = digit of (P_strain +1 digit of LastDigit)
        '  etc digit of In2Send = digit of (P_strain +2...LastDigit)
        '



        If (StartDecimal <= 4) Then ' NewFormat,  

        Else 'Format Like 1, *10,*100 onward
            ' Codes 11 to 15 from GetDecimals mean "divide by 10^(code-10)". For example, code 12
            ' (resolution 500) turns 1234 into 12.34 before snapping. The removed zeros come back
            ' through lastDigits.
            StartDecimal_Normalized = CByte(StartDecimal - 10)
            FinalDecimal = 0
            sngStrain = sngStrain / 10 ^ (StartDecimal_Normalized)
        End If

        Select Case strFinalResolution
            Case "1", "0.1", "0.01", "0.001", "0.0001"
                ' ignore the last digits
                strFinalStrain = Format(sngStrain, NewFormat) & lastDigits
            ' Even-step resolutions. The value is rounded to the resolution's decimals, and an odd
            ' last digit is moved one digit toward the raw value. For example, at 0.02, 1.234
            ' formats to 1.23; 3 is odd and 1.23 < 1.234, so the result becomes 1.24.
            Case "0.0002", "0.002", "0.02", "0.2", "2"
                ' make them like balls and bins
                Extra_digit_as_STR = Format(sngStrain, NewFormat)
                Result1 = CSng(Extra_digit_as_STR)
                Extra_digit_as_STR = Right_VB7(Extra_digit_as_STR, 1)
                bytLastDigit = (Asc(Extra_digit_as_STR) - 48) 'Get the last digit -Mod GUI
                ' check if odd or even
                If (bytLastDigit Mod 2) <> 0 Then 'set to the medium value
                    'Odd
                    strHalfResolution = CStr(Val(strFinalResolution) / 2)
                    'check if it is :
                    '        --------*----|-------...    ...----------|--------*--...    ...
                    '      Pavg              Pv   StrainPV                                PV-1
                    If Result1 < sngStrain Then
                        Result1 = Result1 + CDbl(strHalfResolution)
                    Else
                        Result1 = Result1 - CDbl(strHalfResolution)
                    End If
                End If

                strFinalStrain = Format(Result1, NewFormat) & lastDigits

            Case "0.0005", "0.005", "0.05", "0.5", "5", "0.050", "0.500"
                NewValue = sngStrain

                If FinalDecimal <> 0 Then
                    ' Half-step resolutions. CInt rounds half to even, so "0.05" gives 105/10=10.5
                    ' → 10 (floor to 0.1), and "0.5" gives 15/10=1.5 → 2 (floor to 0.5).
                    Dim iMultipl As Integer = CInt(CDbl("1" & Right_VB7(strFinalResolution, FinalDecimal)) / 10)
                    Value0 = (Int(NewValue * iMultipl) / iMultipl) '11.42
                Else
                    ' Whole-number half steps floor to tens. For example, at "5", 23 gives
                    ' 20/25/30 and picks 25. For resolution 500, 1234 → 12.34 → 10, and appending
                    ' "00" gives "1000".
                    Dim iMultipl As Integer = CInt(10 ^ (FinalDecimal + 1))
                    Value0 = (Int(NewValue / iMultipl) * iMultipl)
                End If

                ' Value0, ValueP1 and ValueP2 are the grid points at or below, and above, the
                ' value. The nearest one wins, and a tie goes to the higher point. For example, at
                ' 0.05, 11.437 gives 11.4/11.45/11.5 and picks 11.45; 11.42 picks 11.4.
                ValueP1 = Value0 + Val(strFinalResolution)
                ValueP2 = Value0 + 2 * Val(strFinalResolution)
                LeftDiff1 = (ValueP1 - NewValue)

                If LeftDiff1 = 0 Then
                    NewValue = ValueP1
                ElseIf LeftDiff1 > 0 Then
                    If LeftDiff1 > NewValue - Value0 Then
                        NewValue = Value0
                    Else
                        NewValue = ValueP1
                    End If


                Else
                    If Math.Abs(LeftDiff1) > (ValueP2 - NewValue) Then
                        NewValue = ValueP2
                    Else
                        NewValue = ValueP1
                    End If
                End If

                strFinalStrain = Format(NewValue, NewFormat) & lastDigits

            Case Else
        End Select
        ' bytLastDigit=0  => 10 Raund to tens
        ' bytLastDigit=1  => 11 Raund to hundreds, decimal is not necessary (.00)
        ' bytLastDigit=2  => 12 Raund to thousands, .000 is not necessary

        If FinalDecimal = 0 Then
            ' A zero result with appended last digits, like "000", collapses to a single "0". A
            ' negative value starts with "-" and is left as it is.
            If Left_VB7(strFinalStrain, 1) = "0" Then strFinalStrain = "0" 'zero value
        End If

    End Sub
    Private Function Left_VB7(ByVal s As String, ByVal i As Integer) As String

        ' Substring throws if i exceeds the string length. Right_VB7 returns "" in that case
        ' instead.
        Return s.Substring(0, i)

    End Function
    Private Function GetDecimals(ByVal indexResol As Byte) As Byte
        Select Case indexResol
            Case 0, 1, 2 '"0.0005", "0.001", "0.002", 
                Return 4
            Case 3 To 5, 134 To 139 '"0.005", "0.01", "0.02"
                Return 3
            Case 6 To 8 '"0.05", "0.1", "0.2"
                Return 2
            Case 9 To 11 '"0.5", "1", "2"
                Return 1
            Case 12 '"5"
                Return 0
            Case 13 To 17 '"10", "20", "50", "100", "200"
                ' Codes 11 and up are not decimal counts: code-10 is the power of ten the value is
                ' divided by.
                Return 11 ' means -10+1= divide on 10
            Case 18 To 20 '500,1000,2000
                Return 12
            Case 21 To 23 '5000,10000,20000
                Return 13
            Case 24 To 26 '50000, 100000,200000
                Return 14
            Case 27 '500000
                Return 15
            ' An unknown index falls back to 4 decimals after the message.
            Case Else
                MsgBox("Bad decimal Resolution Index" & CStr(indexResol))
                GetDecimals = 4
                indexResol = 0

        End Select
    End Function

    ' Current_Resolution --to --- default_Resol
    ' Input is always the internal representation of  view resolutions
    Private Sub GetFinalResolution(ByVal bytResolutionIndex As Byte, ByRef strFinalResolution As String)
        ' bytCurrentResolutionInt is internal represintation (0 to 25)
        'When communicating with the board, you can use Views as before 504, 1005...
        ' But the Bord adjust to the internal representation
        ' internal representation CurrentResolutionInt either byte or Integer variable Like decimals for Format
        'Format Int to the internal Resolution...
        ' The Calc go thru this bytResolutionIndex
        Dim TmpstrFinalResolution As String

        If bytResolutionIndex < 0 Then
            MsgBox("Index of Array <0")
            Exit Sub
        End If

        If bytResolutionIndex <= GlobalConsts.LastResolutionIndex Then
            TmpstrFinalResolution = GlobalConsts.ResolutionCalib(bytResolutionIndex)
        Else
            ' Indexes 134-139 reuse ResolutionCalib entries 6-11, with one trailing zero (134-136)
            ' or two (137-139).
            If bytResolutionIndex >= 134 And bytResolutionIndex <= 139 Then
                If bytResolutionIndex <= 136 Then
                    TmpstrFinalResolution = GlobalConsts.ResolutionCalib(bytResolutionIndex - 128) & "0"
                Else
                    TmpstrFinalResolution = GlobalConsts.ResolutionCalib(bytResolutionIndex - 128) & "00"
                End If
            Else
                ' Any other index falls back to resolution "1".
                MsgBox("Index of Array out of limits")
                TmpstrFinalResolution = "1"
                strFinalResolution = TmpstrFinalResolution
                Exit Sub
            End If
        End If

        strFinalResolution = TmpstrFinalResolution
    End Sub

    ' prepare format for sending string and working with last/first 2 digits
    ' prepare final resolution(can be "0.00000" format) for sending to board
    Private Sub GetNewFormat(ByVal StartDecimal As Byte, ByVal StartResolution As String, ByRef FinalDecimal As Byte, ByRef FinalResolution As String, ByRef FinalFormat As String, ByRef lastDigits As String)
        'Start and default resolutions are the same
        'Check the default resolutions for values like :500, 1000
        ' since the board suport only decimal number calculation, Format with non decimal calc like 2^8 doesn't work 
        ' If Resolution Like 100 then last 2 digits can be always zero , Like 10..00
        ' If Resolution Like 10 then last 1 digit can be always zero ,.... 
        FinalDecimal = StartDecimal
        FinalResolution = StartResolution
        If StartDecimal <= 4 Then 'Format, Like 1,0.xxx onward
            ' Find the lastDigits for communicating with the board
            lastDigits = Right_VB7(StartResolution, 2)
            ' A resolution ending in "00" or "0" (codes 134-139 append them) is shortened, and its
            ' decimals are reduced to match. For example, "0.500" becomes "0.5" with one decimal
            ' fewer and lastDigits "00"; "0.050" becomes "0.05" with lastDigits "0".
            If lastDigits = "00" Then
                FinalResolution = Left_VB7(StartResolution, 3)
                FinalDecimal = CByte(StartDecimal - 2)
            Else
                lastDigits = Right_VB7(StartResolution, 1)
                If lastDigits = "0" Then
                    FinalResolution = Left_VB7(StartResolution, 4)
                    FinalDecimal = CByte(StartDecimal - 1)
                Else
                    lastDigits = ""
                End If
            End If

        Else 'Format Like 1, *10,*100 onward
            ' For codes 11-15 only the first digit is kept as the step. For example, "500" with
            ' code 12 gives step "5", lastDigits "00" and no decimals.
            lastDigits = Right_VB7(StartResolution, (StartDecimal - 10))
            FinalResolution = Left_VB7(StartResolution, 1)
            FinalDecimal = 0
        End If

        ' prepare final resolution(can be "0.00000" format)  for sending to board
        If Len(FinalResolution) > 1 Then
            If Mid(FinalResolution, 2, 1) = "." Then
                ' The pattern has one zero per remaining decimal. For example, FinalDecimal 2
                ' gives "0.00"; a one-character resolution gives "0".
                FinalFormat = "0." & New String("0"c, FinalDecimal)
            End If
        Else
            FinalFormat = "0"
        End If

    End Sub
    Private Function Right_VB7(ByVal s As String, ByVal i As Integer) As String
        Dim L As Integer
        L = s.Length
        If L >= i Then
            Return s.Substring(L - i)
        Else
            Return ""
        End If
    End Function

    Private Sub btnAnalogOutput_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
    Private Sub FrmELRELIO_Closing(ByVal e As CancelEventArgs)
        Dim i As Integer
        If Not gWarningBeforeExit(Me, "?") Then
            e.Cancel = True
        Else
            End
        End If
    End Sub

    Private Sub Do_Board_Reset(ByVal NewBaudRate As Integer)
        Dim iStep As Integer

        System.Threading.Thread.Sleep(200)
        ProgressBar1.Value = 5
        ProgressBar1.Visible = True
        ProgressBar1.Maximum = 100 '200
        Application.DoEvents()
        '7. Send reset
        Dim RESET_result As String
        ' The card must receive the reset while the port is still at the old baud rate.
        Do_High_Speed_ELRELIO_WIM_Command("S", RESET_result)
        Application.DoEvents()
        lblErrMessage.Visible = True
        lblErrMessage.Text = "Please wait..."
        ' About 9 seconds in 100 ms steps. At step 40, after the card has had about 4 seconds to
        ' restart, the port is reopened at the new baud rate. An exception in any step is ignored,
        ' so the loop always runs to the end.
        For iStep = 1 To 90
            Try
                System.Threading.Thread.Sleep(100)
                Application.DoEvents()
                ProgressBar1.Value = iStep
                If iStep = 40 Then

                    '1 Close com port
                    m_CommPort.Close()

                    '2 Reopen com port with the new baud rate
                    GlobalConsts.iBaudRateCur = NewBaudRate
                    m_CommPort.Open(m_ELRELIOPort, GlobalConsts.iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)

                    Do_High_Speed_ELRELIO_WIM_Command("x", RESET_result)

                End If
            Catch ex As Exception

            End Try
        Next iStep

        ProgressBar1.Value = ProgressBar1.Maximum

        ' A further 500 ms pause before the screen is released and A2D_WGT_Flag is set.
        System.Threading.Thread.Sleep(MAX_LOCAL_MAX)
        ProgressBar1.Visible = False
        lblErrMessage.Text = ""
        lblErrMessage.Visible = False
        A2D_WGT_Flag = True

    End Sub

    ' Or directly write out the 4 Output statuses 11111, 1010,0000
    Private Sub Do_Outputs()
        ' 1. Get the Output status of the all 3+1 Switches
        ' 5V-Drivers out 1 to 3
        Try
            Prev_Output_Status_String = Cur__Output_Status_String

            ' Position i of the string is output i, as '0' or '1'.
            Cur__Output_Status_String = Read_I_O_Status("O")

            'length has to be 4 as we have 4 outputs
            If Cur__Output_Status_String.Length >= 4 Then ' shows as 1111, 11111, 1010,0000
                Show_Outputs_Status()
            End If
        Catch ex As Exception
        End Try


    End Sub

    Private Sub Show_Outputs_Status()
        ' 2. Show to the User the changes and the Turn On-Off LED state:
        '   2a. If in Output_Status_String there are 2 then it is not a Change, because Init were 2
        '   2b. The rest 1 or 1...
        '       else is change and we should find the difference and color it

        Dim x As Char
        Dim i As Integer
        Dim Cur_Prev_Status_Color As Color 'current is red, prev is green 
        ' Read the Old Ones

        Prev_Output_Status_String = Get_ImsSwitch_Status()
        If Cur__Output_Status_String = Prev_Output_Status_String Then Exit Sub


        ' If one of them is 1111 then change to 2222
        If Prev_Output_Status_String = "" Then Prev_Output_Status_String = "2222"

        For i = 1 To 4
            x = CChar(Cur__Output_Status_String.Substring(i - 1, 1)) '0 or 1
            If Prev_Output_Status_String.Substring(i - 1, 1) <> CStr(x) Then
                ' Find which "i" board in Prev_Status_String 
                Dim ColorFor1 As Integer = 5 - i '4 board swiches in Prev_Status_String
                Cur_Prev_Status_Color = Color.Red
                Dim Cur_Prev_Status_Color2 As Color = Color.Green

            End If

        Next i
    End Sub

    Private Function Get_ImsSwitch_Status() As String

        Dim s As String = ""

    End Function

    Public Sub SaveToBoard_Setpoint_parameters()

    End Sub
    Private Sub Restore_Forecolor_4_textbox()
        If Not Visible Then Exit Sub
        Dim Ctrl As Control
        Dim e As Exception

        GlobalConsts.ErrorHiControl = LBLWork
        GlobalConsts.ErrorLoControl = LBLWork

        ' Each control in Coll is reset separately. A control that fails is skipped without
        ' stopping the rest.
        For Each Ctrl In Coll

            Try
                Ctrl.ForeColor = Color.Black
                Ctrl.Font = New System.Drawing.Font("Arial", 8.0!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
                Application.DoEvents()

            Catch e
            End Try

        Next
    End Sub

    ' Init COM parameters come from Board
    Private Sub ChkRS485address__Click()
        ' the textChanged for txtRS485address send the else when is it 2 symbols
        If Not Activated_form_Flag Then Exit Sub
        Dim i_addr As Double

        i_addr = Val(txtRS485address.Text)
        ' refresh the txtRS485address text
        txtRS485address.Text = ""
        txtRS485address.Text = CStr(i_addr)

        If ChkRS485address.CheckState = CheckState.Checked Then
            txtRS485address.Visible = True
            i_RS485_address1 = 1 ' in Board 0
        Else
            txtRS485address.Visible = False
            lblErrMessage.Visible = False
            Do_txt_enabled(True)
            lblErrMessage.Text = ""  'no error
            i_RS485_address1 = 0
        End If
        ' Compares the checkbox with the on/off state read from the card (txt_RS485_address1).
        ' Only a difference marks the data changed.
        If i_RS485_address1 <> txt_RS485_address1 Then
            ChkRS485address.BackColor = Color.LightGray
            Data1_are_changed_Flag = True
        Else
            Data1_are_changed_Flag = False
            ChkRS485address.BackColor = Me.BackColor
        End If
        Are_data_changed()
    End Sub
    Private Sub ChkRS485address_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkRS485address.Click
        ChkRS485address__Click()
    End Sub

    Private Sub Read_RS_485_address()
        Dim sAddressReply As String
        Dim temp_addr As Double
        Dim temp_min, temp_max As Double


        Read_ELRELIO_WIM(cR_RS485_address, txtRS485address, "0", sAddressReply, "0")

        ' An address outside i_RS485_address_Min..Max is replaced by 0 (addressing off). The 0 is
        ' written back to the card, followed by a 200 ms pause.
        If (IsNumeric2(sAddressReply)) Then 'there is range "5-48"
            temp_addr = CDbl(sAddressReply)
            temp_min = CDbl(i_RS485_address_Min)
            temp_max = CDbl(i_RS485_address_Max)

            If temp_addr < temp_min Or temp_addr > temp_max Then
                i_RS485_address = 0
                ChkRS485address.CheckState = CheckState.Unchecked
                txtRS485address.Visible = False
                Write_ELRELIO_WIM("W301" & vbCr & "0" & vbCr, LBLWork, "0", sAddressReply)
                System.Threading.Thread.Sleep(200)
            Else
                ChkRS485address.CheckState = CheckState.Checked
                txtRS485address.Visible = True
                i_RS485_address = CInt(temp_addr)
            End If
        Else

        End If

        txtRS485address.Text = CStr(i_RS485_address)
        LBLWork.Text = txtRS485address.Text

        ' LBLWork holds the address text here. "0" means addressing off and unchecks the box.
        i_RS485_address = CInt(LBLWork.Text)
        If LBLWork.Text <> "0" Then
            ChkRS485address.CheckState = CheckState.Checked
            txt_RS485_address1 = 1
            txt_RS485_address = CInt(txtRS485address.Text)
        Else
            ChkRS485address.CheckState = CheckState.Unchecked
            txt_RS485_address = 0
            txt_RS485_address1 = 0
        End If

        i_RS485_address = txt_RS485_address

        ' Yellow, the default-value colour used by Do_defaultValue, is copied onto the checkbox.
        If LBLWork.BackColor.Equals(Color.Yellow) Then
            ChkRS485address.BackColor = LBLWork.BackColor
            ChkRS485address.ForeColor = LBLWork.ForeColor
        Else
            ChkRS485address.BackColor = GrCommunication.BackColor
            ChkRS485address.ForeColor = GrCommunication.ForeColor
            txtRS485address.BackColor = Color.White
            txtRS485address.ForeColor = GrCommunication.ForeColor
        End If

    End Sub

    Private Sub SaveNew_RS_485_address()

        Dim sReply As String
        Write_ELRELIO_WIM(cW_RS485_address, txtRS485address, "0", sReply)


    End Sub
    Private Sub txtRS485address_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRS485address.TextChanged

        Txt_box_Changed(sender, i_RS485_address_Min, i_RS485_address_Max, i_RS485_address)
    End Sub

    ' that is the case then we find what is this type of device: common com port to RS464, RS422 or SciPlane software
    Private Function Activate485_adress() As Boolean
        Dim dReply As Double, i_Baud As Integer

        Dim iCnt As Integer = 0
        GlobalConsts.sShortPortName = GlobalConsts.sShortPortName

        ' Only ports whose short name starts with "SCI" are probed. A name shorter than three
        ' characters throws here.
        If GlobalConsts.sShortPortName.Substring(0, 3) = "SCI" Then ' the goal to distinct RS422
            Do

                m_CommPort.WriteCOM(":999" & vbCr)

                System.Threading.Thread.Sleep(10)
                Application.DoEvents()
                ' iCnt is raised here and again when no "OK" arrives, so at most three probes are
                ' sent before False.
                iCnt += 1
                Dim iBytesRead As Integer
                Dim s As String
                Try
                    iBytesRead = m_CommPort.ReadCOM(220)
                    s = m_CommPort.InputStreamString
                    ' "-mode" anywhere after the first character means success. Any read failure
                    ' is also treated as success.
                    If s.IndexOf("-mode") > 0 Then
                        Return True
                    End If
                Catch ex As Exception
                    Return True
                End Try

                ' "OK" must appear after the first character to count.
                If s.IndexOf("OK") < 1 Then
                    iCnt += 1
                    If iCnt < 5 Then
                        Continue Do
                    Else
                        Return False
                    End If
                Else
                    Exit Do
                End If

            Loop

            Return True
        End If
        Return True

    End Function

    ' not in use
    Private Function Do_D__1_Setpoint_toolTip(ByVal txtProcent As System.Windows.Forms.TextBox, ByVal txtSP_text As Single) As Boolean
    End Function

    Private Sub Do_BackColor_ToolTip(ByRef txtchk_box As Control)
        If DefaultParamFlag Then
            txtchk_box.ForeColor = Color.Red
            txtchk_box.BackColor = Color.Yellow
            toolTip1.SetToolTip(txtchk_box, "Value changed to default as it was illegal")
        Else
            txtchk_box.ForeColor = LBLWork.ForeColor
            txtchk_box.BackColor = Me.BackColor
            toolTip1.SetToolTip(txtchk_box, "")
        End If
        ' The flag covers one control only, so each call after the first shows normal colours
        ' unless it is set again.
        DefaultParamFlag = False
    End Sub

    Private Function ExtracyWgt(ByVal CW_result As String) As Single

        'from commPortData Or register into the board
        ' Input like:  wt5  hu: 01 00002     "[ms]:005 00056 00097 

        Dim fWGT As Single, iStrNumberPosiInReply, i_CW_result_length As Short

        Dim sts As String
        Dim sWGT As String, temp_WGT_Y_string As String, temp_WGT_STATE As String, temp_WGT_Y As String
        Dim i_CW_result_length_32 As Integer, iIndexOf_ms As Short

        Try

            ' Extract WGT Y(out of text_COM)
            i_CW_result_length = CW_result.Length

            ' The fields are cut at fixed offsets: 2-7, 7-20 for the weight, and 22-26 for the
            ' state. A reply shorter than 21 characters throws before the weight is parsed; the
            ' error is logged and 0 returned. A reply without the time marker is logged.
            temp_WGT_Y_string = CW_result.Substring(2, 6) '2,3,4,5,6,7
            sWGT = CW_result.Substring(7, 14) '8 9..11..14
            ' get the time counter? Like [mS]:9 00056
            iIndexOf_ms = CW_result.IndexOf("ms")
            If iIndexOf_ms > 0 Then
                temp_WGT_STATE = CW_result.Substring(22, 5) '23 24 25 26 27
            Else
                AppendLogFile("ExtracyWgt()", CW_result, " --- ")
            End If

            fWGT = CSng(sWGT)
        Catch ex As Exception
            AppendLogFile("ExtracyWgt()", "exMsg", ex.Message)
        End Try
        Return fWGT

    End Function

    '2009Sep
    Private Sub Read_Param40()
        iStartByInp1on_EndByInp2onCard = 0
        iStartByInp1on_EndByInp2on_PC = 0

        iStartEnd_by_Input1_on_off_Card = 0
        iStartEnd_by_Input1_on_off_PC = 0

        iStart_by_PC_only_Card = 0
        iStart_by_PC_only_PC = 0

        ' Bits 0 and 1 choose exactly one start mode. For example, 3 gives Input1 on/Input2 on; 1
        ' or 5 gives Input1 on/off; 0, 2 or 4 gives PC only.
        If (i_WIM_PARAM40_D And 3) = 3 Then
            iStartByInp1on_EndByInp2onCard = 1
            iStartByInp1on_EndByInp2on_PC = 1
        ElseIf (i_WIM_PARAM40_D And 1) = 1 Then
            iStartEnd_by_Input1_on_off_Card = 1
            iStartEnd_by_Input1_on_off_PC = 1

        Else
            iStart_by_PC_only_Card = 1
            iStart_by_PC_only_PC = 1
        End If
    End Sub

    '2009Sep
    Private Function Get_Param40() As Integer
        Dim temp_result As Integer = 0

        If ChkGetResultsimmediately.CheckState = CheckState.Checked Then
            ' Only bit 2 is set from this screen; bits 0 and 1 stay 0.
            temp_result += 4   '0000 0100

        End If

        Return temp_result
    End Function

    ' read to the text box the Axle String and if the last axle exist log the axleRT to the table
    Private Function Get_Axle_String() As String
        Dim i As Integer

        Const c_Str As String = ""
        Dim In_ByteCount As Integer
        Dim s As String
        Dim sAxles As String = ""
        Dim sAxleLine As String
        Dim sAxel As String
        Dim Axle_Index, ECRflagPos, FoundPos, ua As Integer

        ' The loop ends only on a complete "#" record, a "Too fast" reply or a read exception. A
        ' read timeout therefore returns "".
        Do
            Try
                In_ByteCount = m_CommPort.ReadCOM(500)
                System.Threading.Thread.Sleep(10)

                s = m_CommPort.InputStreamString
                Try

                    'Analyze the InpuT srting to check #ECR, get and analyze  -> #62 180806 064422	Empty	?			3	1	1	?	7	?	?	?	6		1	?	?	?	7	6		222
                    s = s.Substring(0, In_ByteCount)

                    GlobalAxleString += s
                    mGlobalAxleString += s '2010

                    While True
                        Axle_Index = mGlobalAxleString.IndexOf("#") '2010
                        If Axle_Index < 0 Then
                            sAxles += s
                            Exit Try
                        End If
                        ECRflagPos = mGlobalAxleString.IndexOf(ControlChars.Lf, Axle_Index)
                        ' the axle line is not complete yet: read more
                        If ECRflagPos < Axle_Index Then Continue Do
                        sAxel = mGlobalAxleString.Substring(Axle_Index + 1).Trim(" "c) 'remove first > to avoid the second > detection 

                        ' For hi-speed version check
                        FoundPos = sAxel.IndexOf(" ")
                        If FoundPos > 0 Then
                            sAxel = sAxel.Substring(0, FoundPos)
                            ' Do not check the increase format
                            If IsNumeric2(sAxel) Then
                                ' Axle numbers must run 1, 2, 3… from the last iCurrentAxle. A
                                ' non-numeric number, a missing space or a gap calls DoStop. The
                                ' counter advances only for numeric numbers.
                                iCurrentAxle += 1
                                If sAxel = iCurrentAxle.ToString Then
                                Else
                                    DoStop()

                                End If
                            Else
                                DoStop()
                            End If
                        Else
                            DoStop()
                        End If

                        ' The length excludes the character before the line feed (the CR), so sAxleLine
                        ' is "#…" without its line ending.
                        sAxleLine = mGlobalAxleString.Substring(Axle_Index, ECRflagPos - Axle_Index - 1)
                        mGlobalAxleString = mGlobalAxleString.Substring(ECRflagPos + 1)

                        ' When the record just cut was the last buffered text, the loop ends
                        ' before it is added to mmGlobalAxleString or passed on. It is still
                        ' returned below through sAxles.
                        If mGlobalAxleString = "" Then
                            Exit While
                        Else
                            ' always add Cr Lf at the end of Axle_String
                            mmGlobalAxleString += "#" & sAxleLine.Substring(1).Trim(" "c) & vbCrLf
                        End If

                        ' Check some error with reply
                        Do_STRU_axleRT_from_AxleString(sAxleLine, iCurrentAxle + 1)

                    End While 'for many #

                    sAxles = sAxleLine

                Catch ex As Exception
                    AppendLogFile("Get_Axle_String()", "exMsg", ex.Message)
                End Try


                ' this is not complete axle
                Axle_Index = sAxles.IndexOf("#")
                If Axle_Index >= 0 Then
                    sAxleLine = "#" & sAxles.Substring(Axle_Index + 1).Trim
                    Get_Axle_String = sAxleLine & vbCr & vbLf
                    Exit Do

                End If
                Application.DoEvents()

                ' A "Too fast" reply is logged and returned with the text gathered so far, without
                ' waiting for a record.
                FoundPos = s.IndexOf("Too fast")
                If FoundPos >= 0 Then
                    AppendLogFile("Get_Axle_String()", s, " --- ")
                    sAxles += s.Substring(FoundPos + 1)
                    Get_Axle_String = sAxles
                    Exit Do
                End If

            Catch ex As Exception
                Dim exMsg As String = ex.Message
                Select Case exMsg
                    Case "Read Error: Timeout error"

                    ' After this read error the communication test is run. Every exception path
                    ' returns "".
                    Case "Read Error: ReadFile error 0"

                        CommunicationTest3("") ' - to Exam

                        Get_Axle_String = "" ' 2 jun
                        Exit Do

                    Case Else
                        Get_Axle_String = "" ' 2 jun
                        Exit Do


                End Select

                Get_Axle_String = "" ' 2 jun
                Exit Do


            End Try

        Loop ' do events until to get the space after # 

    End Function
End Class
