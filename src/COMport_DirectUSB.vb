Option Strict Off
Option Explicit On
Imports System.IO.Ports

''' <summary>
''' The serial port of the board, over System.IO.Ports.SerialPort. Port n is opened as "COM" &amp; n.
''' Every call on a closed port throws "Please initialize and open port before using this method";
''' the callers match this text, the read timeout text and the write error text exactly.
''' </summary>
Public Class COMport_DirectUSB

    Public Enum DataParity
        Parity_None = 0
    End Enum

    Public Enum DataStopBit
        StopBit_1 = 1
    End Enum

    ' FTDI D2XX entry points, used only when Driver_TYPE is "USB" (GetUSB_Serial_Numbers).
    Public Declare Function FT_CreateDeviceInfoList Lib "FTD2XX.dll" (ByRef lpdwNumDevs As Integer) As Integer
    Public Declare Function FT_GetDeviceInfoDetail Lib "FTD2XX.dll" (ByVal dwIndex As Integer, ByRef lpdwFlags As Integer, ByRef lpdwType As Integer, ByRef lpdwID As Integer, ByRef lpdwLocId As Integer, ByVal pcSerialNumber As String, ByVal pcDescription As String, ByRef ftHandle As Integer) As Integer

    Private Const csNotOpen As String = "Please initialize and open port before using this method"
    Private Const csTimeout As String = "Read Error: Timeout error"
    Private Const csReadFileError As String = "Read Error: ReadFile error 0"
    Private Const csWriteError As String = "Write Error - Bytes Written "

    ' Wait for the first byte of a reply, then the quiet gap that ends it.
    Private Const ciReadTimeout As Integer = 300
    Private Const ciQuietGap As Integer = 80
    Private Const ciWriteTimeout As Integer = 1000

    Private m_Port As SerialPort
    Private m_iPort As Integer
    Private m_sPortType As String = "COM"
    Private m_sSerialNumber As String = ""
    Private m_sInputStreamString As String = ""

    Public Property Port() As Integer
        Get
            Return m_iPort
        End Get
        Set(ByVal value As Integer)
            m_iPort = value
        End Set
    End Property

    ' "COM" (virtual COM port driver) or "USB" (D2XX, with SerialNumber); both open "COM" & Port.
    Public Property sPortType() As String
        Get
            Return m_sPortType
        End Get
        Set(ByVal value As String)
            m_sPortType = value
        End Set
    End Property

    Public Property SerialNumber() As String
        Get
            Return m_sSerialNumber
        End Get
        Set(ByVal value As String)
            m_sSerialNumber = value
        End Set
    End Property

    ''' <summary>
    ''' What the last Read/ReadCOM received, one character a byte ("" after a timeout).
    ''' </summary>
    Public ReadOnly Property InputStreamString() As String
        Get
            Return m_sInputStreamString
        End Get
    End Property

    ''' <summary>
    ''' Closes the port if it is open, then opens "COM" &amp; Port. A failure throws.
    ''' </summary>
    Public Sub Open(ByVal Port As Integer, ByVal BaudRate As Integer, ByVal DataBit As Integer, ByVal Parity As DataParity, ByVal StopBit As DataStopBit, ByVal BufferSize As Integer)
        Close()
        m_iPort = Port
        m_sInputStreamString = ""
        Dim sp As New SerialPort("COM" & Port, BaudRate, CType(Parity, System.IO.Ports.Parity), DataBit, CType(StopBit, System.IO.Ports.StopBits))
        sp.ReadBufferSize = BufferSize
        sp.ReadTimeout = ciReadTimeout
        sp.WriteTimeout = ciWriteTimeout
        sp.Open()
        m_Port = sp
    End Sub

    ''' <summary>
    ''' Harmless when the port is closed.
    ''' </summary>
    Public Sub Close()
        If m_Port Is Nothing Then Exit Sub
        Try
            If m_Port.IsOpen Then m_Port.Close()
            m_Port.Dispose()
        Catch ex As Exception
        End Try
        m_Port = Nothing
    End Sub

    Private Sub CheckOpen()
        If m_Port Is Nothing OrElse Not m_Port.IsOpen Then
            Throw New Exception(csNotOpen)
        End If
    End Sub

    Public Sub ClearInputBuffer()
        CheckOpen()
        m_Port.DiscardInBuffer()
    End Sub

    Public Sub Write(ByVal Data As String)
        WriteCOM(Data)
    End Sub

    Public Sub WriteCOM(ByVal Data As String)
        CheckOpen()
        Dim buf(Data.Length - 1) As Byte
        Dim i As Integer
        For i = 0 To Data.Length - 1
            buf(i) = CByte(AscW(Data.Chars(i)) And &HFF)
        Next
        Try
            m_Port.Write(buf, 0, buf.Length)
        Catch ex As Exception
            Throw New Exception(csWriteError & "0 of " & buf.Length)
        End Try
    End Sub

    Public Function Read(ByVal BytesToRead As Integer) As Integer
        Return ReadCOM(BytesToRead)
    End Function

    ''' <summary>
    ''' Waits up to ciReadTimeout ms for the first byte, then reads until BytesToRead bytes came or
    ''' the line stays quiet for ciQuietGap ms. What came is kept in InputStreamString and its
    ''' count returned; nothing at all throws "Read Error: Timeout error", a failing port (gone,
    ''' hung up) "Read Error: ReadFile error 0". Bytes past BytesToRead stay in the port for the
    ''' next read.
    ''' </summary>
    Public Function ReadCOM(ByVal BytesToRead As Integer) As Integer
        CheckOpen()
        m_sInputStreamString = ""
        Dim buf(BytesToRead - 1) As Byte
        Dim iCount As Integer = 0
        Dim sb As New System.Text.StringBuilder
        Dim i, n As Integer
        Try
            m_Port.ReadTimeout = ciReadTimeout
            Do While iCount < BytesToRead
                Try
                    n = m_Port.Read(buf, 0, BytesToRead - iCount)
                Catch ex As TimeoutException
                    Exit Do
                End Try
                ' No byte although the line was ready: the device is gone (hang-up).
                If n <= 0 Then Throw New System.IO.IOException()
                For i = 0 To n - 1
                    sb.Append(ChrW(buf(i)))
                Next
                iCount += n
                m_Port.ReadTimeout = ciQuietGap
            Loop
        Catch ex As Exception
            m_sInputStreamString = sb.ToString
            Throw New Exception(csReadFileError)
        End Try
        m_sInputStreamString = sb.ToString
        If iCount = 0 Then Throw New Exception(csTimeout)
        Return iCount
    End Function

End Class
