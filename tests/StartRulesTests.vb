''' <summary>
''' The rules the start rests on: port names, the numbers the parsers take, and the check of the
''' correction factors table.
''' </summary>
Public Class StartRulesTests

    <Fact>
    Public Sub PortNamesGiveTheirNumberAndKind()
        Dim frm As New frmInitELRELIOPort
        ' The shared flag is set before the calls; Is_USB2COM leaves the short name's left part in
        ' a shared field that the checks below read.
        sShortPortName_defined_Flag = True
        ' The digits after COM in parentheses give the number, so COM35 gives 35; an LPT port, or
        ' COM with no digits, gives -1.
        Assert.Equal(35, frm.GetPortNumber_From_Name("USB Serial Port (COM35)"))
        Assert.Equal(-1, frm.GetPortNumber_From_Name("Printer Port (LPT1)"))
        Assert.Equal(-1, frm.GetPortNumber_From_Name("Communications Port (COMx)"))

        ' "Communications Port" counts as SCI and "USB Serial Port" as USB; a Bluetooth serial
        ' link and a printer port return False.
        Assert.True(CallPrivate(frm, "Is_USB2COM", "Communications Port (COM3)"))
        Assert.Equal("SCI port COM", sShortPortNameLeftPart)
        Assert.True(CallPrivate(frm, "Is_USB2COM", "USB Serial Port (COM9)"))
        Assert.Equal("USB port COM", sShortPortNameLeftPart)
        Assert.False(CallPrivate(frm, "Is_USB2COM", "Standard Serial over Bluetooth link (COM5)"))
        Assert.False(CallPrivate(frm, "Is_USB2COM", "ECP Printer Port (LPT1)"))
    End Sub

    <Fact>
    Public Sub ParametersTakeOnlyNumbersWithAPoint()
        Dim frm As New FrmELRELIO_WIM_AXLES
        Dim cbx As New ComboBox
        ' "12" gives 12 and "N/A" gives 0; a comma decimal, an empty text and letters all give -1.
        For Each t In {New With {.Text = "12", .Value = 12}, New With {.Text = "N/A", .Value = 0},
                       New With {.Text = "1,2", .Value = -1}, New With {.Text = "", .Value = -1}, New With {.Text = "x", .Value = -1}}
            cbx.Text = t.Text
            Assert.Equal(t.Value, CallPrivate(frm, "Get_CoboBoxParam", cbx))
        Next
    End Sub

    <Fact>
    Public Sub ChangedCorrectionTableLineIsCaughtAndDefaultRestored()
        NewWorkDir()
        Dim frm As New FrmELRELIO_WIM_AXLES
        Using answer As New DialogAnswerer
            frm.Load_CorrFactorTable_File()
            Assert.Equal(0, answer.Texts.Count)
            ' The default table written by this load has 10 km/h as its third speed.
            Assert.Equal(10.0F, CFT_fSpeed_CorFacTab(2))

            Dim lines() As String = File.ReadAllLines("CorrectionFactorTable.txt")
            ' The factor on the 10 km/h line is raised to 1.500 while the rest of the file stays
            ' as it was, so the load reports corruption and restores 1.000 both in memory and in
            ' the file.
            lines(4) = "10 1.500"
            File.WriteAllLines("CorrectionFactorTable.txt", lines)
            frm.Load_CorrFactorTable_File()
            Assert.Contains("Correction Factors table is corrupt", answer.AllText())
            Assert.Equal(1.0F, CFT_fCorrFact_CorFacTab(2))
            Assert.Equal("10 1.000", File.ReadAllLines("CorrectionFactorTable.txt")(4))

            ' A folder in the table's place cannot be written, even by root: the restore asks
            ' before it retries. The folder goes a second later, so a retry then succeeds.
            File.Delete("CorrectionFactorTable.txt")
            Dim sDir As String = Directory.CreateDirectory("CorrectionFactorTable.txt").FullName
            ' The folder is removed after one second on a background task, so a later "Yes" retry
            ' can write the file.
            Dim t As Threading.Tasks.Task = Threading.Tasks.Task.Delay(1000).ContinueWith(Sub(x) Directory.Delete(sDir))
            answer.Answer = "Yes"
            frm.Load_CorrFactorTable_File()
            ' Waiting for the task ensures the folder is gone before the file is read back.
            t.Wait()
            Assert.Contains("Click 'Yes' to retry", answer.AllText())
            Assert.Equal("10 1.000", File.ReadAllLines("CorrectionFactorTable.txt")(4))
        End Using
    End Sub

End Class
