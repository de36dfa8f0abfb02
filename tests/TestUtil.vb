Imports System.Reflection

''' <summary>
''' What the tests share: calling the program's private members, a working folder of its own for
''' each test, and answering the message boxes the program shows.
''' </summary>
Public Module TestUtil

    Public Function CallPrivate(ByVal obj As Object, ByVal name As String, ByVal ParamArray args() As Object) As Object
        Dim m As MethodInfo = obj.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Try
            Return m.Invoke(obj, args)
        Catch ex As TargetInvocationException
            Throw ex.InnerException
        End Try
    End Function

    Public Function GetPrivate(ByVal obj As Object, ByVal name As String) As Object
        Return obj.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(obj)
    End Function

    ''' <summary>A new empty folder, made the working folder, inside a parent folder of its own
    ''' (the program also writes beside its working folder).</summary>
    Public Function NewWorkDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "fenmetix-" & Guid.NewGuid().ToString("N"), "work")
        Directory.CreateDirectory(d)
        Directory.SetCurrentDirectory(d)
        Return d
    End Function

    ''' <summary>The checkout's top folder, which holds stubs/.</summary>
    Public Function RepoRoot() As String
        Dim d As String = Path.GetDirectoryName(GetType(BoardLink).Assembly.Location)
        While Not Directory.Exists(Path.Combine(d, "stubs", "board"))
            d = Path.GetDirectoryName(d.TrimEnd(Path.DirectorySeparatorChar))
        End While
        Return d
    End Function

    ''' <summary>
    ''' The board stand-in (or, given a command, that program in its place, e.g. one that never
    ''' answers) on the link COM&lt;n&gt; of the working folder, in a process group of its own that
    ''' Dispose ends.
    ''' </summary>
    Public Class BoardLink
        Implements IDisposable
        Private ReadOnly m_Process As Process

        Public Sub New(ByVal iPort As Integer, ByVal sSettings As String, Optional ByVal sSilentCommand As String = Nothing)
            Dim sLink As String = Path.Combine(CurDir(), "COM" & iPort)
            Dim sArgs As String = If(sSilentCommand Is Nothing,
                "bash " & Path.Combine(RepoRoot(), "stubs", "board", "board.sh") & " " & CurDir() & " " & iPort & " " & sSettings,
                "socat PTY,link=" & sLink & ",raw,echo=0 SYSTEM:""" & sSilentCommand & """")
            m_Process = Process.Start(New ProcessStartInfo("setsid", sArgs) With {.UseShellExecute = False})
            Dim t As Integer = Environment.TickCount
            While Not File.Exists(sLink) AndAlso Environment.TickCount - t < 30000
                Threading.Thread.Sleep(100)
            End While
            Threading.Thread.Sleep(300)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Process.Start("kill", "-- -" & m_Process.Id).WaitForExit()
        End Sub
    End Class

    ''' <summary>
    ''' The forms and the port object as Main makes them, on COM&lt;n&gt; of the working folder with
    ''' a single RS232 board (address 0, as the address check finds it).
    ''' </summary>
    Public Function NewStation(ByVal iPort As Integer) As FrmELRELIO_WIM_AXLES
        m_CommPort = New COMport_DirectUSB
        m_CommPort.sPortType = "COM"
        iBaudRateCur = 115200
        SerialPortAddr0_FLag = True
        sShortPortName = "SCI port COM" & iPort
        F_Splash = New FrmSplash
        F_SEL_PRT = New frmInitELRELIOPort
        MasterForm = New FrmELRELIO_WIM_AXLES
        MasterForm.m_ELRELIOPort = iPort
        Return MasterForm
    End Function

    ''' <summary>
    ''' Answers every message box shown while it is set up: the button whose text is Answer is
    ''' clicked, and each box's text is kept in Texts.
    ''' </summary>
    Public Class DialogAnswerer
        Implements IDisposable
        Public Answer As String = "OK"
        Public ReadOnly Texts As New List(Of String)
        Private WithEvents m_Timer As New Timer With {.Interval = 50, .Enabled = True}

        Public Sub New(Optional ByVal sAnswer As String = "OK")
            Answer = sAnswer
        End Sub

        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_Timer.Tick
            For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                If f.GetType().Name <> "MessageBoxForm" OrElse Not f.Visible Then Continue For
                Dim fi As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
                Texts.Add(If(fi Is Nothing, f.Text, CStr(fi.GetValue(f))))
                For Each b As Button In f.Controls.OfType(Of Button)()
                    If b.Text.Replace("&", "") = Answer Then b.PerformClick() : Exit For
                Next
            Next
        End Sub

        Public Function AllText() As String
            Return String.Join(vbLf, Texts)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            m_Timer.Dispose()
        End Sub
    End Class

End Module
