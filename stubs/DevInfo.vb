' Stand-in for DevInfo, the Windows device-manager wrapper the port window calls. Here the
' machine's serial ports are the entries named COM<n> in the program's working folder (each a
' link to a device, as the board stand-in makes them): COM1..COM4 are listed as
' "Communications Port (COM<n>)", higher numbers as "USB Serial Port (COM<n>)".
Imports System.IO
Imports System.Text

Namespace DevInfo

    Public Class DeviceInfo
        ''' <summary>Puts the friendly name of device number Index of the class into DeviceList:
        ''' 0 when found, -1 past the last one.</summary>
        Public Shared Function EnumerateDevices(ByVal Index As UInt32, ByVal ClassName As String, ByVal DeviceList As StringBuilder) As Int32
            DeviceList.Length = 0
            If ClassName <> "Ports" Then Return -1
            Dim ports As New Collections.Generic.List(Of Integer)
            For Each f As String In Directory.GetFileSystemEntries(Directory.GetCurrentDirectory(), "COM*")
                Dim n As Integer
                If Integer.TryParse(Path.GetFileName(f).Substring(3), n) Then ports.Add(n)
            Next
            ports.Sort()
            If Index >= ports.Count Then Return -1
            Dim p As Integer = ports(CInt(Index))
            DeviceList.Append(If(p <= 4, "Communications Port", "USB Serial Port") & " (COM" & p & ")")
            Return 0
        End Function
    End Class

    Namespace DevClasses
        Public Class ClassInfo
            ''' <summary>Puts the name and description of class number Index into the builders:
            ''' here only the "Ports" class is known; -1 past it.</summary>
            Public Shared Function EnumerateClasses(ByVal Index As UInt32, ByVal ClassList As StringBuilder, ByVal ClassDescription As StringBuilder, ByRef Connected As Boolean) As Int32
                ClassList.Length = 0
                ClassDescription.Length = 0
                If Index <> 0 Then Return -1
                ClassList.Append("Ports")
                ClassDescription.Append("Ports (COM & LPT)")
                Connected = True
                Return 0
            End Function
        End Class
    End Namespace

End Namespace
