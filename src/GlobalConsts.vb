Imports System.IO
Imports System.Globalization

''' <summary>
''' Shared state and helpers of the application: the forms and the port object created by Main,
''' the port and RS485 state, the resolution and correction tables, and small helpers.
''' </summary>
Public Module GlobalConsts

#Region " Forms and port "
    Public MasterForm As FrmELRELIO_WIM_AXLES
    Public F_SEL_PRT As frmInitELRELIOPort
    Public F_SEL_RS485Address As FrmRS485Address
    Public F_Splash As FrmSplash
    Public frm_CorrFactorTable As frmCorrFactorTable
    Public m_CommPort As COMport_DirectUSB
#End Region

#Region " Port state "
    Public iBaudRateCur As Integer = 115200
    ' Index in cBaudRates of iBaudRateCur; Do_New_Baudrate moves it on.
    Public New_Baudrate_Index As Integer = 0
    Private ReadOnly cBaudRates() As Integer = {921600, 115200, 57600, 38400, 19200, 9600}
    Public sShortPortName As String = ""
    Public sShortPortNameLeftPart As String = ""
    Public sShortPortName_defined_Flag As Boolean = False
    Public gSelectedPort As Integer = 0
    Public Driver_TYPE As String = ""
    Public Virtual_ELRELIO_Flag As Boolean = False
#End Region

#Region " RS485 state "
    Public iFirstRS485Address As Integer = 0
    Public sFirstRS485Address As String = ""
    Public iPrev_RS485Address As Integer = 0
    Public TotalAddressNumber As Integer = 0
    Public TotalAddressNumberMax As Integer = 0
    Public SelectAddress_Flag As Boolean = False
    Public New_address_Flag As Boolean = False
    Public AddressChanged_Flag As Boolean = False
    Public iEnd1_or_Ignore0 As Integer = 0
    Public gsAddressScanString As String = ""
    Public iAutoContinuationStart As Integer = 0
    Public iAutoContinuationLimit As Integer = 10000
    Public SerialPortAddr0_FLag As Boolean = False
    Public ColUnchecked As Color = Color.White
    Public ColChecked_And_Detected As Color = Color.LightGreen
    Public ColChecked_And_Not_Detected As Color = Color.Yellow
#End Region

#Region " Application state "
    Public DecSym As String = "."
    Public ContinueMode As Boolean = False
    Public MasterForm_Flag As Boolean = False
    Public Caption_defined_Flag As Boolean = False
    Public Start_Train_Flag As Boolean = False
    Public ErrorHiControl As Control
    Public ErrorLoControl As Control
    Public Unit_Text As String = ""
    Public Full_Library_Dir_name As String = Path.Combine("..", "Library")
    Public sCurrentStopMessage As String = ""
    Public sFileNameLog As String = "Train.Log"
    Public Appldir As String = CurDir()
    ' Counts the report windows opened, for their titles.
    Public iReportWindowCount As Integer = 0
    Public Const sAreUsureUwant2ExitFromLCW As String = "Are you sure you want to exit?"
#End Region

#Region " Resolution and correction tables "
    Public ResolutionCalib(27) As String
    Public Const LastResolutionIndex As Integer = 27
    Public Flag_ChkActivate As Boolean = False
    Public CFT_fSpeed_CorFacTab(5) As Single
    Public CFT_fCorrFact_CorFacTab(5) As Single
    Public fSpeed2WgtCorectionFactor As Single = 1
    Public ShowCorrectionTable_Flag As Boolean = False
    Public iTotalCheckSum As Integer = 0
#End Region

#Region " Set points and analog output (no screen of this program sets them) "
    Public UserClickedSetPoint_Flag As Boolean = False
    Public SPchecked As Boolean = False
    Public SPCurrIndex As Integer = 0
    Public SetPointForm_Flag As Boolean = False
    Public bo_Analog_Output_Frm_is_Open As Boolean = False

    Public Sub Do_Output_On(ByVal index As Integer)
    End Sub

    Public Sub Do_Output_Off(ByVal index As Integer)
    End Sub
