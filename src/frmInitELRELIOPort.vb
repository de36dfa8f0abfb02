' Finds the serial port that an ELRELIO-WIM board is attached to and records it in shared globals
' such as gSelectedPort, sShortPortName and iBaudRateCur. ShowPorts lists the "Ports" device
' class, Is_USB2COM filters and classifies each name, and Send_Port_Numbers_to_Array splits the
' listed numbers into USB and non-USB arrays. UserAction takes one such snapshot with the board's
' power off and one with it on, and Get_USB_ELRELIO_WIM_PortNumber picks the USB port that
' appeared. Get_Port_NumberFromFile first tries the port saved by Save_LastPort_Config and runs an
' RS-485 address scan for SCI-type ports; otherwise it shows F_SEL_PRT and spins
' Application.DoEvents. Those waits end only when the click handlers here set
' ManualSelectedPort_flag, User_clicked_When_Connect_Flag or a positive gSelectedPort.
Option Strict Off
Option Explicit On 

Imports System.Text
Imports System.Runtime.InteropServices
Imports DevInfo
Imports NineRays.Win.Widgets

Public Class frmInitELRELIOPort

    ''' <summary>
    ''' btnTest_Click has no Handles clause, so the AddHandler below is what connects it;
    ''' InitializeComponent must run first so that btnTest exists.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddHandler btnTest.Click, AddressOf btnTest_Click
    End Sub

    'This function uses the ClassInfo file to enumerate the classes.
    Sub GetPorts2()
        Dim Connected As Boolean = False
        Dim ClassIndex As UInt32 = 0
        Dim ClassList As StringBuilder
        Dim ClassDescription As StringBuilder
        Dim LastResult As Int32

        ' The list is cleared and this method adds nothing back to it, so calling it leaves
        ' Port_LIST empty.
        Port_LIST.Items.Clear()

        ClassList = New StringBuilder("")
        ClassDescription = New StringBuilder("")
        ClassIndex = 23
        LastResult = DevClasses.ClassInfo.EnumerateClasses(ClassIndex, ClassList, _
                    ClassDescription, Connected)

        If LastResult = 37 Then

        End If

    End Sub

    Const cCOMM_Connect_Timeout As Integer = 10000
    ''' <summary>
    ''' Return codes of Scan_RS_485_Address, read by the Select Case in Get_Port_NumberFromFile.
    ''' cExit_For and cClose_Port_File both end the port loop, cCaseSerialPortAddr0 jumps to the
    ''' Address0 label, and cDo_Select_port_Dialog sends the user back to interactive selection.
    ''' </summary>
    Const cExit_For As Integer = 1
    Const cCaseSerialPortAddr0 As Integer = 2
    Const cClose_Port_File As Integer = 3
    Const cDo_Select_port_Dialog As Integer = 4
    Const cCardWasNotDetected As String = _
        "Card was not detected"
    ''' <summary>
    ''' These markers are stored in PC_PortUSB_or_SCI and searched for inside sShortPortName. "USB"
    ''' occurs in both "USB port COM" and "USB2SCI port COM", and "SCI" occurs in both "SCI port
    ''' COM" and "USB2SCI port COM". That is why Get_Port_NumberFromFile tests for "USB2SCI" before
    ''' treating a USB match as a plain USB port.
    ''' </summary>
    Const cPC_PortUSB As String = "USB"
    Const cPC_PortSCI As String = "SCI"
    ''' <summary>
    ''' Highest COM number the tables can hold. Send_Port_Numbers_to_Array skips numbers outside 1
    ''' to this value, and Is_USB2COM ends the program on them.
    ''' </summary>
    Const cMax_PortNumber As Integer = 255

    ''' <summary>
    ''' Arrays declared with cMax_PortNumber have 256 slots, 0..255. PC_PortUSB_or_SCI, PC_PortName,
    ''' mFirstELRELIO_WIM_response and COMM_PortsNotELRELIO_WIM are indexed by port number. USB_PortsIn_*
    ''' and COMM_Ports are filled by position.
    ''' </summary>
    Dim sLast_PortsConfig(cMax_PortNumber) As String
    ''' <summary>
    ''' Read and written only by Get_Port_NumberFromFileOld, together with sLast_PortsConfig;
    ''' Get_Port_NumberFromFile uses neither table.
    ''' </summary>
    Dim sLast_LCI_WIM_PortsConfig(cMax_PortNumber) As String
    ''' <summary>
    ''' Snapshots of USB port numbers taken with the board's power off and on. Only the first N
    ''' entries of each are valid, where N is the USB count of the matching scan; entries past that
    ''' point are left from earlier scans and are never cleared.
    ''' </summary>
    Dim USB_PortsIn_Disconnected_Mode(cMax_PortNumber) As Integer
    Dim USB_PortsIn_Connected_Mode(cMax_PortNumber) As Integer
    ''' <summary>
    ''' Rewritten by every Send_Port_Numbers_to_Array call in either mode, so it and
    ''' Comm_Ports_Number describe the most recent scan.
    ''' </summary>
    Dim COMM_Ports(cMax_PortNumber) As Integer
    ''' <summary>
    ''' A non-zero entry keeps that port out of ShowPorts. This class only reads the table, so its
    ''' contents come from outside.
    ''' </summary>
    Public COMM_PortsNotELRELIO_WIM(cMax_PortNumber) As Integer
    ''' <summary>
    ''' Filled per port number by Is_USB2COM during ShowPorts; entries stay from earlier scans even
    ''' after a port disappears.
    ''' </summary>
    Dim PC_PortUSB_or_SCI(cMax_PortNumber) As String
    Dim PC_PortName(cMax_PortNumber) As String

    Const cCardWasDetected_in_port As String = _
        "Card was detected in port #"

    Const cButThePortDoesNotResponse_AsELRELIO_WIM As String = _
        "The port does not respond as ELRELIO-WIM"

    Dim Disconnect_Flag As Boolean
    Dim toolTip1 As New System.Windows.Forms.ToolTip()
    Dim LbLMsg_OLD_Text As String
    ''' <summary>
    ''' Item counts of Port_LIST after the last disconnect-mode and connect-mode scans.
    ''' Get_USB_ELRELIO_WIM_PortNumber compares them and subtracts Comm_Ports_Number from each to
    ''' get the USB counts.
    ''' </summary>
    Dim ALL_Ports_In_Disconneted_Mode As Int32
    Dim ALL_Ports_In_Conneted_Mode As Int32
    Dim Comm_Ports_Number As Int32
    ''' <summary>
    ''' Tick counter that drives the blinking in Timer1_Tick; it wraps to 0 after 10000.
    ''' </summary>
    Dim LbLMsg_counter As Long
    Const Disconnect_mode As Int32 = 0
    Const Connect_mode As Int32 = 1
    Const cLastPortConfig_txt As String = "LastPortConfig.txt"
    Dim Color10 As Color = Color.Red
    Dim Color5 As Color = Color.Green
    Dim Color_Discon1 As Color = Color.Red
    Dim Color_Discon2 As Color = Color.Green
    Dim Color_connect1 As Color = Color.OrangeRed
    Dim Color_connect2 As Color = Color.Yellow
    Dim Start_CommPort_Test As Boolean = False
    ''' <summary>
    ''' Set after the "does not exist" message has been shown once, so later passes through
    ''' Get_Port_NumberFromFile skip the message boxes and go straight to selection.
    ''' </summary>
    Dim Last_ELRELIO_WIM_port_Not_Exists As Boolean = False
    ''' <summary>
    ''' Set once the two-port conflict has been resolved, so that prompt appears at most once.
    ''' </summary>
    Dim Two_Selected_Ports_Flag As Boolean = False
    ''' <summary>
    ''' Set by UserAction on the connect-step click; it ends the first wait loop in
    ''' Get_Port_NumberFromFile.
    ''' </summary>
    Dim User_clicked_When_Connect_Flag As Boolean = False
    ''' <summary>
    ''' Both flags must be True for the two-port prompt in Get_Port_NumberFromFile.
    ''' USB_detected_Flag is set by UserAction when automatic detection succeeds.
    ''' </summary>
    Dim COMM_detected_Flag As Boolean = False
    Dim USB_detected_Flag As Boolean = False
    ''' <summary>
    ''' Port numbers offered and probed in the two-port prompt.
    ''' </summary>
    Dim USB_Selected_Port As Integer
    Dim COMM_Selected_Port As Integer
    ''' <summary>
    ''' Reply text accumulated per port number by Get_COMM_ELRELIO_WIM_PortNumber. Each entry starts
    ''' as Nothing, which the &amp; operator treats as an empty string.
    ''' </summary>
    Dim mFirstELRELIO_WIM_response(cMax_PortNumber) As String
    Dim CommPort_is_Open(cMax_PortNumber) As Boolean
    ''' <summary>
    ''' Set from the list selection. The wait loops in Get_Port_NumberFromFile return it once
    ''' btnStart_Click raises ManualSelectedPort_flag. That flag is Public and is cleared before
    ''' selection restarts.
    ''' </summary>
    Dim ManualSelectedPort As Int32
    Public ManualSelectedPort_flag As Boolean
    ''' <summary>
    ''' Selector values for ManualPortSelection. Value 1 shows the cannot-detect message and locks
    ''' the check box; value 2 shows the select-and-start message.
    ''' </summary>
    Const Selector_Board_canot_detect_automatically As Int32 = 1
    Const Selector_User_detects_manually As Int32 = 2

    Private Sub frmInitELRELIOPort_Load( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs _
            ) _
        Handles MyBase.Load

        ' Delays are in milliseconds: the tooltip stays 5 s, appears after 100 ms, and reappears
        ' 50 ms after the pointer moves between items.
        toolTip1.AutoPopDelay = 5000
        toolTip1.InitialDelay = 100
        toolTip1.ReshowDelay = 50


        ' InitSelect_port runs before ShowPorts so the instructions are in place first. ShowPorts
        ' in connect mode ends the program when no port is listed.
        InitSelect_port()

        ShowPorts(Connect_mode)

    End Sub

    Private Sub Timer1_Tick( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs _
            ) _
        Handles Timer1.Tick
        ' The old font is kept so it can be disposed once a new one has been assigned below.
        Dim OldFont As System.Drawing.Font = btnUserAction.Font
        If gSelectedPort < 1 Then

        End If
        LbLMsg_counter = LbLMsg_counter + 1
        ' 10000 is a multiple of 10, so resetting to 0 gives the same phase that 10000 would, and
        ' the blink rhythm does not jump.
        If LbLMsg_counter > 10000 Then
            LbLMsg_counter = 0
        End If
        ' Only ticks ending in 0 or 5 change the look. Ticks 10, 20 and 30 give green and regular;
        ' ticks 5, 15 and 25 give red or orange-red and italic. The ticks between keep the last
        ' look, so each state lasts five ticks.
        If LbLMsg_counter Mod 10 = 0 Then
            LbLMsg.ForeColor = System.Drawing.Color.Green
            btnUserAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
            btnUserAction.ForeColor = System.Drawing.Color.Green

        Else
            If LbLMsg_counter Mod 5 = 0 Then
                LbLMsg.ForeColor = System.Drawing.Color.Red
                btnUserAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
                btnUserAction.ForeColor = System.Drawing.Color.OrangeRed

            End If
        End If
        ' The font replaced above is released.
        If Not btnUserAction.Font Is OldFont Then OldFont.Dispose()

    End Sub

    Private Sub InitSelect_port()
        ' First step of the power-cycle procedure. UserAction moves through the later steps by
        ' reading btnUserAction.Text, so this caption must match the string it compares against.
        LbLMsg.Text = "Disconnect card's power plug (CONN1, 5 VOLT)."

        btnUserAction.Text = "Click when disconnected"
        ' Saved so that unchecking manual selection can restore this message.
        LbLMsg_OLD_Text = LbLMsg.Text
        LbLRelama.Visible = True
        LbLRelama.Text = "Auto Port Selection" & vbNewLine & vbNewLine & vbNewLine & _
                         "(Available only for USB connection.)"
        ' LbLRelama and Port_LIST share the same place on the form; whichever one is visible, the
        ' other is hidden.
        Port_LIST.Visible = Not LbLRelama.Visible
        ' If this changes the state, CheckedChanged runs ManualPortSelection. For a checked box
        ' that hides btnUserAction and LbLRelama and shows Port_LIST, overriding the visibility
        ' set just above.
        chkManualPortSelection.CheckState = System.Windows.Forms.CheckState.Checked

    End Sub

    ''' <summary>
    ''' Records how many items the list holds for this mode, then sorts each listed port number by
    ''' its PC_PortUSB_or_SCI entry. USB numbers go into the mode's USB array by position, and all
    ''' others go into COMM_Ports. Example: a connect-mode list of COM4 (SCI), COM3 (USB) and COM35
    ''' (USB) gives ALL_Ports_In_Conneted_Mode 3, USB_PortsIn_Connected_Mode {3, 35}, COMM_Ports {4}
    ''' and Comm_Ports_Number 1.
    ''' </summary>
    Private Sub Send_Port_Numbers_to_Array( _
                ByVal Dis_Con_nect_Mode As Int32 _
            )
        Dim Usb_Port_Index As Int32 = 0
        Dim COMM_Port_Index As Int32 = 0
        Dim i As Int32
        Dim j, COMM_Port_Index1 As Int32
        Dim PortString As String
        Dim Port_Number As Int32
        Dim k As Int32
        If Dis_Con_nect_Mode = Connect_mode Then
            ALL_Ports_In_Conneted_Mode = Port_LIST.Items.Count
        Else
            ALL_Ports_In_Disconneted_Mode = Port_LIST.Items.Count
        End If
        For i = 0 To Port_LIST.Items.Count - 1
            PortString = Convert.ToString(Port_LIST.Items(i))
            Port_Number = GetPortNumber_From_Name(PortString)
            ' Items whose name gives -1, or a number above 255, go into neither array but are
            ' still counted in the total stored above.
            If Port_Number >= 1 And Port_Number <= cMax_PortNumber Then
                If PC_PortUSB_or_SCI(Port_Number) = cPC_PortUSB Then

                    If Dis_Con_nect_Mode = Connect_mode Then
                        USB_PortsIn_Connected_Mode(Usb_Port_Index) = Port_Number
                    Else
                        USB_PortsIn_Disconnected_Mode(Usb_Port_Index) = Port_Number
                    End If

                    Usb_Port_Index = Usb_Port_Index + 1
                Else
                    ' Non-USB ports are written into the same array in both modes, so the count
                    ' from the later scan wins. Get_USB_ELRELIO_WIM_PortNumber subtracts that
                    ' single count from both totals.
                    COMM_Ports(COMM_Port_Index) = Port_Number
                    COMM_Port_Index = COMM_Port_Index + 1
                End If
            End If
        Next
        Comm_Ports_Number = COMM_Port_Index
    End Sub

    ''' <summary>
    ''' Finds the board as the first USB port present after power is reconnected but absent before.
    ''' Example: USB ports 5 and 7 with the board off, and 5, 7 and 9 with it on, give 9. Only that
    ''' first new port is tried: if Is_ELRELIO_Port rejects it, -1 is returned without checking later
    ''' new ports. Equal totals give -1 at once and leave LbLMsg unchanged.
    ''' </summary>
    Public Function Get_USB_ELRELIO_WIM_PortNumber() As Int32
        Dim Usb_Port_Index As Int32
        Dim k As Int32
        Dim Port_Number_in_disconnected_mode As Int32
        Dim Port_Number_in_connected_mode As Int32
        Dim Port_Found As Boolean = False

        If ALL_Ports_In_Conneted_Mode = ALL_Ports_In_Disconneted_Mode Then
            Return -1
        End If
        ' Example: 6 ports with power off and 7 with it on, 4 of them non-USB, gives 2 USB entries
        ' to search here and 3 connected USB entries for the outer loop.
        Dim Number_of_USB_ports As Int32 = ALL_Ports_In_Disconneted_Mode - Comm_Ports_Number
        Dim Returned_USB_PortNumber As Int32 = -1
        ' Each connected USB port is looked up among the disconnected ones; the first one with no
        ' match becomes the candidate.
        For Usb_Port_Index = 0 To ALL_Ports_In_Conneted_Mode - Comm_Ports_Number - 1
            Port_Found = False
            For k = 0 To Number_of_USB_ports - 1
                Port_Number_in_connected_mode = USB_PortsIn_Connected_Mode(Usb_Port_Index)
                Port_Number_in_disconnected_mode = USB_PortsIn_Disconnected_Mode(k)
                If USB_PortsIn_Connected_Mode(Usb_Port_Index) = _
                        USB_PortsIn_Disconnected_Mode(k) Then
                    Port_Found = True
                    Exit For
                End If
            Next
            If Not (Port_Found) Then
                ' A For loop that finishes without Exit For leaves k at its upper bound plus one,
                ' here Number_of_USB_ports. So this holds whenever no match was found, including
                ' when there were no disconnected USB ports and k stayed 0.
                If k = Number_of_USB_ports Then

                    Returned_USB_PortNumber = USB_PortsIn_Connected_Mode(Usb_Port_Index)

                    ' sShortPortName is set before the probe and keeps this value even if the
                    ' probe rejects the port.
                    sShortPortName = PC_PortName(Returned_USB_PortNumber)
                    If MasterForm.Is_ELRELIO_Port(Returned_USB_PortNumber) Then

                        LbLMsg.Text = "Your ELRELIO-WIM board was detected in port # " & _
                            Returned_USB_PortNumber

                        Return Returned_USB_PortNumber
                    Else
                        LbLMsg.Text = _
                            cCardWasDetected_in_port & " " & _
                            Returned_USB_PortNumber & ", " & vbNewLine & _
                            cButThePortDoesNotResponse_AsELRELIO_WIM

                        Return -1
                    End If
                End If
            End If
        Next
        ' Reached when every connected USB port was already present with power off, for example
        ' when the totals differ only in non-USB ports.
        LbLMsg.Text = "No USB port detected. Please select the port manually."
        Return -1
    End Function

    ''' <summary>
    ''' Returns the digits between "(COM" and the next ")" as a number, or -1. Example: "USB Serial
    ''' Port (COM35)" gives 35. "(COM)" gives length 0 and returns -1, and non-numeric text makes
    ''' Convert throw, which also returns -1. Without "(COM", IndexOf returns -1, so the search
    ''' starts at index 3: "Printer (LPT1)" then yields "nter (LPT1", which fails to convert and
    ''' returns -1. The first successful parse while sShortPortName_defined_Flag is False also sets
    ''' sShortPortName.
    ''' </summary>
    Public Function GetPortNumber_From_Name( _
                ByVal PortName As String _
            ) As Int32
        Dim PortNumberStartPos As Int32
        Dim PortNumberLen As Int32
        Dim PortNumber As Int32
        Try
            PortNumberStartPos = PortName.IndexOf("(COM") + 4
            PortNumberLen = PortName.IndexOf(")", PortNumberStartPos) - PortNumberStartPos
            If PortNumberLen > 0 Then
                PortNumber = Convert.ToInt32(PortName.Substring(PortNumberStartPos, PortNumberLen))

                If sShortPortName_defined_Flag = False Then
                    sShortPortName = GetPortName(PortName)
                    sShortPortName = sShortPortName & PortNumber.ToString("0")
                    sShortPortName_defined_Flag = True
                End If
                Return PortNumber
            Else
                Return -1
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Does nothing unless Virtual_ELRELIO_Flag is set. It appends fixed port names, and the
    ''' connect-mode set has one more USB entry, COM3, than the disconnect-mode set, so the
    ''' power-cycle comparison has a new port to find.
    ''' </summary>
    Sub ShowPortsInDemoMode( _
                ByVal Dis_Connect_mode As Int32 _
            )
        If Not (Virtual_ELRELIO_Flag) Then Exit Sub
        Port_LIST.Items.Add("Communications Port (COM41)")
        Port_LIST.Items.Add("Communications Port (COM11)")
        Port_LIST.Items.Add("ComPrinter munications Port (LPT1)")
        Port_LIST.Items.Add("Communications Port (COM4)")
        Port_LIST.Items.Add("ComPrinter munications Port (LPT3)")
        If Dis_Connect_mode = Connect_mode Then
            Port_LIST.Items.Add("USB Serial Port (COM3)")
            Port_LIST.Items.Add("USB Serial Port (COM35)")
            Port_LIST.Items.Add("USB Serial Port (COM135)")
        Else
            Port_LIST.Items.Add("USB Serial Port (COM35)")
            Port_LIST.Items.Add("USB Serial Port (COM135)")
        End If

        Dim PortString As String = ""
        Dim is_found_Flag As Int32
        Dim PointerPos As Int32
        Dim i As Int32

' RemoveAt shifts the later items down, so each pass removes at most one item without "(COM" and
' then starts over. The loop ends on the first pass that removes nothing; with the names above,
' the two LPT entries go on the first two passes.
ReScan:
        is_found_Flag = 0
        For i = 0 To Port_LIST.Items.Count - 1
            PortString = Convert.ToString(Port_LIST.Items(i))
            PointerPos = PortString.IndexOf("(COM")
            If PointerPos = -1 Then
                Port_LIST.Items.RemoveAt(i)
                is_found_Flag = is_found_Flag + 1
                Exit For
            End If
        Next
        If is_found_Flag > 0 Then GoTo ReScan

    End Sub

    ''' <summary>
    ''' Replies are appended per port across calls, so an "ELRELIO" split over several reads still
    ''' matches; the buffer is not cleared here. The matched port is closed before returning.
    ''' </summary>
    Public Function Get_COMM_ELRELIO_WIM_PortNumber() As Int32
        Dim Comm_Port_Index As Int32
        Dim j, Port_Number As Int32
        ' Temp_String is new on every call; only mFirstELRELIO_WIM_response keeps text between
        ' calls.
        Dim Temp_String(cMax_PortNumber) As String

        ' Ports are tried in COMM_Ports order, and the first whose accumulated text contains
        ' "ELRELIO" is returned. Ports whose Listen_Comm_Port call returns False add nothing.
        For Comm_Port_Index = 0 To Comm_Ports_Number - 1
            Port_Number = COMM_Ports(Comm_Port_Index)
            If MasterForm.Listen_Comm_Port(Port_Number, _
                    Temp_String(Port_Number)) Then
                mFirstELRELIO_WIM_response(Port_Number) = _
                    mFirstELRELIO_WIM_response(Port_Number) & _
                    Temp_String(Port_Number)
                If mFirstELRELIO_WIM_response(Port_Number).IndexOf("ELRELIO") >= 0 Then
                    MasterForm.ClosePort(Port_Number)
                    Return Port_Number
                End If
            End If
        Next
        Return -1

    End Function


    ''' <summary>
    ''' Reads LastPortConfig.txt from the current directory, whereas Save_LastPort_Config and
    ''' Get_Port_NumberFromFile use the parent directory. It expects two blocks, ending in
    ''' "EndLastPortsConfig" and "EndLastPortsNumberConfig".
    ''' </summary>
    Private Function Get_Port_NumberFromFileOld() As Int32
        Dim FileHandle As Int32
        Dim MaxPortNumber As Int32
        Dim cMaxPortNumber As Int32
        Dim Temp_LastLCI_WIM_PortNumber As Int32
        Dim Last_ELRELIO_WIM_PortNumber As Int32
        Dim Last_ELRELIO_WIM_PortName As String
        Dim Last_ELRELIO_WIM_PortNumber_Found As Boolean
        Dim LineStr As String
        Dim LastPortName_Legal_Lines_Number As Int32
        Dim LastPortsNumber_Legal_Lines_Number As Int32
        Dim LastPortNumber_Legal_Line_Index As Int32

        Const cLastPortConfig_txt As String = "LastPortConfig.txt"
        Last_ELRELIO_WIM_PortNumber = 1
        ' Without the file it shows F_SEL_PRT and spins Application.DoEvents until gSelectedPort
        ' turns positive; the -5 written first keeps that loop waiting.
        If System.IO.File.Exists(cLastPortConfig_txt) = False Then
            gSelectedPort = -5
            F_SEL_PRT.Show()
            While gSelectedPort <= 0
                Application.DoEvents()
            End While

            Last_ELRELIO_WIM_PortNumber = gSelectedPort
            Exit Function

        End If
        Last_ELRELIO_WIM_PortNumber = 1
        FileHandle = FreeFile()
        FileOpen(FileHandle, cLastPortConfig_txt, OpenMode.Input)
        MaxPortNumber = 0
        Last_ELRELIO_WIM_PortNumber_Found = False

        '****Reading last Port Config *******
        While Not EOF(FileHandle)
            LineStr = LineInput(FileHandle)

            sLast_PortsConfig(MaxPortNumber) = LineStr

            ' Lines before "EndLastPortsConfig" are compared with the Port_LIST items at the same
            ' index, and the first difference stops reading. After the marker, the lines up to
            ' "EndLastPortsNumberConfig" go into sLast_LCI_WIM_PortsConfig starting at index 1.
            If sLast_PortsConfig(MaxPortNumber) = "EndLastPortsConfig" Then
                LastPortName_Legal_Lines_Number = MaxPortNumber - 1
                LastPortNumber_Legal_Line_Index = 0
                While Not EOF(FileHandle)
                    LastPortNumber_Legal_Line_Index = LastPortNumber_Legal_Line_Index + 1
                    sLast_LCI_WIM_PortsConfig(LastPortNumber_Legal_Line_Index) = _
                             LineInput(FileHandle)

                    If sLast_LCI_WIM_PortsConfig(LastPortNumber_Legal_Line_Index) = _
                                         "EndLastPortsNumberConfig" Then
                        LastPortsNumber_Legal_Lines_Number = LastPortNumber_Legal_Line_Index - 1
                        Exit While

                    End If
                End While

            Else
                LineStr = Convert.ToString(Port_LIST.Items(MaxPortNumber))
                If sLast_PortsConfig(MaxPortNumber) <> LineStr Then
                    Last_ELRELIO_WIM_PortNumber_Found = True
                    Exit While
                Else
                    MaxPortNumber = MaxPortNumber + 1
                End If
            End If
            If sLast_LCI_WIM_PortsConfig(LastPortNumber_Legal_Line_Index) = _
                        "EndLastPortsNumberConfig" Then
                Exit While

            End If
        End While
        '*** End Reading last Port Config ****

        FileClose(FileHandle)

        Dim i, j As Int32
        If Last_ELRELIO_WIM_PortNumber_Found Then
            Return Temp_LastLCI_WIM_PortNumber
        Else

            For j = 1 To LastPortsNumber_Legal_Lines_Number
                For i = 1 To LastPortName_Legal_Lines_Number
                    If sLast_PortsConfig(i) = _
                              sLast_LCI_WIM_PortsConfig(j) Then
                        Temp_LastLCI_WIM_PortNumber = _
                                GetPortNumber_From_Name(sLast_LCI_WIM_PortsConfig(j))
                        Return Temp_LastLCI_WIM_PortNumber
                    End If
                Next
            Next
            Return -1
        End If

    End Function

    ''' <summary>
    ''' Reads ..\LastPortConfig.txt, relative to the current directory, in the four-line layout
    ''' Save_LastPort_Config writes: "LastPortsConfigELRELIO-WIM", the full device name of the last
    ''' port, "EndLastPortsNumberConfig" and "RS485StartBaudrate:&lt;n&gt;". A file that breaks this
    ''' layout, or whose port name has no number, is deleted. The GoTo then takes the no-file path
    ''' to interactive selection.
    ''' </summary>
    Public Function Get_Port_NumberFromFile() As Int32
        Dim Port_Number As Int32 = 1
        Dim Last_ELRELIO_WIM_PortName As String
        Dim sLast_LCI_WIM_PortNameInit As String
        Dim FileHandle As Int32
        Dim Last_ELRELIO_WIM_PortNumber_Found As Boolean
        ' The path is relative to the current directory, so the file sits one level above it;
        ' Save_LastPort_Config builds the same path.
        Dim LastPortConfig_Path As String = System.IO.Path.Combine("..", "LastPortConfig.txt")

Open_LastPortConfig:
        If System.IO.File.Exists(LastPortConfig_Path) = False Then
            GoTo Set_LastPort_Config
        Else
            Try
                Port_Number = 1
                ' ShowPorts rebuilds Port_LIST and the type tables before the saved name is
                ' matched against them. In connect mode it ends the program if no port is found.
                ShowPorts(Connect_mode)
                sShortPortNameLeftPart = sShortPortNameLeftPart
                FileHandle = FreeFile()
                FileOpen(FileHandle, LastPortConfig_Path, OpenMode.Input)

                Dim i As Int32
                Last_ELRELIO_WIM_PortNumber_Found = False
                Dim LineStr As String
                ' LineInput throws EndOfStreamException on a file shorter than four lines; the
                ' Catch below deletes the file and retries.
                LineStr = LineInput(FileHandle)
                If LineStr <> "LastPortsConfigELRELIO-WIM" Then
                    FileClose(FileHandle)
                    System.IO.File.Delete(LastPortConfig_Path)
                    GoTo Open_LastPortConfig
                End If

                '*************************************************
                'Reading last Port Config and current Port_List
                '*************************************************

                LineStr = LineInput(FileHandle)
                ' Only the COM number of this saved name is used: it is matched against the
                ' numbers in the current list, not against whole names.
                sLast_LCI_WIM_PortNameInit = LineStr
                LineStr = LineInput(FileHandle)
                If LineStr <> "EndLastPortsNumberConfig" Then
                    FileClose(FileHandle)
                    System.IO.File.Delete(LastPortConfig_Path)
                    GoTo Open_LastPortConfig

                End If

                '******************************************************

                Dim RS485StartBaudrate As String
                RS485StartBaudrate = LineInput(FileHandle)
                ' Here the line only needs to contain the marker; its number is parsed further
                ' down, and only for SCI-type ports.
                If RS485StartBaudrate.IndexOf("RS485StartBaudrate:") < 0 Then
                    FileClose(FileHandle)
                    System.IO.File.Delete(LastPortConfig_Path)
                    GoTo Open_LastPortConfig

                End If

                FileClose(FileHandle)
                Dim Temp_LastLCI_WIM_PortNumberInit As Int32
                Temp_LastLCI_WIM_PortNumberInit = _
                           GetPortNumber_From_Name(sLast_LCI_WIM_PortNameInit)

                If Temp_LastLCI_WIM_PortNumberInit = -1 Then
                    System.IO.File.Delete(LastPortConfig_Path)
                    GoTo Open_LastPortConfig
                End If
                Dim Temp_LastLCI_WIM_PortNumber As Int32

                ' Example: a saved "USB Serial Port (COM35)" matches whichever current item has
                ' COM35, and sShortPortName is then rebuilt from that current item's name.
                For i = 0 To Port_LIST.Items.Count - 1
                    Last_ELRELIO_WIM_PortName = Convert.ToString(Port_LIST.Items(i))
                    Temp_LastLCI_WIM_PortNumber = _
                        GetPortNumber_From_Name(Last_ELRELIO_WIM_PortName)
                    If Temp_LastLCI_WIM_PortNumber = _
                            Temp_LastLCI_WIM_PortNumberInit Then

                        Port_Number = Temp_LastLCI_WIM_PortNumberInit
                        ' GetPortName also sets iBaudRateCur by port type: 921600 for names
                        ' starting with "USB" and 115200 otherwise. The branches below may replace
                        ' it.
                        sShortPortName = GetPortName(Last_ELRELIO_WIM_PortName)
                        sShortPortName = sShortPortName & Port_Number
                        gSelectedPort = Port_Number
                        Last_ELRELIO_WIM_PortNumber_Found = True
                        MasterForm.m_ELRELIOPort = Port_Number

                        ' "USB port COM35" contains "USB" and not "USB2SCI", so it runs at 921600,
                        ' the file is rewritten through F_SEL_PRT, and the loop ends without an
                        ' address scan. "USB2SCI port COM7" continues below.
                        If sShortPortName.IndexOf(cPC_PortUSB) >= 0 Then
                            If sShortPortName.IndexOf("USB2SCI") < 0 Then
                                iBaudRateCur = 921600
                                F_SEL_PRT.Save_LastPort_Config(Temp_LastLCI_WIM_PortNumber)

                                Exit For
                            End If
                        End If

                        Dim ColonPos As Int32 = RS485StartBaudrate.IndexOf(":")
                        ' SCI-type names, which include "USB2SCI", take the saved rate capped at
                        ' 115200. ":57600" gives 57600 and ":230400" gives 115200; a missing colon
                        ' or non-numeric text gives 115200.
                        If sShortPortName.IndexOf(cPC_PortSCI) >= 0 Then

                            Try
                                If ColonPos > 0 Then
                                    iBaudRateCur = _
                                        Convert.ToInt32(RS485StartBaudrate.Substring(ColonPos + 1))
                                    If iBaudRateCur > 115200 Then
                                        iBaudRateCur = 115200
                                    End If
                                Else
                                    iBaudRateCur = 115200
                                End If
                            Catch ex As Exception
                                iBaudRateCur = 115200
                            End Try

                        End If
                        ' Scan_RS_485_Address returns one of these four codes.
                        ' cDo_Select_port_Dialog clears both wait flags, so the loop at
                        ' Set_LastPort_Config waits for a new user action.
                        Select Case Scan_RS_485_Address()

                            Case cExit_For, cClose_Port_File
                                Exit For
                            Case cCaseSerialPortAddr0
                                GoTo Address0

                            Case cDo_Select_port_Dialog
                                User_clicked_When_Connect_Flag = False
                                ManualSelectedPort_flag = False

                                GoTo Set_LastPort_Config

                        End Select
                    End If
                Next
                '*************************************************

                FileClose(FileHandle)
                ' The address form is hidden here when the last scan reply was "RS232adr0". The
                ' cCaseSerialPortAddr0 path hides it inside Scan_RS_485_Address and jumps straight
                ' to Address0.
                If gsAddressScanString = "RS232adr0" Then
                    F_SEL_RS485Address.Hide()
                    gsAddressScanString = "RS232adr0"
Address0:
                End If

            Catch ex As Exception
                FileClose(FileHandle)
                ' Only a read past the end of the file is treated as a damaged file and retried
                ' after deleting it. Any other exception goes to DoStop.
                If TypeOf ex Is System.IO.EndOfStreamException Then
                    iBaudRateCur = iBaudRateCur
                    ' Clearing the flag lets the next successful GetPortNumber_From_Name rebuild
                    ' sShortPortName.
                    sShortPortName_defined_Flag = False
                    DeleteFile(LastPortConfig_Path)
                    GoTo Open_LastPortConfig

                Else


                    DoStop()
                End If
            End Try
        End If

        ' A port matched from the file is returned only if Is_ELRELIO_Port accepts it.
        If Last_ELRELIO_WIM_PortNumber_Found Then
            If (MasterForm.Is_ELRELIO_Port(Port_Number)) Then
                Return Port_Number

            Else
                ' The retry dialog appears only for names containing "Communications Port", and
                ' only before the missing-port message has been shown. Otherwise control falls
                ' through to Set_LastPort_Config.
                If Not (Last_ELRELIO_WIM_port_Not_Exists) Then
                    If Last_ELRELIO_WIM_PortName.IndexOf("Communications Port") >= 0 Then
                        ' Yes goes to interactive selection and No re-reads the file and probes
                        ' again. Cancel, which closing the box also returns, closes the form and
                        ' ends the program.
                        Select Case System.Windows.Forms.MessageBox.Show( _
                            "Last ELRELIO-WIM port " & Port_Number & " exists. But the port does not respond." & vbCr & _
                            "Possible problem:" & vbCr & _
                            "                 the board is in use by another application." & vbCr & _
                            "                 the board is not connected to (COM " & Port_Number & ")." & vbCr & _
                            "                 the board is in unknown state (Disconnect card's power plug (CONN1, 5 VOLT)." & vbCr & _
                               "                                 and connect it again then select 'No' for retry)." & vbCr & _
                              "         Options: " & vbCr & _
                              "                 Select another port: 'Yes' " & vbCr & _
                              "                 Retry communication with (COM " & Port_Number & "): 'No'" & vbCr & _
                              "                 Terminate program: 'Cancel'.", "Attention!!!", _
                              MessageBoxButtons.YesNoCancel, _
                              MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

                            Case DialogResult.Yes
                                User_clicked_When_Connect_Flag = False
                                ManualSelectedPort_flag = False

                                GoTo Set_LastPort_Config

                            Case DialogResult.No
                                GoTo Open_LastPortConfig

                        End Select
                        Me.Close()
                        End
                    End If
                End If '****Last_ELRELIO_WIM_port_Not_Exists****
            End If '****(MasterForm.Is_ELRELIO_Port(Port_Number)) Then****

        Else '******Last_ELRELIO_WIM_PortNumber_Found********
            ' The saved port is not in the current list: the message is shown once, the rate is
            ' reset to 115200, and the user is sent to selection. Later passes with the flag set
            ' fall through to Set_LastPort_Config silently.
            If Not (Last_ELRELIO_WIM_port_Not_Exists) Then
                Port_Number = GetPortNumber_From_Name(sLast_LCI_WIM_PortNameInit)
                System.Windows.Forms.MessageBox.Show("Last ELRELIO-WIM port " & Port_Number & " does not exist.", "Attention!!!", _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
                Last_ELRELIO_WIM_port_Not_Exists = True
                iBaudRateCur = 115200
                GoTo Set_LastPort_Config

            End If '*****Last_ELRELIO_WIM_port_Not_Exists************

        End If '******Last_ELRELIO_WIM_PortNumber_Found********
Set_LastPort_Config:
        ' -1 keeps the second wait loop below running until a handler stores a positive port.
        gSelectedPort = -1

        F_SEL_PRT.Show()

        ' Application.DoEvents lets the click handlers run while this waits. A Start click sets
        ' ManualSelectedPort_flag, and this loop returns the chosen port at once. The connect-step
        ' click in UserAction sets User_clicked_When_Connect_Flag and ends the loop.
        While Not (User_clicked_When_Connect_Flag)
            Application.DoEvents()
            If ManualSelectedPort_flag Then
                User_clicked_When_Connect_Flag = True
                Return ManualSelectedPort
            End If

        End While
        If ManualSelectedPort_flag Then
            Return ManualSelectedPort
        End If
        ' After a connect-step click, this waits until UserAction stores a detected port or a
        ' later Start click stores the manual one. A failed detection leaves -1 and keeps it
        ' waiting.
        While gSelectedPort <= 0
            Application.DoEvents()
        End While
        ' Runs only while Two_Selected_Ports_Flag is False and both a COMM and a USB detection are
        ' recorded. The user picks one, and each ReConnect label re-probes until the other port
        ' stops answering and the chosen one answers, showing a modal message on every failed
        ' round.
        If COMM_detected_Flag And USB_detected_Flag Then
            If Not (Two_Selected_Ports_Flag) Then
                Dim My_ans As DialogResult = _
                    System.Windows.Forms.MessageBox.Show("Board connected with 2 ports simultaneously:" & vbCr & _
                        "Please, Select only one port: Communication Port (COM" & COMM_Selected_Port & _
                         ") or USB Serial Port (COM" & USB_Selected_Port & ")" & vbCr & _
                         "and disconnect the other one 'Yes' - COMM, 'No' - USB ", "Attention!!!", _
                         MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)

                If My_ans = System.Windows.Forms.DialogResult.Yes Then
                    gSelectedPort = COMM_Selected_Port
ReConnect_COMM:
                    If MasterForm.Is_ELRELIO_Port(USB_Selected_Port) Then
                        System.Windows.Forms.MessageBox.Show( _
                             "You selected Communication Port (COM" & COMM_Selected_Port & ")." & _
                             "But USB Serial Port (COM" & USB_Selected_Port & ") is still connected.", _
                             "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        GoTo ReConnect_COMM

                    End If
                    If Not (MasterForm.Is_ELRELIO_Port(COMM_Selected_Port)) Then
                        System.Windows.Forms.MessageBox.Show("Your board is not connected." & vbCr & _
                             " But you selected Communication Port (COM" & COMM_Selected_Port & _
                             ").Please, Connect this port.", "Attention!!!", MessageBoxButtons.OK, _
                             MessageBoxIcon.Exclamation)

                        GoTo ReConnect_COMM

                    End If
                Else
                    gSelectedPort = USB_Selected_Port
ReConnect_USB_2:
                    If MasterForm.Is_ELRELIO_Port(COMM_Selected_Port) Then
                        System.Windows.Forms.MessageBox.Show( _
                             "You selected USB serial Port (COM" & USB_Selected_Port & ")." & _
                             "But Communication Port (COM" & COMM_Selected_Port & ") is still connected.", _
                             "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                        GoTo ReConnect_USB_2

                    End If
                    If Not (MasterForm.Is_ELRELIO_Port(USB_Selected_Port)) Then
                        System.Windows.Forms.MessageBox.Show("Your board is not connected." & vbCr & _
                             " But you selected USB Serial Port (COM" & USB_Selected_Port & _
                             ").Please, Connect this port.", "Attention!!!", MessageBoxButtons.OK, _
                             MessageBoxIcon.Exclamation)
                        GoTo ReConnect_USB_2
                    End If

                End If
                Me.Refresh()
                ' The resolved port is saved, and the flag keeps this prompt from appearing again.
                Save_LastPort_Config(gSelectedPort)
                Two_Selected_Ports_Flag = True

            End If
        End If
        Return gSelectedPort
    End Function

    ''' <summary>
    ''' Writes the four-line file that Get_Port_NumberFromFile reads, overwriting any earlier one;
    ''' nothing is written unless chkRememberPort is checked.
    ''' </summary>
    Public Sub Save_LastPort_Config(ByVal PortNumber As Int32)
        Dim FileHandle, i, LastPort_Number As Int32
        Dim LastPort_Name As String
        FileHandle = FreeFile()

        If chkRememberPort.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            Exit Sub
        End If

        FileClose(FileHandle)
        FileOpen(FileHandle, System.IO.Path.Combine("..", "LastPortConfig.txt"), OpenMode.Output)
        PrintLine(FileHandle, "LastPortsConfigELRELIO-WIM")
        ' Writes the first list item with the given number. If none matches, the file has only
        ' three lines. The reader then takes "EndLastPortsNumberConfig" as the name, finds the
        ' baud line where it expects the end marker, and deletes the file.
        For i = 0 To Port_LIST.Items.Count - 1
            LastPort_Name = Convert.ToString(Port_LIST.Items(i))
            LastPort_Number = GetPortNumber_From_Name(LastPort_Name)
            If LastPort_Number = PortNumber Then
                PrintLine(FileHandle, LastPort_Name)
                Exit For
            End If
        Next
        PrintLine(FileHandle, "EndLastPortsNumberConfig")

        ' SCI-type short names, including "USB2SCI", save the current rate; all others save
        ' 115200.
        If sShortPortName.IndexOf(cPC_PortSCI) >= 0 Then
            PrintLine(FileHandle, "RS485StartBaudrate:" & _
                      iBaudRateCur)
        Else
            PrintLine(FileHandle, "RS485StartBaudrate:" & _
                      115200)

        End If

        FileClose(FileHandle)

    End Sub
    ''' <summary>
    ''' Moves btnStart onto btnUserAction, and only one of the two is visible at a time. Checking
    ''' shows the port list and a message chosen by Selector;
    ''' Selector_Board_canot_detect_automatically also disables the check box, so the user cannot go
    ''' back to the power-cycle path. Unchecking restores the saved message and the auto-selection
    ''' view.
    ''' </summary>
    Private Sub ManualPortSelection(ByVal Selector As Int32)
        btnStart.Left = btnUserAction.Left
        btnStart.Top = btnUserAction.Top
        If chkManualPortSelection.CheckState = System.Windows.Forms.CheckState.Checked Then
            btnUserAction.Visible = False
            LbLMsg_OLD_Text = LbLMsg.Text
            If Selector = Selector_User_detects_manually Then
                LbLMsg.Text = "Select Port in the List Box and Click 'Start' button"

            Else
                LbLMsg.Text = "Board cannot be detected automatically," & vbCrLf & _
                    "please select it manually:"
                chkManualPortSelection.Enabled = False

            End If

            LbLRelama.Visible = False
            Port_LIST.Visible = Not LbLRelama.Visible

        Else ' uncheck
            btnUserAction.Visible = True
            LbLMsg.Text = LbLMsg_OLD_Text
            LbLRelama.Visible = True
            Port_LIST.Visible = Not LbLRelama.Visible

        End If
        btnStart.Visible = Not btnUserAction.Visible
        ' Start stays disabled until Port_LIST_SelectedValueChanged sees a selection.
        btnStart.Enabled = False

    End Sub

    Private Sub Port_LIST_SelectedValueChanged( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs _
            ) _
        Handles Port_LIST.SelectedValueChanged

        Dim SelectedItemIndex As Int32 = Port_LIST.SelectedIndex
        ' SelectedIndex is -1 when the selection is cleared, for example by Items.Clear in
        ' ShowPorts.
        If SelectedItemIndex < 0 Then
            Exit Sub
        End If

        Dim ManualSelectedPort_Name As String = _
            Port_LIST.Items(SelectedItemIndex).ToString()
        ManualSelectedPort = _
            GetPortNumber_From_Name(ManualSelectedPort_Name)

        ' GetPortName also sets iBaudRateCur for the chosen port type, so selecting a port already
        ' changes the rate.
        sShortPortName = GetPortName(ManualSelectedPort_Name)
        sShortPortName = sShortPortName & ManualSelectedPort.ToString("0")

        btnStart.Enabled = True
        ' The full device name is shown as the tooltip.
        toolTip1.SetToolTip(Port_LIST, ManualSelectedPort_Name)
    End Sub

    ''' <summary>
    ''' Sets the two fields that the wait loops in Get_Port_NumberFromFile poll; the port comes from
    ''' the last list selection.
    ''' </summary>
    Private Sub btnStart_Click( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs _
            ) _
        Handles btnStart.Click
        ManualSelectedPort_flag = True
        gSelectedPort = ManualSelectedPort
    End Sub

    ''' <summary>
    ''' Two-step action keyed on the button caption. The first click scans with power off and
    ''' changes the caption. Later clicks scan with power on, mark the click for the wait loop, and
    ''' look for a newly appeared USB port; equal totals switch to manual selection. The caption
    ''' stays "Click when connected", so further clicks repeat the connected step.
    ''' </summary>
    Private Sub UserAction()
        Dim Ret As Int32
        If btnUserAction.Text = "Click when disconnected" Then
            ShowPorts(Disconnect_mode)
            btnUserAction.BackColor = System.Drawing.SystemColors.ControlLight
            LbLMsg.Text = "Please re-connect the power plug."
            btnUserAction.Text = "Click when connected"
            Ret = -19
        Else
            ShowPorts(Connect_mode)
            btnUserAction.BackColor = System.Drawing.SystemColors.ControlDark
            User_clicked_When_Connect_Flag = True
            If ALL_Ports_In_Disconneted_Mode = ALL_Ports_In_Conneted_Mode Then
                chkManualPortSelection.CheckState = System.Windows.Forms.CheckState.Checked
                ManualPortSelection(Selector_Board_canot_detect_automatically)
                Exit Sub

            Else

                Ret = Get_USB_ELRELIO_WIM_PortNumber()
                ' gSelectedPort receives -1 on failure too, so the wait loop in
                ' Get_Port_NumberFromFile keeps waiting for a manual choice.
                gSelectedPort = Ret
                If gSelectedPort > 0 Then
                    USB_Selected_Port = gSelectedPort
                    USB_detected_Flag = True
                    Exit Sub

                End If

            End If
        End If

    End Sub

    Private Sub btnUserAction_Click( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs _
            ) _
        Handles btnUserAction.Click
        UserAction()
    End Sub

    Private Sub chkManualPortSelection_CheckedChanged( _
            ByVal sender As Object, _
            ByVal e As System.EventArgs _
        ) _
            Handles chkManualPortSelection.CheckedChanged
        ManualPortSelection(Selector_User_detects_manually)

    End Sub

    ''' <summary>
    ''' When MasterForm_Flag is False, closing this form ends the whole program.
    ''' </summary>
    Private Sub frmInitELRELIOPort_Closed( _
                ByVal sender As Object, _
                ByVal e As System.EventArgs _
            ) _
        Handles MyBase.Closed

        If Not (MasterForm_Flag) Then
            End
        End If
    End Sub

    ''' <summary>
    ''' Returns the short-name prefix for a device name and sets iBaudRateCur to match. A name
    ''' containing the adapter string below gives "USB2SCI port COM" at 115200, a name starting with
    ''' "USB" gives "USB port COM" at 921600, and any other name gives "SCI port COM" at 115200. The
    ''' caller appends the number, so "USB Serial Port (COM35)" becomes "USB port COM35". A name
    ''' shorter than three characters makes Substring throw and goes to DoStop.
    ''' </summary>
    Private Function GetPortName( _
                ByVal PortName_p As String _
            ) As String
        Try
            Dim USB2ADAM As String = "ADAM-4561/4562 USB TO serial Comm Port (COM"

            If PortName_p.IndexOf(USB2ADAM) >= 0 Then
                iBaudRateCur = 115200
                Return "USB2SCI port COM"

            End If
            If PortName_p.Substring(0, 3) = cPC_PortUSB Then
                iBaudRateCur = 921600
                Return "USB port COM"
            Else
                iBaudRateCur = 115200
                Return "SCI port COM"
            End If
        Catch ex As Exception
            DoStop()
        End Try

    End Function

    ''' <summary>
    ''' Decides whether a device name may be listed and, if so, records its type and short name.
    ''' Rejections come first, so a name containing any rejected word is dropped even when it has
    ''' "(COM". Accepted names are classified by the first matching substring, which sets
    ''' sShortPortNameLeftPart, PC_PortUSB_or_SCI and PC_PortName. Example: "Communications Port
    ''' (COM1)" gives SCI and "SCI port COM1".
    ''' </summary>
    Private Function Is_USB2COM( _
                ByVal DevMan_PortName As String _
    ) As Boolean
        Dim Port_Found As Boolean = True
        Dim PointerPos As Int32
        Dim Port_Number As Int32 = 1
        Dim MatchPos As Int32
        Dim SourceCode As String
        MatchPos = DevMan_PortName.IndexOf("BT Port")
        If MatchPos >= 0 Then
            Return False
        End If

        MatchPos = DevMan_PortName.IndexOf("HUAWEI Mobile Connect")
        If MatchPos >= 0 Then
            Return False
        End If

        MatchPos = DevMan_PortName.IndexOf("Nokia")
        If MatchPos >= 0 Then
            Return False
        End If
        MatchPos = DevMan_PortName.IndexOf("ECP Printer Port")
        If MatchPos >= 0 Then
            Return False
        End If
        MatchPos = DevMan_PortName.IndexOf("LPT")
        If MatchPos >= 0 Then
            Return False
        End If
        MatchPos = DevMan_PortName.IndexOf("Bluetooth")
        If MatchPos >= 0 Then
            Return False
        End If
        MatchPos = DevMan_PortName.IndexOf("(COM")
        If MatchPos < 0 Then
            Return False
        End If
        Port_Number = GetPortNumber_From_Name(DevMan_PortName)
        ' Also reached for "(COM)" or a non-numeric number, because GetPortNumber_From_Name
        ' returns -1; the name is logged and the program ends.
        If Port_Number < 1 Or Port_Number > cMax_PortNumber Then
            Add_to_LogFile("Unexpected Port Name: " + DevMan_PortName)
            System.Windows.Forms.MessageBox.Show("Unexpected Port Name: " & DevMan_PortName & vbNewLine & _
                                "Sorry, application will terminate. " & vbNewLine & _
                                "Please, send to first.contact@company.example, second.contact@company.example  the file " & _
                             Appldir & "\" & sFileNameLog, "Attention!!!", _
                             MessageBoxButtons.OK)
            End
        End If


        ' Order matters: a name holding both this text and a later pattern is classified by this
        ' check.
        MatchPos = DevMan_PortName.IndexOf("USB TO serial Comm Port")
        If MatchPos >= 0 Then
            PC_PortUSB_or_SCI(Port_Number) = cPC_PortUSB
            sShortPortNameLeftPart = "USB2SCI port COM"
            PC_PortName(Port_Number) = sShortPortNameLeftPart & Port_Number.ToString()
            Return True
        End If

        MatchPos = DevMan_PortName.IndexOf("USB Serial Port ")
        If MatchPos >= 0 Then
            PC_PortUSB_or_SCI(Port_Number) = cPC_PortUSB
            sShortPortNameLeftPart = "USB port COM"
            PC_PortName(Port_Number) = sShortPortNameLeftPart & Port_Number.ToString()
            Return True
        End If

        MatchPos = DevMan_PortName.IndexOf("Communications P")
        If MatchPos >= 0 Then
            PC_PortUSB_or_SCI(Port_Number) = cPC_PortSCI
            sShortPortNameLeftPart = "SCI port COM"
            PC_PortName(Port_Number) = sShortPortNameLeftPart & Port_Number.ToString()


            Return True
        End If
        MatchPos = DevMan_PortName.IndexOf("Prolific USB-to-")
        If MatchPos >= 0 Then
            PC_PortUSB_or_SCI(Port_Number) = cPC_PortUSB
            sShortPortNameLeftPart = "USB port COM"
            PC_PortName(Port_Number) = sShortPortNameLeftPart & Port_Number.ToString()
            Return True
        End If


        MatchPos = DevMan_PortName.IndexOf("USB232/422/485")
        If MatchPos >= 0 Then
            PC_PortUSB_or_SCI(Port_Number) = cPC_PortUSB
            sShortPortNameLeftPart = "USB2SCI port COM"

            PC_PortName(Port_Number) = sShortPortNameLeftPart & Port_Number.ToString()
            Return True
        End If

        ' Names matching none of the patterns are treated as USB and reuse whatever
        ' sShortPortNameLeftPart the previous call left.
        PC_PortUSB_or_SCI(Port_Number) = cPC_PortUSB
        PC_PortName(Port_Number) = sShortPortNameLeftPart & Port_Number.ToString()
        Return True

    End Function

    ''' <summary>
    ''' Same classification as Is_USB2COM, with fewer rejections and no "(COM" or range check.
    ''' Callers must pass a name whose COM number is within 1 to 255, because that number indexes
    ''' the tables directly.
    ''' </summary>
    Private Function Is_USB2COM3( _
            ByVal DevMan_PortName As String _
) As Boolean
        Dim Port_Found As Boolean = True
        Dim PointerPos As Int32
        Dim Port_Number As Int32 = 1
        Dim MatchPos As Int32

        MatchPos = DevMan_PortName.IndexOf("ECP Printer Port")
        If MatchPos >= 0 Then
            Return False
        End If

        MatchPos = DevMan_PortName.IndexOf("Bluetooth")
        If MatchPos >= 0 Then
            Return False
        End If
        Port_Number = GetPortNumber_From_Name(DevMan_PortName)

        MatchPos = DevMan_PortName.IndexOf("USB TO serial Comm Port")
        If MatchPos >= 0 Then
            PC_PortUSB_or_SCI(Port_Number) = cPC_PortUSB
            sShortPortNameLeftPart = "USB2SCI port COM"
            PC_PortName(Port_Number) = sShortPortNameLeftPart & Port_Number.ToString()
            Return True
        End If

        MatchPos = DevMan_PortName.IndexOf("USB Serial Port ")
        If MatchPos >= 0 Then
            PC_PortUSB_or_SCI(Port_Number) = cPC_PortUSB
            sShortPortNameLeftPart = "USB port COM"
            PC_PortName(Port_Number) = sShortPortNameLeftPart & Port_Number.ToString()
            Return True
        End If

        MatchPos = DevMan_PortName.IndexOf("Communications P")
        If MatchPos >= 0 Then
            PC_PortUSB_or_SCI(Port_Number) = cPC_PortSCI
            sShortPortNameLeftPart = "SCI port COM"
            PC_PortName(Port_Number) = sShortPortNameLeftPart & Port_Number.ToString()
            Return True
        End If
        MatchPos = DevMan_PortName.IndexOf("Prolific USB-to-")
        If MatchPos >= 0 Then
            PC_PortUSB_or_SCI(Port_Number) = cPC_PortUSB
            sShortPortNameLeftPart = "USB port COM"
            PC_PortName(Port_Number) = sShortPortNameLeftPart & Port_Number.ToString()
            Return True
        End If


        MatchPos = DevMan_PortName.IndexOf("USB232/422/485")
        If MatchPos >= 0 Then
            PC_PortUSB_or_SCI(Port_Number) = cPC_PortUSB
            sShortPortNameLeftPart = "USB2SCI port COM"

            PC_PortName(Port_Number) = sShortPortNameLeftPart & Port_Number.ToString()
            Return True
        End If

        PC_PortUSB_or_SCI(Port_Number) = cPC_PortUSB
        PC_PortName(Port_Number) = sShortPortNameLeftPart & Port_Number.ToString()
        Return True

    End Function

    ''' <summary>
    ''' Writes every "Ports" device name to the log without filtering. EnumerateDevices results of
    ''' -1 or -2 end the loop, 0 means an entry was read, and other values skip that index.
    ''' </summary>
    Sub ShowAllPorts()
        'This function uses the DeviceInfo file to enumerate the devices and write
        'the device descriptions to the log file.
        Dim DeviceList As StringBuilder
        Dim DeviceIndex As UInt32
        Dim DeviceInstance As Long
        Dim Connected As Boolean
        Dim LastResult As Int32
        Dim Ret_String As String

        DeviceList = New System.Text.StringBuilder("")
        DeviceInstance = 0

        DeviceIndex = Convert.ToUInt32(DeviceInstance)
        LastResult = 0
        Add_to_LogFile("Ports:")

        Do While True

            DeviceIndex = Convert.ToUInt32(DeviceInstance)
            LastResult = DeviceInfo.EnumerateDevices( _
                                    DeviceIndex, _
                                    "Ports", _
                                    DeviceList _
                                )
            DeviceInstance = DeviceInstance + 1
            If LastResult = -2 Then
                Exit Do
            End If

            ' Determine if the index is past the last selected device. If it is, 
            ' exit the loop.
            If LastResult = -1 Then
                Exit Do
            End If
            If LastResult = 0 Then
                Ret_String = Convert.ToString(DeviceList)
                Add_to_LogFile(Ret_String)
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Rebuilds Port_LIST from the "Ports" device class. Is_USB2COM filters the names and fills
    ''' PC_PortUSB_or_SCI and PC_PortName, which Send_Port_Numbers_to_Array reads, so that call must
    ''' stay last. Ports marked non-zero in COMM_PortsNotELRELIO_WIM are left out.
    ''' </summary>
    Sub ShowPorts(ByVal Dis_Connect_mode As Int32)
        'This function uses the DeviceInfo file to enumerate the devices and show
        'the port descriptions in the listbox.
        Dim DeviceList As StringBuilder
        Dim DeviceIndex As UInt32
        Dim DeviceInstance As Long
        Dim Connected As Boolean
        Dim LastResult As Int32
        Dim Ret_String As String
        Dim Port_Found As Boolean = True
        Dim PointerPos As Int32
        Dim Port_Number As Int32 = 1

        DeviceList = New System.Text.StringBuilder("")
        DeviceInstance = 0

        'Loop until every port description is added to the listbox.
        DeviceIndex = Convert.ToUInt32(DeviceInstance)
        LastResult = 0
        Port_LIST.Items.Clear()
        ' The index advances on every pass whatever the result, so a failed entry is skipped
        ' rather than retried.
        Do While True

            DeviceIndex = Convert.ToUInt32(DeviceInstance)
            LastResult = DeviceInfo.EnumerateDevices( _
                                    DeviceIndex, _
                                    "Ports", _
                                    DeviceList _
                                )
            DeviceInstance = DeviceInstance + 1
            If LastResult = -2 Then
                Exit Do
            End If

            ' Determine if the index is past the last selected device. If it is, 
            ' exit the loop. Otherwise, assign the text to list box items.
            If LastResult = -1 Then
                Exit Do
            End If
            If LastResult = 0 Then
                Ret_String = Convert.ToString(DeviceList)
                If Is_USB2COM(Ret_String) Then
                    PointerPos = Ret_String.IndexOf("(COM")
                    ' Is_USB2COM has already required "(COM"; this test also drops a name that
                    ' begins with it.
                    If PointerPos > 0 Then
                        Dim PortNumber As Int32
                        PortNumber = GetPortNumber_From_Name(Ret_String)
                        ' Is_USB2COM ends the program on numbers outside 1 to 255, so this index
                        ' is within the table.
                        If COMM_PortsNotELRELIO_WIM(PortNumber) = 0 Then
                            Port_LIST.Items.Add(Ret_String)

                            PointerPos = PointerPos
                        End If
                    End If

                End If
            End If
        Loop
        ' Demo entries are added after the real ones and are also counted in the check below.
        ShowPortsInDemoMode(Dis_Connect_mode)
        DeviceInstance = Port_LIST.Items.Count
        ' An empty list ends the program only in connect mode; in disconnect mode it is kept and
        ' gives a total of 0.
        If DeviceInstance = 0 Then
            If Dis_Connect_mode = Connect_mode Then
                System.Windows.Forms.MessageBox.Show("Board is not detected.", "Attention!!!", _
                               MessageBoxButtons.OK)
                End
            End If

        End If
        Port_LIST.Refresh()
        Send_Port_Numbers_to_Array(Dis_Connect_mode)
    End Sub

    ''' <summary>
    ''' Moves btnContinue between two positions on the address form, and returns True once the time
    ''' since iAutoContinuationStart exceeds iAutoContinuationLimit.
    ''' </summary>
    Private Function AutoContinuation() As Boolean
        Dim iDelta, iDeltaRest As Int32
        Dim iGetTickCount, iGetTickCountMilliSec As Int32

        iGetTickCount = GetTickCount()

        ' With Option Strict Off, "/" divides as Double and the Int32 assignment rounds half to
        ' even. 12345 gives 123.45 and then 123, while 12350 gives 123.5 and then 124, so the next
        ' line yields 12300 or 12400.
        iGetTickCountMilliSec = iGetTickCount / 100

        iGetTickCountMilliSec = iGetTickCountMilliSec * 100
        ' After rounding to 100, a value such as 13000 gives Left 122 and 12500 gives Left 118;
        ' all other values leave the button where it is.
        iDelta = iGetTickCountMilliSec Mod 1000
        If iDelta = 0 Then
            F_SEL_RS485Address.btnContinue.Left = 122
        Else
            iDelta = iGetTickCountMilliSec Mod 500
            If iDelta = 0 Then
                F_SEL_RS485Address.btnContinue.Left = 118
            End If
        End If

        ' The rounded value is what gets compared, so the timeout is checked to within about 100
        ' tick units.
        If iGetTickCountMilliSec - iAutoContinuationStart > iAutoContinuationLimit Then
            Return True

        End If
        Return False
    End Function

    ''' <summary>
    ''' Scans RS-485 addresses on the current port through the address form and returns one of the
    ''' cExit_For, cCaseSerialPortAddr0, cClose_Port_File or cDo_Select_port_Dialog codes. Each
    ''' outer pass runs up to five AddressScan attempts, and an empty result asks the user whether
    ''' to retry, choose another port or quit. Once addresses are found or Stop is used, it waits
    ''' for a selection or the auto-continuation timeout, then updates MasterForm's address menu.
    ''' </summary>
    Function Scan_RS_485_Address() As Int32
        Dim AddressScanString As String
        Dim iAddressScanCounter As Int32

        ' The address form is created on first use and reused on later calls.
        If F_SEL_RS485Address Is Nothing Then
            F_SEL_RS485Address = New FrmRS485Address
        End If

        F_SEL_RS485Address.Show()
        While True

            F_SEL_RS485Address.LbLRS485Port.Text = sShortPortName
            F_SEL_RS485Address.LbLPCBaudrate.Text = "PC Baudrate = " & iBaudRateCur.ToString()

            TotalAddressNumberMax = 0 'Init

            iAddressScanCounter = 1
            Do
                ' A disabled Stop button means scanning was stopped. The flag is cleared and the
                ' attempts end, and the check after the loop also leaves the outer loop.
                If F_SEL_RS485Address.btnStop.Enabled = False Then
                    SelectAddress_Flag = False
                    Exit Do
                End If
                AddressScanString = MasterForm.AddressScan(999)
                gsAddressScanString = AddressScanString
                ' "RS232adr0" ends the attempts, and the check after the loop then returns
                ' cExit_For.
                If AddressScanString = "RS232adr0" Then Exit Do

                If AddressScanString = "" Then
                    ' An empty reply at 9600 ends the attempts early; at other rates all five
                    ' attempts run, with Delay(100) between them.
                    If iBaudRateCur = 9600 Then Exit Do

                Else
                    ' A reply containing "00 OK" returns cCaseSerialPortAddr0 at once, before the
                    ' reply reaches the address list.
                    If AddressScanString.IndexOf("00 OK") >= 0 Then
                        F_SEL_RS485Address.Hide()
                        Return cCaseSerialPortAddr0
                    End If ' OK transferred

                    F_SEL_RS485Address.AddressesScanning(AddressScanString)

                    F_SEL_RS485Address.Show_Address_List(True)
                End If

                Delay(100)
                iAddressScanCounter = iAddressScanCounter + 1

            Loop While iAddressScanCounter <= 5

            If AddressScanString = "RS232adr0" Then
                Return cExit_For
            End If

            ' Only addresses 1 to 64 are shown as the address to be accessed first.
            If iFirstRS485Address >= 1 And iFirstRS485Address <= 64 Then
                F_SEL_RS485Address.LbLAddressToBeAccessedFirstNumber.Text = iFirstRS485Address.ToString()
                F_SEL_RS485Address.LbLAddressToBeAccessedFirstNumber.Visible = True
                F_SEL_RS485Address.LbLAddressToBeAccessedFirst.Visible = True
            End If
            If F_SEL_RS485Address.btnStop.Enabled = False Then
                Exit While
            End If

            If AddressScanString = "" Then
                Dim ans As DialogResult = System.Windows.Forms.MessageBox.Show("No Address found" & vbCr & _
                            "Options: " & vbNewLine & _
            "       *  If you use 'RS485' multi-card port, make sure that each card has an unique and" & vbNewLine & _
            "          non-zero RS485-address (run the Settings utility using RS232 or USB port)." & vbNewLine & _
            "       *  Make sure that all boards have the same baud rate (use the Settings utility)." & vbNewLine & _
            "       *  Reset all your board(s) and click 'No'." & vbNewLine & _
            "       *  Click 'Yes' to select another port.", "Attention!!!", _
            MessageBoxButtons.YesNoCancel, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)

                ' The rate and index are reset whatever the answer, so No rescans at 115200.
                iBaudRateCur = 115200
                New_Baudrate_Index = 0
                F_SEL_RS485Address.Do_BackColorAddress(ColUnchecked)

                If ans = DialogResult.Yes Then
                    F_SEL_RS485Address.Hide()
                    Return cDo_Select_port_Dialog
                End If

                If ans = DialogResult.Cancel Then
                    End
                End If

            Else
                Exit While
            End If
        End While

        F_SEL_RS485Address.Do_ChkLstbxRS485AddressAuto()

        F_SEL_RS485Address.LbLTotalAddressNumber.Text = F_SEL_RS485Address.LstbxRS485AddressAuto.Items.Count.ToString()

        F_SEL_RS485Address.btnContinue.Enabled = True

        F_SEL_RS485Address.btnStop__Click()

        F_SEL_RS485Address.Do_AutoContinuationStart()
        iFirstRS485Address = iFirstRS485Address

        F_SEL_RS485Address.Do_Active_Address(F_SEL_RS485Address.chkAddressList(iFirstRS485Address))
        While Not (SelectAddress_Flag)
            If AutoContinuation() Then
                Exit While
            End If
            Application.DoEvents()
        End While

        ' When iFirstRS485Address is 999, the menu is left unchanged and cClose_Port_File is
        ' returned.
        If iFirstRS485Address = 999 Then
            Return cClose_Port_File
        Else

            MasterForm.CreateItemsForConMenu()
            MasterForm.GrCurWeight.Text = "Current Reading (RS485 address = " & iFirstRS485Address & ")"

            MasterForm.MenuItem64(iPrev_RS485Address - 1).Enabled = True
            ' MenuItem64 is indexed from 0, so address 3 uses item 2. Checked mirrors Not Enabled:
            ' the new address becomes the checked, disabled item, and the previous one becomes
            ' unchecked and enabled again.
            MasterForm.MenuItem64(iPrev_RS485Address - 1).Checked = Not (MasterForm.MenuItem64(iPrev_RS485Address - 1).Enabled)
            MasterForm.MenuItem64(iFirstRS485Address - 1).Enabled = False
            MasterForm.MenuItem64(iFirstRS485Address - 1).Checked = Not (MasterForm.MenuItem64(iFirstRS485Address - 1).Enabled)
            iPrev_RS485Address = iFirstRS485Address

            sFirstRS485Address = iFirstRS485Address.ToString()
            Return cExit_For

        End If

    End Function


    ''' <summary>
    ''' Connected through AddHandler in the constructor rather than a Handles clause.
    ''' </summary>
    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ShowAllPorts()
    End Sub

End Class
