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
