' Talks to an ELRELIO board over m_CommPort from the form. Is_ELRELIO_Port opens the port,
' optionally activates an RS485 address through ActivateNewAddress, then sends "V" and parses the
' reply into fCard_version, which Is_GetResultsImmediately_on later uses to choose its probe
' command. AddressScan finds addresses on the bus, and CreateItemsForConMenu turns the chosen ones
' into context-menu items whose clicks go to SelectRS485address_Click, which switches address and
' reloads the board settings. These routines share the port, the baud rate iBaudRateCur,
' TimeoutCounter, iFirstRS485Address, iPrev_RS485Address and the MenuItem64 array. Start_by_Input
' does nothing until ReadStart_by_InputPARAM_fromFile has set Start_by_Input_Flag.
Option Explicit On 

Imports System.IO
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.Data.OleDb
Imports System.Threading
Imports NineRays.Win.Widgets
Imports FENMETIX.GlobalConsts
Partial Public Class FrmELRELIO_WIM_AXLES
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region
#Region "Direction check box"

    ''' <summary>
    ''' L2R puts the cab button at the left edge with a left arrow; otherwise it goes 20 pixels in
    ''' from the form's right edge with a right arrow. Example: form width 800 and button width 60
    ''' give Left = 720.
    ''' </summary>
    Private Sub Set_Cab(ByVal L2R As Boolean)
        If L2R = True Then
            Me.BtnCabR.Shape = ShapeKinds.LeftArrow
            BtnCabR.Left = 10
        Else ' R2L
            Me.BtnCabR.Shape = ShapeKinds.RightArrow
            BtnCabR.Left = Me.Width - BtnCabR.Width - 20
        End If
    End Sub

#End Region

    Private Function Is_GetResultsImmediately_on() As Boolean
        Dim BytesRead As Integer
        Dim iCounter As Integer
        Dim Ret_Pos As Integer
        Dim ReadOK_Flag As Boolean
        Dim sWrite, sRet As String

        iCounter = 0

        'Wim Paramerters
        sWrite = "(" : sRet = "("
        ' fCard_version picks the probe. For 3.09, 3.1 and 3.101, "(" is sent and "(" is expected.
        ' Below 3.09, "I" is sent and "OK:)" is expected. Any other version at or above 3.09 keeps
        ' the "(" pair set just above.
        Select Case fCard_version
            Case 3.09F, 3.1F, 3.101F ' Card does not generate info autimaticaly
                sWrite = "(" : sRet = "("
            Case Else
                If fCard_version < 3.09 Then
                    sWrite = "I" : sRet = "OK:)"
                Else

                End If
        End Select

        ' Each pass writes the command again and searches only the bytes read in that pass. A
        ' reply without the marker and a thrown read both add to iCounter, so the fifth failure of
        ' either kind ends the loop with False.
        Do While True
            m_CommPort.Write(sWrite)
            Try
                BytesRead = m_CommPort.Read(6)
                Dim InputString As String
                InputString = m_CommPort.InputStreamString
                ' If BytesRead is larger than the received string, Substring throws, and the Catch
                ' counts that pass as a failed try.
                InputString = InputString.Substring(0, BytesRead)
                Ret_Pos = InputString.IndexOf((sRet))
                If Ret_Pos >= 0 Then
                    ReadOK_Flag = True
                    Exit Do
                Else
                    iCounter += 1
                    If iCounter >= 5 Then
                        ReadOK_Flag = False
                        Exit Do
                    End If
                End If

            Catch ex As Exception
                iCounter += 1
                If iCounter < 5 Then
                    ' Jumping to the end of the loop body starts the next pass, which writes the
                    ' command again.
                    GoTo Do_Again
                Else
                    ReadOK_Flag = False
                    Exit Do
                End If
            End Try
Do_Again:
        Loop

        Return ReadOK_Flag
    End Function

    ''' <summary>
    ''' The file is looked up relative to the working directory, and only its first line is used;
    ''' an empty file starts nothing.
    ''' </summary>
    Private Sub ReadStart_by_InputPARAM_fromFile()
        Dim strFileName As String = "Start_by_Input.txt"
        ' The flag is set before reading, so only a failed LineInput clears it again. The file
        ' handle from FreeFile is closed on both paths.
        If File.Exists(strFileName) = True Then
            Start_by_Input_Flag = True
            Dim fn As Integer = FreeFile()
            FileOpen(fn, strFileName, OpenMode.Input, , )
            Try
                StartInputPARAM = LineInput(fn)
            Catch ex As Exception
                Start_by_Input_Flag = False
            End Try
            FileClose(fn)
        Else
            Start_by_Input_Flag = False
        End If
    End Sub

    Private Sub Start_by_Input()
        ' The whole status string returned for command "I" must equal StartInputPARAM exactly for
        ' DoStartTrain to run. A partial match starts nothing.
        If Start_by_Input_Flag = False Then Exit Sub
        Cur__Input_Status_String = Read_I_O_Status("I")
        If Cur__Input_Status_String = StartInputPARAM Then
            DoStartTrain()
        End If
    End Sub

    ''' <summary>
    ''' Sends the command letter and reads up to 6 bytes. When more than one byte arrived, the last
    ''' received character is dropped. Example: 4 bytes give the first 3 characters. With 0 or 1
    ''' bytes, InputStreamString is returned untrimmed. On any exception, CommunicationTest gets the
    ''' exception and "" is returned.
    ''' </summary>
    Private Function Read_I_O_Status(ByVal I_O As String) As String
        Dim BytesRead As Integer
        Try
            'Write Comand Z to ELRELIO
            m_CommPort.WriteCOM(I_O)
            'Read Response from ELRELIO
            BytesRead = m_CommPort.ReadCOM(6)
            Dim InputString As String
            InputString = m_CommPort.InputStreamString
            If BytesRead > 1 Then
                InputString = InputString.Substring(0, BytesRead - 1)
            End If
            Return InputString
        Catch e As Exception
            CommunicationTest(e)
            Return ""
        End Try
    End Function

    Public Function Is_ELRELIO_Port(ByVal port As Integer) As Boolean
        Dim BytesRead As Integer
        Dim Card_version_pos As Short
        Dim sDetected_Tail As String
        Dim sFirstChar As String

Repet:
        ' Every jump back here after a baud-rate change reassigns the port and resets
        ' TimeoutCounter to 0, so each rate gets a fresh set of version reads.
        m_ELRELIOPort = port
        TimeoutCounter = 0
        Try 'Cause we'll affect the value of the open ports
            m_CommPort.Close()
            ' COM ports open by number. Other port types first take a serial number from
            ' Serial_Number(port - 1), so port numbers are 1-based against that array.
            If m_CommPort.sPortType = "COM" Then
                m_CommPort.Open(port, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            Else
                m_CommPort.SerialNumber = Serial_Number(port - 1)
                m_CommPort.Open(port, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            End If
BackAddress0_RS485:
            Try
                ' The condition is always true, so the loop is left only through Exit Do, Continue
                ' Do, GoTo or Return.
                Do While (5 < 7)
                    m_CommPort.ClearInputBuffer()
                    ' USB ports other than USB2SCI force address 0 and skip activation. USB2SCI
                    ' runs an address scan when no address form exists yet. Non-USB ports skip
                    ' activation when SerialPortAddr0_FLag is set.
                    If sShortPortName.IndexOf("USB") >= 0 Then
                        If sShortPortName.IndexOf("USB2SCI") < 0 Then
                            iFirstRS485Address = 0
                            GoTo skip_set_USB2SCI_address
                        Else
                            If F_SEL_RS485Address Is Nothing Then
                                F_SEL_PRT.Scan_RS_485_Address()

                            End If
                        End If

                    Else
                        If SerialPortAddr0_FLag Then
                            GoTo skip_set_USB2SCI_address
                        End If
                    End If

                    ' On failure the user is told, the address form is shown, and False is
                    ' returned while the port stays open.
                    If Not ActivateNewAddress(iFirstRS485Address) Then

                        sFirstRS485Address = iFirstRS485Address
                        MessageBox.Show("No response from address " & sFirstRS485Address & vbNewLine & "Please select another address.", "Attention!!!", MessageBoxButtons.OK)
                        F_SEL_RS485Address.Visible = True
                        iPrev_RS485Address = iPrev_RS485Address
                        Return False
                    Else
                        ' A confirmed address becomes CurrRS485Address before Update_RS485Address
                        ' runs.
                        CurrRS485Address = iFirstRS485Address
                        Update_RS485Address()
                    End If

                    If F_SEL_RS485Address Is Nothing Then
                    Else
                        F_SEL_RS485Address.Hide()
                    End If

skip_set_USB2SCI_address:
                    'Sending the version to the ELRELIO
                    m_CommPort.WriteCOM("V")
                    Thread.Sleep(10)
                    System.Windows.Forms.Application.DoEvents()

                    'Reading from the ELRELIO
                    TimeoutCounter += 1
                    BytesRead = m_CommPort.ReadCOM(20)
                    sCard_version = m_CommPort.InputStreamString

                    ' With position 9, the version is taken from characters 11 to 14 of the reply.
                    ' Example: if those characters are "3.10", fCard_version becomes 3.1.
                    Card_version_pos = 9

                    ' If the reply string is empty, Substring throws. The inner Catch matches none
                    ' of its listed messages, so it closes the port and returns False.
                    sFirstChar = sCard_version.Substring(0, 1)
                    If sFirstChar = "V" Then
                    Else
                        ' Code 0 ends the program. Codes 1 and -10 retry up to five reads and then
                        ' try another baud rate. If no rate is left, the port stays closed and
                        ' False is returned. Code 9 is accepted. Any other code closes the port
                        ' and returns False.
                        Select Case Test_1st_Char(sFirstChar)
                            Case 0
                                End
                            Case 1
                                If TimeoutCounter < 5 Then Continue Do
                                m_CommPort.Close()
                                If Do_New_Baudrate(port) Then GoTo Repet
                                Return False
                            Case -10
                                If TimeoutCounter < 5 Then Continue Do

                                m_CommPort.Close()
                                If Do_New_Baudrate(port) Then GoTo Repet
                                Return False

                            Case 9
                                Card_version_pos = 9
                            Case Else
                                m_CommPort.Close()
                                Return False
                                Exit Function


                        End Select
                    End If

                    Exit Do
                Loop

                ' The caption is rewritten only once per form. Example: "Scale (detected: COM3)"
                ' becomes "Scale " & cAppVersion & sCard_version & " (detected: COM3)". Without
                ' the marker, IndexOf gives -1, and the version is appended after a space.
                If Caption_defined_Flag = False Then
                    Dim sOld_Caption_cur As String
                    Dim Detected_pos As Int16
                    sOld_Caption_cur = Me.Text
                    Detected_pos = sOld_Caption_cur.IndexOf("(detected:")
                    If sOld_Caption_cur.Length > Detected_pos Then
                        If Detected_pos > 0 Then
                            sDetected_Tail = " " & sOld_Caption_cur.Substring(Detected_pos)
                            Me.Text = sOld_Caption_cur.Substring(0, Detected_pos) & cAppVersion & sCard_version
                        Else
                            Me.Text = sOld_Caption_cur & " " & cAppVersion & sCard_version
                        End If
                    Else
                        Me.Text = sOld_Caption_cur & " " & cAppVersion & sCard_version
                    End If
                    Me.Text = Me.Text & sDetected_Tail
                    Caption_defined_Flag = True
                End If

                ' A reply shorter than 14 characters makes Substring throw into the inner Catch.
                ' Four non-numeric characters give the fixed value 0.19.
                If IsNumeric2(sCard_version.Substring(Card_version_pos + 1, 4)) Then
                    fCard_version = CSng(sCard_version.Substring(Card_version_pos + 1, 4))
                Else
                    fCard_version = 0.19
                End If

                'Clear the Input Buffer
                m_CommPort.ClearInputBuffer()
                Return True
            Catch ex As Exception

                ' While fewer than five version reads have been made, a timeout retries the
                ' address and version steps on the same open port. After that, a new baud rate
                ' restarts everything at Repet. Otherwise the user is told to reset the board.
                If ex.Message = "Read Error: Timeout error" Then
                    If TimeoutCounter < 5 Then
                        GoTo BackAddress0_RS485
                    Else

                        If Do_New_Baudrate(port) Then GoTo Repet
                        MsgBox("Could not open " & port & " port. Try to reset the board.", MsgBoxStyle.OkOnly, Me.Text)
                        Return False
                        Exit Function
                    End If
                End If
                ' These two errors also restart at a new baud rate when one is available.
                ' Otherwise they fall through to closing the port and returning False.
                If ex.Message = "Read Error: ReadFile error 0" Then
                    If Do_New_Baudrate(port) Then GoTo Repet
                End If

                If ex.Message.IndexOf("Write Error - Bytes Written ") >= 0 Then
                    If Do_New_Baudrate(port) Then GoTo Repet
                End If
                m_CommPort.Close()
                Return False
                Exit Function

            End Try
        Catch ex As Exception
            ' In RS485 mode the message only informs, and the function then falls through and
            ' returns False. Otherwise "No" ends the application with End, and "Yes" returns False
            ' so the caller can retry.
            If RS485address_Flag Then
                MsgBox("Could not open " & port & " port with address " & CurrRS485Address.ToString, MsgBoxStyle.OkOnly, Me.Text)
            Else
                Dim ans As System.Windows.Forms.DialogResult = MessageBox.Show("Could not open " & port & " port." & vbNewLine & "Possible problem: the board is in use by another application." & vbNewLine & "Click 'Yes' to retry or 'No' to teminate program.", "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                If ans = Windows.Forms.DialogResult.No Then
                    End
                Else
                    Return False

                End If

            End If

        End Try
    End Function

    ''' <summary>
    ''' Address 0 is accepted without sending anything. For other addresses, ":" is sent and then
    ''' the address with CR, and the reply is searched for "^" &amp; address, "!" &amp; address or
    ''' "A" &amp; address. When neither "!" nor "A" is found, the command is resent. After six such
    ''' misses, Command_n_ decides the result.
    ''' </summary>
    Public Function ActivateNewAddress(ByVal NewAddress As Integer) As Boolean
        Dim sResponse As String
        Dim BytesRead As Integer
        Dim TooManyTimeout_count As Integer = 0
Open_Port:
        Dim NoMarker_count As Integer
        Dim Address_Found_Flag As Boolean = False
        ' This sets the implicit return value, so reaching Exit Function at the end yields False.
        ActivateNewAddress = False
        If NewAddress = 0 Then
            Return True
        Else
            ' NoMarker_count is reset only here, not at readAgain, so misses add up across
            ' resends.
            NoMarker_count = 0
readAgain:


            m_CommPort.WriteCOM(":")
            Thread.Sleep(10)

            m_CommPort.WriteCOM(NewAddress & vbCr)
            Thread.Sleep(MAX_LOCAL_MAX)
            System.Windows.Forms.Application.DoEvents()
            ' The counter rises once per send and once more in the Catch. Example: three sends in
            ' a row that each throw take it to 2, 4 and 6, and the third one returns False.
            TooManyTimeout_count += 1

            Try 'Reading from the ELRELIO
                BytesRead = m_CommPort.ReadCOM(220)
                sResponse = m_CommPort.InputStreamString
                ' An echoed address with "!" or "A" is accepted at once. Without the echo, a "!"
                ' is accepted directly only if no earlier pass missed; otherwise Command_n_ must
                ' return 0.
                If sResponse.IndexOf("^" & NewAddress) >= 0 Then
                    Address_Found_Flag = True
                    If sResponse.IndexOf("!" & NewAddress) >= 0 Then 'We have succesfuly activated the new address.
                        Return True
                        Exit Function
                    Else
                        If sResponse.IndexOf("A" & NewAddress) >= 0 Then
                            Return True
                            Exit Function
                        Else
                            NoMarker_count += 1
                            If NoMarker_count > 5 Then
                                If Command_n_(NewAddress) = 0 Then
                                    Return True
                                Else
                                    Return False
                                End If
                            Else
                                GoTo readAgain
                            End If
                        End If
                    End If
                Else
                    If sResponse.IndexOf("!" & NewAddress) >= 0 Then 'We have succesfuly activated the new address.
                        If NoMarker_count = 0 Then
                            Return True
                            Exit Function
                        Else
                            If Command_n_(NewAddress) = 0 Then
                                Return True
                            Else
                                Return False
                            End If
                        End If
                    Else
                        If sResponse.IndexOf("A" & NewAddress) >= 0 Then
                            If Command_n_(NewAddress) = 0 Then
                                Return True
                            Else
                                Return False
                            End If
                        Else

                            NoMarker_count += 1
                            If NoMarker_count > 5 Then
                                If Command_n_(NewAddress) = 0 Then
                                    Return True
                                Else
                                    Return False
                                End If
                            Else
                                GoTo readAgain
                            End If
                        End If
                    End If

                End If
Skip_loading_param_ASelection:

            Catch ex As Exception
                ' Each failed read closes and reopens the port at m_ELRELIOPort with the current
                ' baud rate before sending again.
                m_CommPort.Close()
                A2D_WGT_Flag = True
                m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
                TooManyTimeout_count += 1
                If TooManyTimeout_count < 5 Then GoTo readAgain
                TooManyTimeout_count = 0
                Return False
            End Try

        End If
        Exit Function
    End Function

    Friend Function AddressScan(ByVal NewAddress As Integer) As String
        Dim StopAt As Integer
        Dim Wait_Per_Addr As Integer = 12
        Dim ConnectionRetry As Integer = 0
        Dim Wait_1_Addr As Integer = 65 * Wait_Per_Addr
Open_Port:
        Dim BadRead_count As Integer = 0
        Dim RetryCounter As Integer
        Dim iAddr As Integer
        Dim Address_Found_Flag As Boolean
Repet:
readAgain:
        Address_Found_Flag = False
        ConnectionRetry = 0

        ' Every pass closes and reopens the port, clears TotalAddressNumber and shows the wait
        ' message before sending the request again.
        m_CommPort.Close()
        StopAt = 0
        A2D_WGT_Flag = True 'Tell the pic routine to also transmit the Yes/No weighment status

        TotalAddressNumber = 0
        F_SEL_RS485Address.LbLMsg.Text = "Please, Wait..."

        m_CommPort.Open(m_ELRELIOPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
        Dim InputString As String
        Dim sResp As String = ""

        StopAt = GetTickCount


        'Send request to the ELRELIO
        m_CommPort.WriteCOM(":")
        ' RetryCounter is only ever 0 here, so this delay is 10 ms on every pass.
        Delay(10 * (RetryCounter + 1))
        m_CommPort.WriteCOM(NewAddress & vbCr)

        RetryCounter = 0

        ' With the Stop button disabled, the request is still sent, but the scan switches to
        ' manual selection and returns "" without reading.
        If F_SEL_RS485Address.btnStop.Enabled = False Then
            Do_Manual_Address_Selection()
            Return sResp
            Exit Function
        End If
        ' Addresses 1 to 64 that are not already marked detected flash unchecked for Wait_Per_Addr
        ' (12) ms and are then marked not detected. This gives the board at least about 768 ms to
        ' answer before the read, and chkAddressList must have index 64.
        iAddr = 1
        Dim BytesRead As Integer
        Do
            If F_SEL_RS485Address.chkAddressList(iAddr).BackColor.Equals(ColChecked_And_Detected) Then
            Else
                F_SEL_RS485Address.chkAddressList(iAddr).BackColor = ColUnchecked
                F_SEL_RS485Address.chkAddressList(iAddr).Refresh()
                Delay(Wait_Per_Addr)
                F_SEL_RS485Address.chkAddressList(iAddr).BackColor = ColChecked_And_Not_Detected
                System.Windows.Forms.Application.DoEvents()

            End If
            iAddr += 1
        Loop While iAddr <= 64


        Try
            BytesRead = m_CommPort.ReadCOM(500)
            InputString = m_CommPort.InputStreamString

            ' Only the bytes of this read are kept. If BytesRead is larger than the string,
            ' Substring throws into the Catch, which counts a bad read.
            InputString = InputString.Substring(0, BytesRead)

            ' In "Catch-mode", a result of 1 from Exit_From_XXX_mode marks the port as address-0
            ' serial. Any other result calls DoStop and still goes on to check the reply for "*".
            If InputString.IndexOf("Catch-mode") >= 0 Then
                Address_Found_Flag = True

                If Exit_From_XXX_mode(InputString, "Catch-mode") = 1 Then
                    SerialPortAddr0_FLag = True
                    Return "RS232adr0"
                Else
                    DoStop()
                End If

            Else
                ' Any of these three texts means the board answers without RS485 addressing, so
                ' address 0 is chosen.
                If InputString.IndexOf("00 OK") >= 0 Or InputString.IndexOf("FALSE") >= 0 Or InputString.IndexOf("RS485") >= 0 Then

                    Address_Found_Flag = True
                    SerialPortAddr0_FLag = True
                    iFirstRS485Address = 0
                    Return "RS232adr0"
                Else

                End If

            End If

            sResp = sResp & InputString
            ' BadRead_count is declared before the retry labels and keeps counting across passes. After
            ' three reads without a usable reply, Do_NewAtt decides whether to restart at a new
            ' baud rate.
            If sResp = "" Then
                BadRead_count += 1
                If BadRead_count > 2 Then

                    BadRead_count = 0
                    If Do_NewAtt(Address_Found_Flag) Then
                        GoTo readAgain
                    Else
                        Return ""
                    End If


                    Exit Function
                Else
                    GoTo readAgain

                End If
            Else
                ' A "*" in the reply is taken as a scan result. It is handed to AddressesScanning,
                ' the port is saved as the last one used, and the reply is returned.
                If sResp.IndexOf("*") >= 0 Then
                    Address_Found_Flag = True
                    F_SEL_RS485Address.AddressesScanning(sResp)
                    F_SEL_PRT.Save_LastPort_Config(m_ELRELIOPort)
                    Return sResp
                    Exit Function
                Else
                    BadRead_count += 1
                    If BadRead_count > 2 Then

                        BadRead_count = 0
                        If Do_NewAtt(Address_Found_Flag) Then
                            GoTo readAgain
                        Else
                            Return ""
                        End If
                    Else
                        GoTo readAgain
                    End If
                End If
            End If
        Catch ex As Exception
            ' On the third exception with no recognized reply, a new baud rate is tried. A rate of
            ' 9600 or below ends the scan with "". A higher rate updates the label, resets the
            ' address colours and restarts at Repet.
            BadRead_count += 1
            If BadRead_count > 2 Then

                BadRead_count = 0
                If Address_Found_Flag = False Then
                    If Do_New_Baudrate(m_ELRELIOPort) Then
                        If iBaudRateCur <= 9600 Then
                            Return ""
                        Else
                            F_SEL_RS485Address.LbLPCBaudrate.Text = "PC Baudrate = " & iBaudRateCur
                            F_SEL_RS485Address.Do_BackColorAddress(ColUnchecked)
                            GoTo Repet
                        End If
                    Else
                        Return ""
                    End If
                Else
                    Return ""
                End If
            Else
                GoTo readAgain
            End If
        End Try

        Exit Function
    End Function

    ''' <summary>
    ''' MenuItem64 must hold 64 slots. Only checked addresses and the current one get an item, and
    ''' item n stands for address n + 1.
    ''' </summary>
    Public Sub CreateItemsForConMenu()
        ' ItemIndex advances only when an item is created, so menu positions stay contiguous.
        ' Example: with addresses 3 and 7 checked and current address 5, items "RS485->3",
        ' "RS485->5" and "RS485->7" take positions 0, 1 and 2 and are stored in slots 2, 4 and 6.
        Dim AddressIndex As Integer
        Dim ItemIndex As Integer
        Dim CurAddressIndex As Integer = -1

        iFirstRS485Address = iFirstRS485Address 'Which ever was the decision in the address selction box.
        iPrev_RS485Address = iFirstRS485Address

        For AddressIndex = 0 To 63

            Dim CheckState_ As CheckState = F_SEL_RS485Address.ChkLstbxRS485Address.GetItemCheckState(AddressIndex)
            If CheckState_ = CheckState.Checked Or AddressIndex + 1 = iFirstRS485Address Then
                MenuItem64(AddressIndex) = New MenuItem()
                ContextMenuSelectAddress.MenuItems.AddRange(New MenuItem() {MenuItem64(AddressIndex)})
                MenuItem64(AddressIndex).Index = ItemIndex
                ItemIndex += 1
                MenuItem64(AddressIndex).Text = "RS485->" & AddressIndex + 1
                If AddressIndex + 1 = iFirstRS485Address Then CurAddressIndex = AddressIndex
                AddHandler MenuItem64(AddressIndex).Click, AddressOf SelectRS485address_Click
            End If
        Next

        'Mask the previous address
        If CurAddressIndex >= 0 And CurAddressIndex <= 63 Then
            MenuItem64(CurAddressIndex).Enabled = False
            MenuItem64(CurAddressIndex).Checked = Not MenuItem64(CurAddressIndex).Enabled
            iPrev_RS485Address = CurAddressIndex + 1
        End If
    End Sub

    ''' <summary>
    ''' Returns 0 only when four replies in a row equal "#" &amp; address &amp; vbCr. Returns 2 when
    ''' a reply is longer than that, 1 when it differs, and 3 on no reply or an exception. Example:
    ''' address 12 expects "#12" plus CR, 4 bytes, so a 5-byte reply returns 2. Each pass waits
    ''' 700 ms after "n".
    ''' </summary>
    Public Function Command_n_(ByVal Rs485adr As Integer) As Integer
        Dim BytesRead As Integer
        Dim RS485String As String
        Dim RS485response As String
        Dim ResponceLenght As Integer
        Dim CycleCounter As Integer

        RS485String = "#" & Rs485adr & vbCr
        ResponceLenght = RS485String.Length
        CycleCounter = 0

Repeat:
        Try 'Reading from the ELRELIO
            m_CommPort.WriteCOM("n")
            Delay(700)
            BytesRead = m_CommPort.Read(229)

            ' Length is tested before content, so a reply with extra bytes returns 2 even when it
            ' starts with the expected text.
            If BytesRead > ResponceLenght Then
                Return 2 'CommCard does not fits with that name
                Exit Function
            End If

            If BytesRead > 0 Then
                RS485response = m_CommPort.InputStreamString
                RS485response = RS485response.Substring(0, BytesRead)
                If RS485response = RS485String Then
                    CycleCounter += 1
                    If CycleCounter > 3 Then
                        Return 0 'CommCard has the right name
                    Else
                        GoTo Repeat
                    End If
                Else
                    Return 1 'CommCard does not has that name but fits it
                End If
            End If
            ' Zero bytes returns 3 at once, without another "n".
            Return 3 'No reply
        Catch e As Exception
            Return 3 'CommCard does not has that name and does not fits it
        End Try
    End Function

    Public Sub Do_Manual_Address_Selection()
        ' Shows the address list for manual selection.
        F_SEL_RS485Address.Show_Address_List(True)
    End Sub

    ''' <summary>
    ''' Returns True only when no board reply was recognized, Do_New_Baudrate succeeds and the new
    ''' rate is above 9600. In that case the label and address colours are reset for a fresh pass.
    ''' Example: a new rate of 9600 returns False and the scan stops.
    ''' </summary>
    Public Function Do_NewAtt(ByVal Good_baudrate As Boolean) As Boolean
        If Good_baudrate Then
            Return False
        Else
            If Do_New_Baudrate(m_ELRELIOPort) Then
                If iBaudRateCur <= 9600 Then
                    Return False
                Else
                    F_SEL_RS485Address.LbLPCBaudrate.Text = "PC Baudrate = " & iBaudRateCur
                    F_SEL_RS485Address.Do_BackColorAddress(ColUnchecked)
                    Return True
                End If
            Else
                Return False
            End If
        End If
    End Function

    Private Sub SelectRS485address_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMenuItem1.Click

        Dim iIndex As Integer
        Dim sItemText, sAddr As String

        ' The text is read late-bound from sender. Converting it to an integer for the address
        ' throws on non-numeric text, and the Catch then calls DoStop.
        sItemText = sender.text
        sAddr = sender.text

        Try

            ' The previous item is re-enabled first. If activation fails, it is disabled again, so
            ' the menu looks as it did before the click.
            MenuItem64(iPrev_RS485Address - 1).Enabled = True
            MenuItem64(iPrev_RS485Address - 1).Checked = Not MenuItem64(iPrev_RS485Address - 1).Enabled
            iIndex = sItemText.IndexOf("RS485->")
            If iIndex >= 0 Then
                ' The address follows the 7-character marker. Example: "RS485->12" gives "12" and
                ' then 12.
                sAddr = sItemText.Substring(iIndex + 7)
                iIndex = sAddr
                If Not ActivateNewAddress(iIndex) Then
                    sFirstRS485Address = sAddr
                    MessageBox.Show("No response from address " & sFirstRS485Address & vbNewLine & "Please select another address.", "Attention!!!", MessageBoxButtons.OK)
                    MenuItem64(iPrev_RS485Address - 1).Enabled = False
                    MenuItem64(iPrev_RS485Address - 1).Checked = Not MenuItem64(iPrev_RS485Address - 1).Enabled
                    Exit Sub
                Else
                    ' iEnd1_or_Ignore0 is held at 0 only while the mode probe runs, and is set to
                    ' 1 after it.
                    iEnd1_or_Ignore0 = 0
                    Dim Board_Mode As Integer = Is_theBoard_in_Gen_Mode()
                    iEnd1_or_Ignore0 = 1
                    ' Mode 0 also covers a "V" reply without "ELRELIO-WIM" and an exception in the
                    ' probe. In that case the board is switched back to the previous address, and
                    ' the menu keeps the previous item disabled.
                    If Board_Mode = 0 Then ' The baord is the universla program and it identify itself
                        sFirstRS485Address = sAddr
                        MenuItem64(iPrev_RS485Address - 1).Enabled = False
                        MenuItem64(iPrev_RS485Address - 1).Checked = Not MenuItem64(iPrev_RS485Address - 1).Enabled
                        ActivateNewAddress(iPrev_RS485Address)
                        Exit Sub
                    Else
                        ' For any other mode, the clicked address becomes current and previous,
                        ' its item is disabled and the old item is enabled.
                        New_address_Flag = True
                        iFirstRS485Address = iIndex
                        MenuItem64(iPrev_RS485Address - 1).Enabled = True
                        MenuItem64(iPrev_RS485Address - 1).Checked = Not MenuItem64(iPrev_RS485Address - 1).Enabled

                        MenuItem64(iFirstRS485Address - 1).Enabled = False
                        MenuItem64(iFirstRS485Address - 1).Checked = Not MenuItem64(iFirstRS485Address - 1).Enabled
                        iPrev_RS485Address = iFirstRS485Address
                    End If
                End If

                ' While the settings reload, AddressChanged_Flag is set and the menu is disabled.
                ' The address, calibration, WIM parameters and FILL parameters are reloaded in
                ' that order, with the progress bar moving through 10, 20, 40, 60, 80 and 100
                ' percent. The menu is enabled again only after the reload.
                AddressChanged_Flag = True
                DisableContextMenu(False)
                ProgressBar1.Visible = True
                Read_RS_485_address()
                ProgressBar1.Value = 0.1 * ProgressBar1.Maximum
                Read_Calib_Zero_and_Gain()
                ProgressBar1.Value = 0.2 * ProgressBar1.Maximum
                Read_Wim_Parameters()
                ProgressBar1.Value = 0.4 * ProgressBar1.Maximum
                Read_FILL_Parameters()

                ProgressBar1.Value = 0.6 * ProgressBar1.Maximum : ProgressBar1.Value = 0.8 * ProgressBar1.Maximum
                Update_RS485Address()
                ProgressBar1.Value = ProgressBar1.Maximum

                AddressChanged_Flag = False
                ProgressBar1.Value = ProgressBar1.Maximum
                DisableContextMenu(True)
                ProgressBar1.Visible = False


            Else
                DoStop()
                Exit Sub
            End If
        Catch ex As Exception
            DoStop()
            Exit Sub
        End Try


    End Sub

    Private Sub DisableContextMenu(ByVal bEnabled As Boolean)
        Dim IX As Integer

        ' Nothing changes for USB ports other than USB2SCI, or for address 0. Otherwise every
        ' created item gets bEnabled, and empty slots are skipped.
        If sShortPortName.IndexOf("USB") >= 0 Then
            If sShortPortName.IndexOf("USB2SCI") < 0 Then
                Exit Sub
            End If
        End If

        If iFirstRS485Address = 0 Then
            Exit Sub
        End If
        For IX = 0 To 63
            If MenuItem64(IX) Is Nothing Then
            Else
                MenuItem64(IX).Enabled = bEnabled
            End If
        Next
        ' The current address item stays disabled whatever bEnabled is.
        MenuItem64(iFirstRS485Address - 1).Enabled = False

    End Sub

    ''' <summary>
    ''' A reply containing "ELRELIO-WIM" returns 5. A reply starting with "V" without it reaches Exit
    ''' Function and returns 0. Other first characters return Test_1st_Char's code, and codes other
    ''' than 1, -10 and 0 also close the port. An exception calls DoStop and returns 0.
    ''' </summary>
    Private Function Is_theBoard_in_Gen_Mode() As Integer
        Dim BytesRead As Integer
        Dim Board_Mode As Integer
        Dim sFirstChar As String
        Try
            'Sending the version to the ELRELIO
            m_CommPort.WriteCOM("V")
            Thread.Sleep(10)
            System.Windows.Forms.Application.DoEvents()

            'Reading from the ELRELIO
            TimeoutCounter += 1
            BytesRead = m_CommPort.ReadCOM(20)
            sCard_version = m_CommPort.InputStreamString
            If sCard_version.IndexOf("ELRELIO-WIM") >= 0 Then
                Board_Mode = 5
                Return Board_Mode
                Exit Function
            End If
            sFirstChar = sCard_version.Substring(0, 1)
            If sFirstChar = "V" Then
            Else
                Board_Mode = Test_1st_Char(sFirstChar)
                Select Case Board_Mode
                    Case 1
                        Return Board_Mode
                    Case -10
                        Return Board_Mode
                    Case 0
                        Return Board_Mode
                        Exit Function
                    Case Else
                        m_CommPort.Close()
                        Return Board_Mode
                        Exit Function
                End Select
            End If
            If sCard_version.IndexOf("ELRELIO-WIM") >= 0 Then
                Board_Mode = 5
            End If

        Catch ex As Exception
            DoStop()

        End Try
        Exit Function
    End Function

End Class
