' Runs the form's one-time startup when it is first activated. It recreates the log and error-log
' headers, requires '.' as the decimal symbol, and decides between the USB and serial drivers,
' remembering a serial-only choice in a marker file. It then asks for ports until one answers as
' the board, and reads the board's version reply to set fCard_version and pick a mode. After that
' it loads parameters, shows the main form and calls do_A2D_WGT in an endless loop.
' GetELRELIO_Driver_Type and GetUSB_Serial_Numbers feed the driver choice. For USB, ports map to
' Serial_Number entries as port minus one, which IsPortAvailable and Is_ELRELIO_Port_old both use
' when opening m_CommPort.
Imports System.IO


Partial Public Class FrmELRELIO_WIM_AXLES
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Activated fires each time the form regains focus, so Activated_form_Flag lets the body run
    ''' only once; the flag is set just after the decimal-symbol check.
    ''' </summary>
    Private Sub FrmFENMETIX_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Activated_form_Flag Then Exit Sub
        Dim iMarkerPos As Integer
        Dim sCardWIM_subVer As String

        ' The path is relative to the working directory's parent. When this file exists, the
        ' driver prompt below is skipped and the serial port is used directly.
        Dim sFile As String = System.IO.Path.Combine("..", "UseSerialPortOnly.txt")

        Dim s As String = Kill_L_0("000123.456")

        Application_Counter_Test()

        ' OpenMode.Output truncates the file, so each start replaces the previous log with a fresh
        ' header of file name, date, time and Application_Counter. The file is closed at once,
        ' freeing the number from FreeFile.
        iFnumLog = FreeFile()
        FileOpen(iFnumLog, sFileNameLog, OpenMode.Output, OpenAccess.Default, OpenShare.Default)
        PrintLine(iFnumLog, sFileNameLog)
        PrintLine(iFnumLog, "Date " & Now.Date.ToString & _
                                                      "  time " & Now.TimeOfDay.ToString)
        PrintLine(iFnumLog, "Application_Counter: " & CStr(Application_Counter))
        FileClose(iFnumLog)

        ' Same header for the error log, reusing iFnumLog after it was closed.
        iFnumLog = FreeFile()
        FileOpen(iFnumLog, sFileNameErrLog, OpenMode.Output, OpenAccess.Default, OpenShare.Default)
        PrintLine(iFnumLog, sFileNameErrLog)
        PrintLine(iFnumLog, "Date " & Now.Date.ToString & _
                                                        "  time " & Now.TimeOfDay.ToString)
        PrintLine(iFnumLog, "Application_Counter: " & CStr(Application_Counter))
        FileClose(iFnumLog)
        '====================================================================================

        ContinueMode = True
        Me.Visible = False
        F_Splash.Show()
        F_Splash.Refresh()
        ' Later parsing, such as Convert.ToSingle on the version text, follows the current
        ' culture, so any decimal symbol other than '.' ends the process at once with End.
        DecSym = Get_DecSymbol()
        If DecSym <> "." Then
            MessageBox.Show("The decimal symbol in your System (Regional and Language Options/Customize) is not '.'" & _
                             ControlChars.Lf & ControlChars.Cr & "This version supports only '.' decimal symbol." & _
                             ControlChars.Lf & ControlChars.Cr & _
                             "You may change the 'Decimal symbol' to '.' and the 'Digit grouping symbol' to ',' " & _
                             ControlChars.Lf & ControlChars.Cr & "and then try to run this utility again.", "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End
        End If
        '----------------------------------------------------------------------------
        Activated_form_Flag = True
        ' Delays are in milliseconds: a tip stays 5 seconds and appears after 100 ms.
        toolTip1 = New ToolTip
        toolTip1.AutoPopDelay = 5000
        toolTip1.InitialDelay = 100
        toolTip1.ReshowDelay = 50
        '-------------------------------------
        'GetELRELIO_Driver_Type
        Me.Visible = False
        ' GetELRELIO_Driver_Type returns "COM" or "NONE", or Nothing when it catches an exception.
        ' Both "NONE" and Nothing fall to Case Else.
        Driver_TYPE = GetELRELIO_Driver_Type()

        Select Case Driver_TYPE
            Case "USB"
                GetUSB_Serial_Numbers()
            Case "COM"
            Case Else
                ' With no marker file the user must choose, and the default button is No. No
                ' closes the port and ends the program. Yes writes the marker, so the next start
                ' takes the Else branch and goes straight to "COM".
                If Not File.Exists(sFile) Then
                    Dim dr As DialogResult = MessageBox.Show("ELRELIO driver is not installed." & ControlChars.CrLf & _
                                     "In this case you can't use a USB port to communicate ELRELIO-WIM with PC." & ControlChars.CrLf & _
                                     "Options:" & ControlChars.CrLf & _
                                     "        Visit our site: http://www.vendor.example to read manual how to install ELRELIO driver." & ControlChars.CrLf & _
                                     "        Click 'Yes' if you want to use Serial Communicatons Port only." & ControlChars.CrLf & _
                                     "        Click 'No' to terminate the application.", _
                                    "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
                    If dr = Windows.Forms.DialogResult.No Then
                        m_CommPort.Close()
                        End
                    Else
                        Driver_TYPE = "COM"
                        Dim iFnum As Integer = FreeFile()
                        FileOpen(iFnum, sFile, OpenMode.Output, OpenAccess.Default, OpenShare.Default)
                        PrintLine(iFnum, "UseSerialPortOnly")
                        FileClose(iFnum)

                    End If
                Else
                    Driver_TYPE = "COM"
                End If
        End Select
        '----------------------------------------------------------------
        m_CommPort.sPortType = Driver_TYPE
        ' m_CommPort.sPortType is set before any port is opened, because the open calls branch on
        ' it.
        AppendLogFile("Activated", "Driver_TYPE", " " & Driver_TYPE)

        If Virtual_ELRELIO_Flag Then
            Me.Visible = False
        Else
        End If
        '=======================================================================
        Dim iPort As Integer = 11

        ' Get_Port_NumberFromFile returns the chosen port; any value outside 1 to 255 is taken as
        ' Cancel. The loop repeats until a port passes Is_ELRELIO_Port or the user cancels.
        While True
            iPort = F_SEL_PRT.Get_Port_NumberFromFile()
            If iPort >= 1 And iPort <= 255 Then
                If Is_ELRELIO_Port((iPort)) Then
                    MasterForm_Flag = True
                    Me.m_ELRELIOPort = iPort
                    ' Only a port that answered as ELRELIO-WIM is saved as the last port.
                    F_SEL_PRT.Save_LastPort_Config(m_ELRELIOPort)
                    Exit While
                Else
                    MessageBox.Show("This port is not connected to ELRELIO-WIM." & ControlChars.Cr & "Select, please, another port ", _
                                   "Error", MessageBoxButtons.OK)
                    ' A port that failed is marked as not ELRELIO-WIM so the list shows it that way,
                    ' and the loop asks for another port.
                    F_SEL_PRT.COMM_PortsNotELRELIO_WIM(iPort) = 1
                    ' After a failure the selection form is redrawn with that port flagged, its
                    ' start button disabled and the manual-selection flag cleared, so the next
                    ' pass needs a fresh choice.
                    F_SEL_PRT.ShowPorts(0)
                    F_SEL_PRT.btnUserAction.Text = "Click when disconnected"
                    F_SEL_PRT.btnStart.Enabled = False
                    F_SEL_PRT.ManualSelectedPort_flag = False
                End If
            Else
                Exit While 'Cancel button is clicked. Stop
            End If
        End While

        F_SEL_PRT.Top = 0 : F_SEL_PRT.Left = 480

        LbLBaudRate.Text = iBaudRateCur
        LbLShortPortName.Text = sShortPortName
        toolTip1.SetToolTip(LbLShortPortName, sShortPortName)

        ' A carriage return after the first character of the version reply means the reply is
        ' treated as unsupported, and the program ends.
        iMarkerPos = sCard_version.IndexOf(ControlChars.Cr)

        If iMarkerPos > 0 Then
            MessageBox.Show("This application does not support this board." & ControlChars.CrLf & _
                            "The application will terminate.", _
                             "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End
        End If

        ' The reply is expected to start with "ELRELIO-WIM/V", which puts "-WIM/V" at index 4.
        iMarkerPos = sCard_version.IndexOf("-WIM/V")
        fAppVersion = Get_ApplVersionNum()
        AppendLogFile("Activated", sShortPortName, "---")
        If iMarkerPos >= 4 Then
            ' The text after the 13-character "ELRELIO-WIM/V" prefix is used, for example
            ' "ELRELIO-WIM/V3.1193" gives "3.1193", which becomes 3.1193.
            sCardWIM_subVer = sCard_version.Substring(13)
            ' When the text after the prefix is not numeric, "3.119.2" maps to 3.1192 and any
            ' other text to 3.1191. For example, "ELRELIO-WIM/V3.119.2" gives "3.119.2" and so
            ' 3.1192.
            If IsNumeric2(sCardWIM_subVer) Then
                fCard_version = Convert.ToSingle(sCardWIM_subVer)
            Else
                If sCardWIM_subVer.IndexOf("3.119.2") >= 0 Then
                    fCard_version = 3.1192
                Else
                    fCard_version = 3.1191
                End If
            End If
        Else
            ' Reached when "-WIM/V" is missing or begins before index 4.
            MessageBox.Show("This application does not support this board." & ControlChars.CrLf & _
                               "The application will terminate.", _
                                "Attention!!!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Do_End_application()
        End If
        ' The first 14 characters are the prefix plus the mode digit. Only V3 is set up here; a
        ' mode with no Case gets no action.
        Select Case sCard_version.Substring(0, 14)
            Case "ELRELIO-WIM/V1"
                Appl_SupportsOnly_My_Mode("Fill-mode")
            Case "ELRELIO-WIM/V2"
                Appl_SupportsOnly_My_Mode("Cow-mode")
            Case "ELRELIO-WIM/V3"
                Set_Gr_WimParam()
            Case "ELRELIO-WIM/V4"
                Appl_SupportsOnly_My_Mode("CAW-mode")
            Case "ELRELIO-WIM/V5"
                Appl_SupportsOnly_My_Mode("CHW-mode")
            Case "ELRELIO-WIM/V6"
                Appl_SupportsOnly_My_Mode("Catch-mode")
        End Select

        ' Both the high and low error targets point at the same LBLWork label.
        ErrorHiControl = LBLWork
        ErrorLoControl = LBLWork

        ' These reads run only after a port is chosen and fCard_version is set.
        Read_RS_485_address()
        Read_Wim_Parameters()
        Read_New_Wim_Parameters()
        Read_FILL_Parameters()

        lblErrMessage.Text = ""

        If Validation_Test_Before_save2board() Then

        Else

        End If
        Dim sReply As String
        ' Sends the "x" command through the high-speed path; the reply is not used here.
        ' SaveToBoardCounter then starts from zero.
        Do_High_Speed_ELRELIO_WIM_Command("x", sReply)
        SaveToBoardCounter = 0

        ' The weight label is given the same left edge and width as the current-weight display so
        ' the two line up.
        LbLWeight.Left = DLED_CurWGT.Left
        LbLWeight.Width = DLED_CurWGT.Width
        '-------------------------------------------------------------
        Create_Coll()
        Are_data_Invalid()
        ChkAutoCorrection__Click()
        Me.Top = 0 : Me.Left = 0
        '-------------------------------------------
        InitTrainParam()
        mtrxTrainIsRunnig.Visible = True


        ' The main form becomes visible, the splash is hidden and the port selection form is
        ' closed only after all setup has run.
        Me.Visible = True
        F_Splash.Hide()
        F_SEL_PRT.Close()
        Me.Focus()

        Show_Train()

        ' Both flags are set before the auto-zero step and before the data folders, start-up input
        ' and correction table are loaded.
        A2D_WGT_Flag = True
        Activated_form_End_Flag = True
        Do_AutoZeroInterFace()
        AppendLogFile("Activated", "Do_AutoZeroInterFace", "---")
        Do_DATA_Folders()
        ReadStart_by_InputPARAM_fromFile()

        '----------------------------------------
        Load_CorrFactorTable_File()
        '----------------------------------------

        While (1)
            ' The handler never returns from here; after setup, all further work happens through
            ' repeated do_A2D_WGT calls.
            do_A2D_WGT()
        End While
    End Sub

    ''' <summary>
    ''' FT_CreateDeviceInfoList stores the device count in NumDevs. Each device index from 0 to
    ''' NumDevs - 1 then gets its serial number in Serial_Number at the same index. USB port n later
    ''' uses entry n - 1.
    ''' </summary>
    Private Sub GetUSB_Serial_Numbers()
        Dim Flags As Int32, DeviceID As Int32, [Type] As Int32
        Dim Location As Int32, SerNum As String, Description As String
        Dim ii As Integer, ftStatus As Int32, ftHandle As Int32

        ' SerNum is filled to 256 characters, so the string has a fixed length
        ' before the device query fills it. Description reuses the same length.
        For ii = 1 To 256
            SerNum = SerNum & "_"
        Next
        Description = SerNum

        ftStatus = COMport_DirectUSB.FT_CreateDeviceInfoList(NumDevs)
        For ii = 0 To NumDevs - 1
            ftStatus = COMport_DirectUSB.FT_GetDeviceInfoDetail(ii, Flags, DeviceID, [Type], Location, SerNum, Description, ftHandle)
            Serial_Number(ii) = SerNum
        Next

    End Sub
    ''' <summary>
    ''' Fills a 255-character buffer with "0" and passes its length to GetWindowsDirectory. The
    ''' result is cut at the first null character, and the driver files are looked for under
    ''' System32\Drivers.
    ''' </summary>
    Private Function GetELRELIO_Driver_Type() As String
        Try

            Dim sWindowsDir As String, FTSER2K_SYS_File As String
            Dim FTD2XX_SYS_File As String
            Dim i As Integer
            Dim StatusNetwork As Int32
            For i = 1 To 255
                sWindowsDir = sWindowsDir + "0"
            Next

            GetWindowsDirectory(sWindowsDir, sWindowsDir.Length)
            ' If no null character is found, i is -1 and Substring throws; the Catch then shows
            ' "Stop 1" and the function returns Nothing.
            i = sWindowsDir.IndexOf(ControlChars.NullChar)
            sWindowsDir = sWindowsDir.Substring(0, i)

            Dim k As Integer = sWindowsDir.Length

            ' For "C:\Windows" this gives "C:\Windows\System32\Drivers\FTSER2K.SYS".
            FTSER2K_SYS_File = sWindowsDir & "\System32\Drivers\" & "FTSER2K.SYS"
            FTD2XX_SYS_File = sWindowsDir & "\System32\Drivers\" & "FTD2XX.SYS"

            ' Only FTSER2K.SYS decides the result. It yields "COM" and appends the detected-driver
            ' note to the caption, which Is_ELRELIO_Port_old later keeps at the end when it adds
            ' the version.
            If File.Exists(FTSER2K_SYS_File) Then
                Detected_Driver = " (detected: VCP (Virtual COM Port) Driver)"
                Me.Text = Me.Text & Detected_Driver
                Return "COM"
            Else
                Return "NONE"
            End If

        Catch ex As Exception
            sCurrentStopMessage = "Stop 1"
            MessageBox.Show(sCurrentStopMessage, "Critical error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

''' <summary>
''' Checks a port by opening it at the current baud rate with 8 data bits, no parity and 1 stop bit,
''' then closing it. Any exception gives False. For USB, port 1 takes Serial_Number(0).
''' </summary>
Private Function IsPortAvailable(ByVal ComPort As Integer) As Boolean
        Try
            If m_CommPort.sPortType = "COM" Then
            m_CommPort.Open(ComPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            Else
                m_CommPort.SerialNumber = Serial_Number(ComPort - 1)
                m_CommPort.Open(ComPort, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            End If
            m_CommPort.Close()
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Opens the port and sends "V", then reads the version reply into sCard_version.
    ''' TimeoutCounter counts attempts and is reset only at STARTING, so retries share one budget of
    ''' five before Do_New_Baudrate is tried. A successful baud change reopens the port from
    ''' STARTING.
    ''' </summary>
    Public Function Is_ELRELIO_Port_old(ByVal port As Integer) As Boolean
        'Check to see if the port is available
STARTING:
        TimeoutCounter = 0
        Try
            m_CommPort.Close()
            If m_CommPort.sPortType = "COM" Then
                m_CommPort.Open(port, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            Else
                m_CommPort.SerialNumber = Serial_Number(port - 1)
                m_CommPort.Open(port, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            End If


            While 1
                Try
                    Dim k As Integer
STARTING_REPEAT:
                    m_CommPort.ClearInputBuffer()
                    If Activate485_adress() Then

                    End If
                    m_CommPort.WriteCOM("V") ' send "V" and read the reply
                    System.Threading.Thread.Sleep(10)
                    Application.DoEvents()
                    TimeoutCounter = TimeoutCounter + 1
                    k = m_CommPort.ReadCOM(20)

                    ' 9 is the index where the version begins in the reply. For "ELRELIO-WIM/V3.11",
                    ' characters 9 to 13 give "V3.11" for the caption, and characters 10 to 13
                    ' give 3.11.
                    Dim iVersionStart As Short = 9
                    sCard_version = m_CommPort.InputStreamString

                    Dim sFirstChar As String
                    ' An empty reply makes Substring throw. None of the known error messages in
                    ' the Catch match, so the port is closed and False is returned.
                    sFirstChar = sCard_version.Substring(0, 1)
                    Select Case sFirstChar
                        Case "V"
                        Case Else
                            ' From Test_1st_Char's result: -10 or 1 retries, then tries a new baud
                            ' rate; 0 ends the program; 9 keeps the version at index 9; any other
                            ' value closes the port and returns False. A reply starting with "V"
                            ' skips this check.
                            Select Case Test_1st_Char(sFirstChar)
                                Case -10, 1
                                    If TimeoutCounter < 5 Then Continue While
                                    m_CommPort.Close()
                                    If Do_New_Baudrate(port) Then
                                        GoTo STARTING
                                    Else

                                    End If
                                Case 0
                                    End
                                Case 9 ' letter V is found
                                    iVersionStart = 9
                                Case Else
                                    m_CommPort.Close()
                                    Return False
                            End Select

                    End Select

                    ' The caption is built once. Any "(detected: ...)" part is moved after
                    ' cAppVersion and the five version characters, for example "Title " &
                    ' cAppVersion & "V3.11" & " (detected: ...)".
                    If Not Caption_defined_Flag Then
                        Dim sCaption As String, sDetectedPart As String, iDetectedPos As Short
                        sCaption = Me.Text
                        iDetectedPos = sCaption.IndexOf("(detected:")

                        If iDetectedPos >= 0 Then
                            sDetectedPart = " " & sCaption.Substring(iDetectedPos)
                            Me.Text = sCaption.Substring(0, iDetectedPos) & cAppVersion & sCard_version.Substring(iVersionStart, 5) & sDetectedPart
                        Else
                            Me.Text = sCaption & " " & cAppVersion & sCard_version.Substring(iVersionStart, 5)
                        End If

                        Caption_defined_Flag = True
                    End If

                    ' The four characters after the 'V' become fCard_version, or 0.19 when they
                    ' are not numeric.
                    If IsNumeric2(sCard_version.Substring(iVersionStart + 1, 4)) Then
                        fCard_version = sCard_version.Substring(iVersionStart + 1, 4)
                    Else
                        fCard_version = 0.19
                    End If


                    m_CommPort.ClearInputBuffer()

                    Return True

                Catch err As Exception
                    ' A read timeout retries from STARTING_REPEAT without reopening, while
                    ' TimeoutCounter is under 5. After that, a new baud rate is tried before the
                    ' port is reported. A ReadFile error 0 or a write error goes straight to the
                    ' baud-rate change. Anything else closes the port and returns False.
                    If err.Message = "Read Error: Timeout error" Then
                        If TimeoutCounter < 5 Then GoTo STARTING_REPEAT

                        If Do_New_Baudrate(port) Then GoTo STARTING
                        MsgBox("Could not open " & port & " port. Try to reset the board.", MsgBoxStyle.OkOnly, Me.Text)
                        Return False
                    End If
                    If err.Message = "Read Error: ReadFile error 0" Then
                        If Do_New_Baudrate(port) Then GoTo STARTING
                    End If
                    If (err.Message.IndexOf("Write Error - Bytes Written ") >= 0) Then
                        If Do_New_Baudrate(port) Then GoTo STARTING
                    End If


                    m_CommPort.Close()
                    Return False
                End Try

            End While
        Catch er As Exception
            ' Reached when the close or open before the read loop throws.
            MsgBox("Could not open " & port & " port.", MsgBoxStyle.OkOnly, Me.Text)
            Return False
        End Try

    End Function

End Class