#End Region

    ''' <summary>
    ''' The start: creates the forms and the port object and runs the main form, whose Activated
    ''' handler does the start-up sequence.
    ''' </summary>
    Public Sub Main()
        Application.EnableVisualStyles()
        m_CommPort = New COMport_DirectUSB
        F_Splash = New FrmSplash
        F_SEL_PRT = New frmInitELRELIOPort
        MasterForm = New FrmELRELIO_WIM_AXLES
        Application.Run(MasterForm)
    End Sub

    ''' <summary>
    ''' Resolutions by index, 0 to 27: 0.0005, 0.001, 0.002, 0.005 ... 500000.
    ''' </summary>
    Public Sub Init_Resolution()
        Dim i, k As Integer
        Dim iMantissa() As Integer = {1, 2, 5}
        For i = 0 To LastResolutionIndex
            ' 1-2-5 steps from 0.0005: index i is step i + 2 from 0.0001.
            k = i + 2
            ResolutionCalib(i) = (iMantissa(k Mod 3) * CDec(10 ^ (k \ 3 - 4))).ToString("0.####", CultureInfo.InvariantCulture)
        Next
    End Sub

    ''' <summary>
    ''' True for a number written with '.' as its decimal point (sign and exponent allowed), as the
    ''' board and the program's files write them; False for Nothing, "" and other text.
    ''' </summary>
    Public Function IsNumeric2(ByVal s As Object) As Boolean
        Dim d As Double
        If s Is Nothing Then Return False
        Return Double.TryParse(CStr(s), NumberStyles.Float, CultureInfo.InvariantCulture, d)
    End Function

    ''' <summary>
    ''' Moves iBaudRateCur to the next lower baud rate. False when none is left; the rate then
    ''' starts again from the first one, for the next port.
    ''' </summary>
    Public Function Do_New_Baudrate(ByVal port As Integer) As Boolean
        New_Baudrate_Index = Array.IndexOf(cBaudRates, iBaudRateCur) + 1
        If New_Baudrate_Index >= cBaudRates.Length Then
            New_Baudrate_Index = 0
            iBaudRateCur = cBaudRates(0)
            Return False
        End If
        iBaudRateCur = cBaudRates(New_Baudrate_Index)
        Add_to_LogFile("New baud rate " & iBaudRateCur & " on port " & port)
        Return True
    End Function

    ''' <summary>
    ''' Sends a one-character command to the board and returns its reply, "" when none came.
    ''' </summary>
    Public Sub Do_High_Speed_ELRELIO_WIM_Command(ByVal sCommand As String, ByRef sResult As String)
        Try
            m_CommPort.WriteCOM(sCommand)
            m_CommPort.ReadCOM(100)
            sResult = m_CommPort.InputStreamString
        Catch ex As Exception
            sResult = ""
        End Try
    End Sub

    Public Sub Do_mm_button_Enabled(ByVal btn As NineRays.Win.Widgets.MultimediaButton, ByVal bEnabled As Boolean)
        If bEnabled Then
            btn.Enabled = True
            btn.ForeColor = Color.Black
            btn.FaceColor = Color.LightSteelBlue
        Else
            btn.Enabled = False
            btn.ForeColor = Color.LightGray
            btn.FaceColor = Color.White
        End If
    End Sub

    Public Sub Do_End_application()
        m_CommPort.Close()
        End
    End Sub

    ''' <summary>
    ''' Asks before the application closes; True when the operator answers Yes.
    ''' </summary>
    Public Function gWarningBeforeExit(ByVal frm As Form, ByVal sQuestion As String) As Boolean
        Dim myResult As DialogResult
        myResult = MessageBox.Show(frm, sAreUsureUwant2ExitFromLCW, "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
        If myResult = DialogResult.Yes Then
            m_CommPort.Close()
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' A fault that should not happen: logged with the name of the caller, and the caller goes on.
    ''' </summary>
    Public Sub DoStop()
        Add_to_LogFile("DoStop in " & New StackFrame(1).GetMethod().Name)
    End Sub

    Public Sub Add_to_LogFile(ByVal sLine As String)
        Try
            File.AppendAllText(sFileNameLog, sLine & vbCrLf)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The checksum of one line of a checked file: the sum of its character codes, each times its
    ''' position, so that a changed or moved character changes it. The line is also added to
    ''' sFile and to iTotalCheckSum.
    ''' </summary>
    Public Function GetLocalCheckSum(ByVal sFile As String, ByVal sLine As String) As Integer
        Dim i As Integer
        Dim iSum As Integer = 0
        For i = 1 To Len(sLine)
            iSum = iSum + i * AscW(Mid(sLine, i, 1))
        Next
        File.AppendAllText(sFile, sLine & vbCrLf)
        iTotalCheckSum = iTotalCheckSum + iSum
        Return iSum
    End Function

    Public Function Month3(ByVal iMonth As Integer) As String
        Return CultureInfo.InvariantCulture.DateTimeFormat.GetAbbreviatedMonthName(iMonth)
    End Function

    Public Sub Delay(ByVal time_ms As Integer)
        Threading.Thread.Sleep(time_ms)
    End Sub

    Public Function GetTickCount() As Integer
        Return Environment.TickCount
    End Function

    Public Function DeleteFile(ByVal sFile As String) As Boolean
        Try
            File.Delete(sFile)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Puts the system folder into the start of the buffer, followed by Chr(0), and returns its
    ''' length.
    ''' </summary>
    Public Function GetWindowsDirectory(ByRef sBuffer As String, ByVal nSize As Integer) As Integer
        Dim sDir As String = Environment.GetFolderPath(Environment.SpecialFolder.Windows)
        sBuffer = sDir & ControlChars.NullChar & Mid(sBuffer, sDir.Length + 2)
        Return sDir.Length
    End Function

End Module
