''' <summary>
''' The board over the serial link, played by the board stand-in: the board taken, its registers
''' and weight read, a silent port refused.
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
        Using board As New BoardLink(5, "--reg 25=abc --reg 23=64")
            Dim frm As FrmELRELIO_WIM_AXLES = NewStation(5)
            Dim sResponse As String = ""
            frm.Read_ELRELIO_WIM("R23" & vbCr, frm.txtFilter1, "0", sResponse, "32")
            Assert.Equal("64", frm.txtFilter1.Text)
            Assert.Equal(Color.White, frm.txtFilter1.BackColor)
            frm.Read_ELRELIO_WIM("R25" & vbCr, frm.txtDecimator, "0", sResponse, "10")
            Assert.Equal("10", frm.txtDecimator.Text)
            Assert.Equal(Color.Yellow, frm.txtDecimator.BackColor)
            Assert.Equal(Color.Red, frm.txtDecimator.ForeColor)
        End Using
    End Sub

    <Fact>
    Public Sub SilentPortIsRefused()
        NewWorkDir()
        Using silent As New BoardLink(6, "", "cat >/dev/null"), answer As New DialogAnswerer
            Dim frm As FrmELRELIO_WIM_AXLES = NewStation(6)
            Assert.False(frm.Is_ELRELIO_Port(6))
            Assert.Contains("Could not open 6 port", answer.AllText())
        End Using
    End Sub

End Class
