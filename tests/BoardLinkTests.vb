''' <summary>
''' The board over the serial link, played by the board stand-in: the board taken, its registers
''' and weight read, a short reply read again, a silent port refused, parameters saved to the board.
''' </summary>
Public Class BoardLinkTests

    <Fact>
    Public Sub BoardIsTakenAndItsUnitAndWeightRead()
        NewWorkDir()
        Using board As New BoardLink(5, "--weight 123.45"), answer As New DialogAnswerer
            Dim frm As FrmELRELIO_WIM_AXLES = NewStation(5)
            Assert.True(frm.Is_ELRELIO_Port(5))
            Assert.Equal("ELRELIO-WIM/V3.1193", GetPrivate(frm, "sCard_version"))
            Assert.Equal(9, CallPrivate(frm, "Test_1st_Char", "E"))

            CallPrivate(frm, "Read_Wim_Parameters")
            Assert.Equal("kg", frm.LbLUnit.Text)
            m_CommPort.Open(5, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            CallPrivate(frm, "Get_Current_Weight")
            Assert.Equal("123.45", frm.DLED_CurWGT.Text.Trim())
            ' No dialog came up anywhere in the run.
            Assert.Equal(0, answer.Texts.Count)
        End Using
    End Sub

    <Fact>
    Public Sub WeightIsFormattedInStepsOfTenAndTwenty()
        NewWorkDir()
        Init_Resolution()
        Dim frm As New FrmELRELIO_WIM_AXLES
        ' Resolution indexes 13 and 14: 10 and 20.
        Assert.Equal("1230", CallPrivate(frm, "Get_WeightInReosolutionFormat", 1234.0F, CByte(13)))
        Assert.Equal("1240", CallPrivate(frm, "Get_WeightInReosolutionFormat", 1234.0F, CByte(14)))
    End Sub

    <Fact>
    Public Sub BadRegisterValueIsShownAsItsDefault()
        NewWorkDir()
        Using board As New BoardLink(5, "--reg 25=abc --reg 23=64 --reg 5=20")
            Dim frm As FrmELRELIO_WIM_AXLES = NewStation(5)
            Dim sResponse As String = ""
            frm.Read_ELRELIO_WIM("R23" & vbCr, frm.txtFilter1, "0", sResponse, "32")
            Assert.Equal("64", frm.txtFilter1.Text)
            Assert.Equal(Color.White, frm.txtFilter1.BackColor)
            ' "abc" cannot stand as a decimator value, so the default passed in, 10, is shown,
            ' with a yellow background and red text.
            frm.Read_ELRELIO_WIM("R25" & vbCr, frm.txtDecimator, "0", sResponse, "10")
            Assert.Equal("10", frm.txtDecimator.Text)
            Assert.Equal(Color.Yellow, frm.txtDecimator.BackColor)
            Assert.Equal(Color.Red, frm.txtDecimator.ForeColor)
            ' Resolution index 20 lies past 17: the default index 11, resolution 2, is taken.
            CallPrivate(frm, "Read_Wim_Parameters")
            Assert.Equal(2.0F, GetPrivate(frm, "fResolution"))
        End Using
    End Sub

    <Fact>
    Public Sub WeightReplyWithoutCRIsNotShown()
        NewWorkDir()
        ' A board whose "?" reply ends with a line feed instead of its CR.
        File.WriteAllText("reply.txt", "1.234500e+02" & vbLf)
        ' The board here is a shell command: it throws away the first byte it gets, sends the
        ' reply ending in a line feed, then swallows everything else, so no CR ever comes.
        Using board As New BoardLink(5, "", "head -c1 >/dev/null; cat reply.txt; cat >/dev/null")
            Dim frm As FrmELRELIO_WIM_AXLES = NewStation(5)
            Dim sShown As String = frm.DLED_CurWGT.Text
            m_CommPort.Open(5, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            ' The read runs on a background thread joined with a 10 s limit, so a read that waits
            ' forever for the CR fails the test instead of hanging it.
            Dim t As New Threading.Thread(Sub() CallPrivate(frm, "Get_Current_Weight")) With {.IsBackground = True}
            t.Start()
            Assert.True(t.Join(10000), "Get_Current_Weight did not return")
            m_CommPort.Close()
            ' The display keeps what it showed before the read.
            Assert.Equal(sShown, frm.DLED_CurWGT.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PollingAPortThatCannotBeOpenedIsReported()
        NewWorkDir()
        Using answer As New DialogAnswerer
            ' No COM7 in the working folder.
            Dim frm As FrmELRELIO_WIM_AXLES = NewStation(7)
            ' Polling a port that cannot be opened raises exactly one dialog.
            CallPrivate(frm, "do_A2D_WGT")
            Assert.Single(answer.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub ShortReplyIsReadAgainThenReported()
        NewWorkDir()
        ' A board that echoes the register number without its value.
        Using board As New BoardLink(6, "", "stdbuf -o0 tr -d R"), answer As New DialogAnswerer
            Dim frm As FrmELRELIO_WIM_AXLES = NewStation(6)
            Dim sResponse As String = ""
            ' tr deletes each R, so "R1040" and its CR come back as "1040" and a CR: the echo with
            ' no value after it.
            frm.Read_ELRELIO_WIM("R1040" & vbCr, frm.LBLWork, "0", sResponse, "5")
            Assert.Contains("Error reading", answer.AllText())
        End Using
    End Sub

    <Fact>
    Public Sub SilentPortIsRefused()
        NewWorkDir()
        ' This command reads everything and writes nothing back, so every probe of the port goes
        ' unanswered.
        Using silent As New BoardLink(6, "", "cat >/dev/null"), answer As New DialogAnswerer
            Dim frm As FrmELRELIO_WIM_AXLES = NewStation(6)
            Assert.False(frm.Is_ELRELIO_Port(6))
            Assert.Contains("Could not open 6 port", answer.AllText())
        End Using
    End Sub

    <Fact>
    Public Sub SaveToBoardKeepsCowModeResetAndWritesStartByPC()
        NewWorkDir()
        Using board As New BoardLink(5, ""), answer As New DialogAnswerer
            Dim frm As FrmELRELIO_WIM_AXLES = NewStation(5)
            Dim sResponse As String = ""
            CallPrivate(frm, "Read_Wim_Parameters")
            ' Auto-zero is on (1047 = 1): saving leaves cow-mode-starts-by-reset (1074 = 0) as it is.
            CallPrivate(frm, "SaveToBord_WIM_Parameters")
            frm.Read_ELRELIO_WIM("R1074" & vbCr, frm.LBLWork, "0", sResponse, "1")
            Assert.Equal("0", frm.LBLWork.Text)
            ' Start by PC only (1084 = 1) turned off goes to the board with the fill parameters.
            frm.GetType().GetField("iStart_by_PC_only_PC", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frm, 0)
            frm.SaveToBord_FILL_Parameters(0)
            frm.Read_ELRELIO_WIM("R1084" & vbCr, frm.LBLWork, "0", sResponse, "1")
            Assert.Equal("0", frm.LBLWork.Text)
        End Using
    End Sub

End Class
