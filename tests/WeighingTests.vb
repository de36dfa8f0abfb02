Imports System.Diagnostics
Imports System.Reflection
Imports System.Text.RegularExpressions

''' <summary>
''' Weighing runs and their files: a train run against the board stand-in, the reports built from
''' the axles (train, unexpected axle count, truck) and the axles file with its Save As copy.
''' </summary>
Public Class WeighingTests

    Private Shared Sub SetField(ByVal obj As Object, ByVal name As String, ByVal value As Object)
        obj.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(obj, value)
    End Sub

    Private Shared Function Ctl(ByVal frm As Form, ByVal name As String) As Object
        Return frm.Controls.Find(name, True)(0)
    End Function

    ''' <summary>The figures after "Gross:" in a report, in order.</summary>
    Private Shared Function Gross(ByVal s As String) As String
        Return String.Join(" ", Regex.Matches(s, "Gross:\s*([\d.]+)").Cast(Of Match)().Select(Function(m) m.Groups(1).Value))
    End Function

    ''' <summary>The main form, its axle counts (locomotive, per wagon, after wagons) and operator
    ''' chosen as a user does, its data folders made beside the working folder.</summary>
    Private Shared Function NewForm(ByVal ParamArray counts() As String) As FrmELRELIO_WIM_AXLES
        Dim frm As New FrmELRELIO_WIM_AXLES
        Dim names() As String = {"cbxLocomotiveNumberOfAxles", "cbxNumberOfAxlesPerWagon", "cbxLastWagonNumberOfAxles", "cbxOperatorName"}
        For i As Integer = 0 To 3
            Dim cbx As ComboBox = Ctl(frm, names(i))
            cbx.Items.AddRange({"N/A", If(i < 3, counts(i), "Operator1")})
            cbx.SelectedItem = If(i < 3, counts(i), "Operator1")
        Next
        Ctl(frm, "ChkGetReportImmediately").Checked = True
        CallPrivate(frm, "Do_DATA_Folders")
        Return frm
    End Function

    <Fact>
    Public Sub TrainRunGivesCorrectedWagonWeightsAxlesFileAndReport()
        Dim work As String = NewWorkDir()
        ' weight, speed, distance; 3 locomotive axles, a wagon of 3, 2 end axles
        File.WriteAllLines("train.txt", {"4000 10 0", "4100 10 2500", "3000 30 6000", "3010 30 2500",
                                         "2000 20 6000", "2020 20 2500", "1000 40 6000", "1003 40 2500"})
        ' Register 5 = 12: resolution 5 kg.
        Dim board As New BoardLink(3, "--train " & Path.Combine(work, "train.txt") & " --reg 5=12")
        Try
            Dim frm As FrmELRELIO_WIM_AXLES = NewForm("3", "3", "2")
            MasterForm = frm
            ErrorHiControl = Ctl(frm, "LBLWork") : ErrorLoControl = ErrorHiControl
            SetField(frm, "m_ELRELIOPort", 3)
            m_CommPort = New COMport_DirectUSB
            m_CommPort.Open(3, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            ' Wait until the board answers, then drop the answers to the asks while it started.
            For i As Integer = 1 To 30
                m_CommPort.Write("V")
                Try
                    If m_CommPort.Read(19) = 19 Then Exit For
                Catch ex As Exception ' Read Error: Timeout error
                End Try
            Next
            Threading.Thread.Sleep(300)
            m_CommPort.ClearInputBuffer()
            CallPrivate(frm, "Read_Wim_Parameters")
            CallPrivate(frm, "Read_FILL_Parameters")
            ' Direction factor 1.1 (right to left), speed 30 km/h weighs 1.2 in the table.
            Ctl(frm, "txt_RTL_CorrectionFactor").Text = "1.1"
            Ctl(frm, "RB_RightToLeft").Checked = True
            CallPrivate(frm, "Show_DirectionFactor")
            CFT_fSpeed_CorFacTab = {0, 10, 20, 30, 40, 50}
            CFT_fCorrFact_CorFacTab = {0, 1, 1, 1.2, 1, 1}
            Flag_ChkActivate = True
            Ctl(frm, "txtAutoStop").Text = "1"
            SetField(frm, "Activated_form_Flag", True)
            frm.Show()

            ' Two runs of the same train in a row on the same form.
            For iRun As Integer = 1 To 2
                ' The user clicks Start once it is enabled; the loop is left once the run has stopped itself.
                Dim btnStart As Button = Ctl(frm, "btnStartEnd_Train")
                Dim bClicked As Boolean = False
                Dim t0 As Date = Now
                Dim tmr As New Timer With {.Interval = 300, .Enabled = True}
                AddHandler tmr.Tick, Sub()
                                         tmr.Enabled = False
                                         If Not bClicked Then
                                             If btnStart.Enabled Then bClicked = True : btnStart.PerformClick()
                                         ElseIf Not Start_Train_Flag OrElse (Now - t0).TotalSeconds > 40 Then
                                             SetField(frm, "A2D_WGT_Flag", False)
                                             Start_Train_Flag = False
                                             Return
                                         End If
                                         tmr.Enabled = True
                                     End Sub
                Using answer As New DialogAnswerer
                    CallPrivate(frm, "do_A2D_WGT")
                    Assert.Empty(answer.Texts)
                End Using

                ' 4000*1.1 = 4400, 3010*1.1*1.2 = 3973.2 -> 3975, 2020*1.1 = 2222 -> 2220, 1003*1.1 = 1103.3 -> 1105
                Dim sFile As String = Directory.GetFiles(Path.Combine(work, "..", "WIM-DATA", "AXLES"), "Axles_*.txt").OrderBy(Function(f) File.GetLastWriteTime(f)).Last()
                Assert.Equal("4400 4510 3960 3975 2200 2220 1100 1105",
                             String.Join(" ", Regex.Matches(File.ReadAllText(sFile), "#\d+ +(\d+)").Cast(Of Match)().Select(Function(m) m.Groups(1).Value)))
                Assert.Equal("Last RAW ELRELIO-WIM-TRAIN REPORT was saved to " & Path.GetFullPath(sFile), Ctl(frm, "StatusBarTrain").Text)

                ' Locomotive, wagon 1, end of train (fewer axles than a wagon); average speed 25 km/h.
                Dim sReport As String = Ctl(GetPrivate(frm, "FrmPrint_Report"), "txtResults").Text
                Assert.Equal("12870 8395 2205", Gross(sReport))
                Assert.Contains("Average train speed: 25.00 km/h", sReport)
            Next
            ' The same from the saved axles, as a report from a file makes it.
            CallPrivate(frm, "Do_Report_String_3")
            Assert.Equal("12870 8395 2205", Gross(GetPrivate(frm, "TxtResults_Text")))
        Finally
            board.Dispose()
            Flag_ChkActivate = False
            If m_CommPort IsNot Nothing Then m_CommPort.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AxleLineShowsCorrectedWeightOnItsOwnStep()
        NewWorkDir()
        ' A board that answers the first byte with one axle line, its fields one space apart.
        File.WriteAllText("axle.txt", "#1 15 15 0" & vbCrLf)
        Using board As New BoardLink(3, "", "head -c1 >/dev/null; cat axle.txt; cat >/dev/null"), answer As New DialogAnswerer
            Dim frm As FrmELRELIO_WIM_AXLES = NewForm("3", "3", "2")
            SetField(frm, "m_ELRELIOPort", 3)
            m_CommPort = New COMport_DirectUSB
            ' Resolution 0.5 with factor 1, direction factor 1.1: 15 * 1.1 = 16.5, an odd step; the
            ' speed 15 stays.
            SetField(frm, "fResolution", 0.5F)
            SetField(frm, "fResolution_factor", 1.0F)
            SetField(frm, "gsCurResolutionFormat", "0.0")
            SetField(frm, "fCurrDirectionFactor", 1.1F)
            Start_Train_Flag = True
            ' The run's "w" once the port is open, then the end of the run.
            Dim iTick As Integer = 0
            Dim tmr As New Timer With {.Interval = 1500, .Enabled = True}
            AddHandler tmr.Tick, Sub()
                                     iTick += 1
                                     If iTick = 1 Then
                                         m_CommPort.WriteCOM("w")
                                     Else
                                         tmr.Enabled = False
                                         Start_Train_Flag = False
                                         SetField(frm, "A2D_WGT_Flag", False)
                                     End If
                                 End Sub
            CallPrivate(frm, "do_A2D_WGT")
            tmr.Dispose()
            Assert.Equal("#1 16.5 15 0", Ctl(frm, "TxtGetText").Text.Trim())
            Assert.Empty(answer.Texts)
        End Using
    End Sub

    ''' <summary>A form about to start a run on COM3 (card version 3.1193, no weight), its port open
    ''' to a board played by the shell script given (its link handed back in board).</summary>
    Private Shared Function NewStartForm(ByVal sBoardScript As String, ByRef board As BoardLink) As FrmELRELIO_WIM_AXLES
        File.WriteAllText("board.sh", sBoardScript)
        board = New BoardLink(3, "", "bash " & Path.Combine(CurDir(), "board.sh"))
        Dim frm As FrmELRELIO_WIM_AXLES = NewForm("3", "3", "2")
        SetField(frm, "fCard_version", 3.1193F)
        Ctl(frm, "DLED_CurWGT").Text = "0"
        m_CommPort = New COMport_DirectUSB
        m_CommPort.Open(3, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
        Return frm
    End Function

    <Fact>
    Public Sub ShortReplyToStartIsNotTakenForWimMode()
        NewWorkDir()
        Dim board As BoardLink = Nothing
        Try
            ' A board whose first answer to "V" is short ("OK"), every later one "Wim-mode"; "(" echoed.
            Dim frm As FrmELRELIO_WIM_AXLES = NewStartForm("n=0; while IFS= read -r -n1 -d '' c; do case ""$c"" in V) n=$((n+1)); " &
                "if [ $n -lt 2 ]; then printf 'OK\r'; else printf 'Wim-mode\r\n'; fi;; '(') printf '(';; esac; done", board)
            CallPrivate(frm, "DoStartTrain")
            ' Start is asked again and the run starts in Wim-mode.
            Assert.Equal("WIM Wait...", Ctl(frm, "mtrxTrainIsRunnig").Text)
            Assert.Equal("Stop", Ctl(frm, "btnStartEnd_Train").Text)
        Finally
            If board IsNot Nothing Then board.Dispose()
            Start_Train_Flag = False
            If m_CommPort IsNot Nothing Then m_CommPort.Close()
        End Try
    End Sub

    <Fact>
    Public Sub StartThatKeepsTimingOutEndsAfterTheRetryLimit()
        Dim work As String = NewWorkDir()
        ' A board that echoes "(" (get results immediately on) and leaves "V" unanswered; only after
        ' 40 s, so that a start that never gives up still ends the test, does it answer "Wim-mode".
        Dim sLate As String = Path.Combine(work, "late")
        Dim board As BoardLink = Nothing
        Dim late As New Threading.Timer(Sub() File.WriteAllText(sLate, ""), Nothing, 40000, Threading.Timeout.Infinite)
        ' The limit's message ends the application; the test leaves it by an exception instead.
        Dim answer As New DialogAnswerer("-")
        Dim tmr As New Timer With {.Interval = 200, .Enabled = True}
        AddHandler tmr.Tick, Sub()
                                 If answer.Texts.Count = 0 Then Return
                                 tmr.Enabled = False
                                 Throw New OperationCanceledException()
                             End Sub
        Try
            Dim frm As FrmELRELIO_WIM_AXLES = NewStartForm("while IFS= read -r -n1 -d '' c; do case ""$c"" in V) [ -f " & sLate & " ] && " &
                "printf 'Wim-mode\r\n';; '(') printf '(';; esac; done", board)
            Assert.Throws(Of OperationCanceledException)(Sub() CallPrivate(frm, "DoStartTrain"))
            Assert.StartsWith("Board does not respond to Wim-mode.", answer.AllText())
        Finally
            tmr.Dispose()
            answer.Dispose()
            late.Dispose()
            For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                f.Close()
            Next
            If board IsNot Nothing Then board.Dispose()
            Start_Train_Flag = False
            If m_CommPort IsNot Nothing Then m_CommPort.Close()
        End Try
    End Sub

    <Fact>
    Public Sub AxleCountThatDoesNotFitOrAxleLineCutShortGivesErrorReport()
        NewWorkDir()
        Dim frm As FrmELRELIO_WIM_AXLES = NewForm("4", "4", "4")
        Using answer As New DialogAnswerer
            ' 14 axles leave 6 for wagons of 4; 9 axles leave 1.
            For Each n As Integer In {14, 9}
                SetField(frm, "sWimGeneralString_N_W_S_d", String.Concat(Enumerable.Range(1, n).Select(Function(i) "#" & i & " 1000 20 0" & vbCrLf)))
                CallPrivate(frm, "Do_Report_String_3")
                Dim s As String = GetPrivate(frm, "TxtResults_Text")
                Assert.StartsWith("*****  ERROR  *****" & vbCrLf & "Unexpected no. of axles.", s)
                Assert.Contains("#" & n & " 1000 20 0", s)
                Assert.DoesNotContain("Gross", s)
            Next
            Assert.Equal(2, answer.Texts.Where(Function(t) t.StartsWith("Unexpected no. of axles.")).Count())
        End Using
        ' An axle line without its distance gives an error, not the report made before it.
        SetField(frm, "sWimGeneralString_N_W_S_d", "#1 1000 20" & vbCrLf)
        CallPrivate(frm, "Do_Report_String_3")
        Assert.StartsWith("ERROR" & vbNewLine, GetPrivate(frm, "TxtResults_Text"))
    End Sub

    <Fact>
    Public Sub TruckReportGivesTotalWeightAndAverageSpeed()
        NewWorkDir()
        Dim frm As FrmELRELIO_WIM_AXLES = NewForm("4", "4", "4")
        MasterForm = frm
        Ctl(frm, "RBTruck").Checked = True
        SetField(frm, "gsCurResolutionFormat", "0.00")
        ' The axle lines as the run collects them; each read that finds nothing takes one in.
        SetField(frm, "TotalString", "#1 5000 20 0" & vbCrLf & "#2 7005 25 3000" & vbCrLf & "#3 6500 30 1500" & vbCrLf)
        For i As Integer = 1 To 3
            CallPrivate(frm, "Do_STRU_axleRT_from_AxleStringNew")
        Next
        CallPrivate(frm, "Do_Report_String")
        Dim frmReport As Form = GetPrivate(frm, "FrmPrint_Report")
        Dim s As String = Ctl(frmReport, "txtResults").Text
        frmReport.Close()
        Assert.Contains("TRUCK REPORT", s)
        Assert.Contains("Total Weight:  18505.00", s)
        Assert.Contains("Average speed:    25.00 km/h", s)
        Assert.DoesNotContain("Gross", s)
    End Sub

    <Fact>
    Public Sub AxlesFileIsReadBackAndSaveAsCopyStartsWithItsName()
        NewWorkDir()
        Dim frm As FrmELRELIO_WIM_AXLES = NewForm("4", "2", "6")
        Ctl(frm, "txtTrainID").Text = "T-77"
        Dim sAxles As String = "#1 4400 10 0" & vbCrLf & "#2 4510 10 2500" & vbCrLf
        Ctl(frm, "TxtGetText").Text = sAxles
        CallPrivate(frm, "SaveToFileLastWim_mode_string")
        Dim sFile As String = GetPrivate(frm, "AutoFileName")
        Dim sDir As String = Path.GetDirectoryName(sFile)
        Assert.Equal("AXLES", Path.GetFileName(sDir))
        Assert.Equal(sFile, File.ReadAllLines(sFile)(0))

        ' Save As: the copy's first line is its own name (a doubled separator collapsed).
        CallPrivate(frm, "DoSaveAsWithFileNameCaption", "LastWim_modeResults.txt", sDir & "//Axles_Copy.txt")
        Dim sCopy As String = Path.Combine(sDir, "Axles_Copy.txt")
        Assert.Equal(sCopy, File.ReadAllLines(sCopy)(0))
        Assert.Equal(File.ReadAllLines(sFile).Skip(1), File.ReadAllLines(sCopy).Skip(1))

        ' Read back over other values on the form: the axle lines and the file's parameters.
        For Each name In {"cbxLocomotiveNumberOfAxles", "cbxNumberOfAxlesPerWagon", "cbxLastWagonNumberOfAxles"}
            Ctl(frm, name).SelectedItem = "N/A"
        Next
        Ctl(frm, "txtTrainID").Text = ""
        Assert.Equal(sAxles, CallPrivate(frm, "GetGenWimStringFrom_Axles_File", sCopy))
        Assert.Equal({"4", "2", "6", "T-77"}, {Ctl(frm, "cbxLocomotiveNumberOfAxles").Text, Ctl(frm, "cbxNumberOfAxlesPerWagon").Text,
                                                Ctl(frm, "cbxLastWagonNumberOfAxles").Text, Ctl(frm, "txtTrainID").Text})
        Assert.False(GetPrivate(frm, "TruckFile_Flag"))
    End Sub

End Class
