' Stand-in for the ELRELIO-WIM board: plays the board on standard input/output, raw bytes, the
' serial protocol of design.md section 5 as the program's code uses it. board.sh joins it to a
' pseudo-terminal with socat. Settings (all optional):
'   --weight <w>          weight on the scale ("?"), for every card
'   --weights <w1,w2,..>  weight of each card of --cards, in the same order
'   --version <text>      "V" reply in general mode (default ELRELIO-WIM/V3.1193, no CR)
'   --train <file>        axles sent in each Wim-mode run, one a line: weight speed(km/h) distance(mm)
'   --input <status>      "I" reply (default 0000)
'   --cards <a,b,..>      RS485 bus with these card addresses (default: one RS232 board, address 1)
'   --reg <n>=<value>     register n of every card (repeatable)
'   --start <ms>          wait from "w" to the first axle (default 2000)
'   --gap <ms>            wait between axles (default 500: the program adds an axle to its wagon weights
'                         on the next read that finds nothing, so closer axles make them lag)
Option Strict Off
Imports System
Imports System.IO
Imports System.Threading
Imports System.Globalization
Imports System.Collections.Generic

Module Board

    Class Card
        Public Addr As Integer
        Public Weight As Double
        Public Tare As Double
        Public Regs As New Dictionary(Of Integer, String)
    End Class

    Private Cards As New List(Of Card)
    Private Active As Card
    Private Bus As Boolean
    Private sVersion As String = "ELRELIO-WIM/V3.1193"
    Private sInput As String = "0000"
    Private sTrainFile As String = ""
    Private iStartMs As Integer = 2000
    Private iGapMs As Integer = 500
    Private Const ciExitDelay As Integer = 400
    Private WimMode As Boolean
    Private RunId As Integer
    Private fSum As Double
    Private OutS As Stream
    Private Rnd As New Random()
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

    ' Register values at start, each inside the range the program checks.
    Private ReadOnly DefaultRegs As String = "2=1 5=4 6=1000 7=0.01 23=32 24=16 25=10 1039=0 1040=4 1041=0 1042=105 " &
        "1047=1 1048=-10 1049=15 1050=4 1074=0 1081=1 1082=1 1084=1 1095=2 1201=10 1202=10 1204=10 1205=10 " &
        "1206=10 1207=10 1208=30 1209=5 1210=1 1211=30"

    Sub Main(ByVal args() As String)
        Dim weights As New List(Of Double)
        Dim addrs As New List(Of Integer)
        Dim regs As New List(Of String)(DefaultRegs.Split(" "c))
        Dim i As Integer = 0
        Try
            While i < args.Length - 1
                Dim v As String = args(i + 1)
                Select Case args(i)
                    Case "--weight" : weights.Clear() : weights.Add(Double.Parse(v, Inv))
                    Case "--weights" : weights.Clear() : For Each s In v.Split(","c) : weights.Add(Double.Parse(s, Inv)) : Next
                    Case "--version" : sVersion = v
                    Case "--train" : sTrainFile = v
                    Case "--input" : sInput = v
                    Case "--cards" : Bus = True : For Each s In v.Split(","c) : addrs.Add(CInt(s)) : Next
                    Case "--reg" : regs.Add(v)
                    Case "--start" : iStartMs = CInt(v)
                    Case "--gap" : iGapMs = CInt(v)
                    Case Else : Throw New Exception("unknown setting " & args(i))
                End Select
                i += 2
            End While
            If i < args.Length Then Throw New Exception("setting without value " & args(i))
        Catch ex As Exception
            Console.Error.WriteLine("Board: " & ex.Message)
            Environment.Exit(2)
        End Try
        If addrs.Count = 0 Then addrs.Add(1)
        If weights.Count = 0 Then weights.Add(0)
        For i = 0 To addrs.Count - 1
            Dim k As New Card
            k.Addr = addrs(i)
            k.Weight = weights(Math.Min(i, weights.Count - 1))
            k.Regs(301) = k.Addr.ToString()
            For Each r In regs
                Dim p As Integer = r.IndexOf("="c)
                k.Regs(CInt(r.Substring(0, p))) = r.Substring(p + 1)
            Next
            Cards.Add(k)
        Next
        Active = Cards(0)

        Dim InS As Stream = Console.OpenStandardInput()
        OutS = Console.OpenStandardOutput()
        ' R, W and : commands run to a CR and may come in pieces (the program sends their first
        ' character alone); after a "W<reg>" line the next line is the value. Any other byte acts at
        ' once.
        Dim sLine As String = Nothing
        Dim wReg As Integer = -1
        Dim buf(0) As Byte
        While InS.Read(buf, 0, 1) = 1
            Dim ch As Char = ChrW(buf(0))
            If sLine IsNot Nothing Then
                If ch = vbCr Then
                    Do_Line(sLine, wReg)
                    sLine = Nothing
                ElseIf ch <> vbLf Then
                    sLine &= ch
                End If
            ElseIf "RW:".IndexOf(ch) >= 0 Then
                sLine = ch
            ElseIf wReg >= 0 AndAlso "V<?xwt(SIOn".IndexOf(ch) < 0 AndAlso ch <> vbCr AndAlso ch <> vbLf Then
                sLine = "=" & ch
            ElseIf ch <> vbCr AndAlso ch <> vbLf Then
                wReg = -1
                Do_Char(ch)
            End If
        End While
    End Sub

    Private Sub Say(ByVal s As String)
        SyncLock OutS
            Dim b() As Byte = Text.Encoding.GetEncoding(28591).GetBytes(s)
            OutS.Write(b, 0, b.Length)
            OutS.Flush()
        End SyncLock
    End Sub

    Private Function Reg(ByVal n As Integer) As String
        If Active.Regs.ContainsKey(n) Then Return Active.Regs(n)
        Return "0"
    End Function

    Private Sub Do_Line(ByVal s As String, ByRef wReg As Integer)
        Dim arg As String = s.Substring(1)
        Dim n As Integer
        If s(0) = ":"c Then
            If Not Integer.TryParse(arg, n) Then Exit Sub
            If n = 999 Then
                If Not Bus Then Say("00 OK")
                If Bus Then
                    For Each k In Cards
                        Say("*" & k.Addr)
                    Next
                End If
            ElseIf Bus Then
                For Each k In Cards
                    If k.Addr = n Then
                        Active = k
                        Say("^" & n & "!" & n)
                    End If
                Next
            End If
            Exit Sub
        End If
        If WimMode Then
            Say("Wim-mode" & vbCrLf)
            Exit Sub
        End If
        Select Case s(0)
            Case "R"c
                Integer.TryParse(arg, n)
                Say(arg & vbCr & Reg(n) & vbCr)
            Case "W"c
                If Integer.TryParse(arg, wReg) Then Say(arg & vbCr) Else wReg = -1
            Case "="c
                Active.Regs(wReg) = arg
                Say(arg & vbCr & "OK" & vbCr)
                wReg = -1
        End Select
    End Sub

    Private Sub Do_Char(ByVal ch As Char)
        Select Case ch
            Case "V"c
                If WimMode Then Say("Wim-mode" & vbCrLf) Else Say(sVersion)
            Case "<"c
                If Not WimMode Then Say(Get_A2D())
            Case "?"c
                If WimMode Then
                    Say("Wim-mode" & vbCrLf)
                Else
                    Say((Active.Weight - Active.Tare).ToString("0.000000e+00", Inv) & vbCr)
                End If
            Case "x"c
                If WimMode Then Do_EndRun() Else Say("x" & vbCr)
            Case "w"c
                If Not WimMode Then Do_StartRun()
            Case "("c
                Dim r40 As Integer
                Integer.TryParse(Reg(1040), r40)
                If WimMode AndAlso (r40 And 4) = 4 Then Say("(")
            Case "t"c
                If Not WimMode Then Active.Tare = Active.Weight
            Case "S"c
                SyncLock OutS
                    WimMode = False
                    RunId += 1
                End SyncLock
                Active.Tare = 0
            Case "I"c
                ' Cards below 3.09 answer "I" in Wim-mode with "OK:)" (Is_GetResultsImmediately_on).
                If WimMode Then Say("OK:)") Else Say(sInput & vbCr)
            Case "O"c
                Say("0000" & vbCr)
            Case "n"c
                Say("#" & Active.Addr & vbCr)
        End Select
    End Sub

    ''' <summary>
    ''' Raw A/D counts, 8 characters: zero (register 6) + weight / gain (register 7, weight per
    ''' count), a few counts of noise, clipped to the 24-bit range.
    ''' </summary>
    Private Function Get_A2D() As String
        Dim fGain As Double = Val(Reg(7))
        Dim fCounts As Double = Val(Reg(6))
        If fGain > 0 Then fCounts += Active.Weight / fGain
        Dim n As Long = CLng(Math.Max(-8388607, Math.Min(8388607, fCounts))) + Rnd.Next(-2, 3)
        Return n.ToString("00000000;-0000000")
    End Function

    Private Sub Do_StartRun()
        Dim id As Integer
        SyncLock OutS
            WimMode = True
            fSum = 0
            RunId += 1
            id = RunId
        End SyncLock
        If sTrainFile = "" OrElse Not File.Exists(sTrainFile) Then Exit Sub
        Dim t As New Thread(Sub() Send_Train(id))
        t.IsBackground = True
        t.Start()
    End Sub

    Private Sub Send_Train(ByVal id As Integer)
        Dim n As Integer = 0
        Thread.Sleep(iStartMs)
        For Each sAxle In File.ReadAllLines(sTrainFile)
            Dim f() As String = sAxle.Split(New Char() {" "c, ","c, ";"c, vbTab}, StringSplitOptions.RemoveEmptyEntries)
            Dim w As Double
            If f.Length < 3 OrElse Not Double.TryParse(f(0), NumberStyles.Float, Inv, w) Then Continue For
            SyncLock OutS
                If id <> RunId Then Exit Sub
                n += 1
                fSum += w
                ' The weight right-aligned in a field of 10, so that the program can put the
                ' corrected weight in its place and keep the line's width.
                Say("#" & n & " " & f(0).PadLeft(10) & " " & f(1) & " " & f(2) & vbCrLf)
            End SyncLock
            Thread.Sleep(iGapMs)
        Next
    End Sub

    Private Sub Do_EndRun()
        SyncLock OutS
            WimMode = False
            RunId += 1
            Say("Total sum " & fSum.ToString(Inv) & vbCrLf)
        End SyncLock
        Dim t As New Thread(Sub()
                                Thread.Sleep(ciExitDelay)
                                Say(vbCrLf & "Exit from WIM-mode" & vbCrLf)
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub

End Module
