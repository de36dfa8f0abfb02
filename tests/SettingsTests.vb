Imports System.Drawing
Imports System.Reflection

''' <summary>
''' Parameters, correction tables and settings: the train parameters file and its restore, the
''' direction factors, the speed correction table and the settings library viewer.
''' </summary>
Public Class SettingsTests

    ''' <summary>The main form as the start leaves it: shown, the start counted, the combo lists
    ''' and the last train parameters loaded.</summary>
    Private Function Started() As FrmELRELIO_WIM_AXLES
        Dim frm As New FrmELRELIO_WIM_AXLES
        ' The private activation flag is set before Show, and the load steps below are then called
        ' in a fixed order: counter, collections, the four combo lists, and last the saved train
        ' parameters.
        frm.GetType().GetField("Activated_form_Flag", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, True)
        frm.Show()
        CallPrivate(frm, "Application_Counter_Test")
        CallPrivate(frm, "Create_Coll")
        For Each n In {"cbxOperatorName", "cbxNumberOfAxlesPerWagon", "cbxLocomotiveNumberOfAxles", "cbxLastWagonNumberOfAxles"}
            ' Each list comes from a file named after its combo box, such as cbxOperatorName.txt,
            ' and goes into the private field of the same name with a leading underscore.
            CallPrivate(frm, "ReadDataFromFileToComboBox", n & ".txt", GetPrivate(frm, "_" & n))
        Next
        CallPrivate(frm, "Load_LastTrainParametersFromFile")
        Return frm
    End Function

    <Fact>
    Public Sub TrainParametersSavedOnLeavingAFieldAreLoadedAtTheNextStart()
        NewWorkDir()
        Using answer As New DialogAnswerer("Yes")
            ' The first start makes the files with defaults without asking.
            Dim frm As FrmELRELIO_WIM_AXLES = Started()
            GetPrivate(frm, "_txtTrainID").Text = "TR42"
            ' Index 2 of the default operator list is the item the second start reads back as
            ' "Operator2".
            GetPrivate(frm, "_cbxOperatorName").SelectedIndex = 2
            ' The LostFocus handler is called directly in place of the user leaving the field; the
            ' second start can only read TR42 if this call saved the parameters.
            CallPrivate(frm, "txtTrainID_LostFocus", Nothing, EventArgs.Empty)
            frm.Dispose()

            frm = Started()
            Assert.Equal("TR42", GetPrivate(frm, "_txtTrainID").Text)
            Assert.Equal("Operator2", GetPrivate(frm, "_cbxOperatorName").Text)
            ' Two starts in the same folder leave the counter at 2.
            Assert.Equal("Application_Counter: 2", File.ReadAllLines("Application_Counter.txt")(0))
            ' No message box was shown on either start, not even while the first start created the
            ' default files.
            Assert.Empty(answer.Texts)
            frm.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub LaterStartAsksAndRestoresAMissingListAndACorruptParametersFile()
        NewWorkDir()
        ' A first start with no answerer creates the default files, which the lines below then
        ' damage.
        Started().Dispose()
        Dim lines() As String = File.ReadAllLines("LastTrainParameters.txt")
        lines(1) = "TrainID: TR42"
        File.WriteAllLines("LastTrainParameters.txt", lines.Take(lines.Length - 1))
        File.Delete("cbxOperatorName.txt")

        Using answer As New DialogAnswerer("Yes")
            Dim frm As FrmELRELIO_WIM_AXLES = Started()
            Assert.Contains("cbxOperatorName.txt does not exist", answer.AllText())
            Assert.Contains("LastTrainParameters.txt is corrupt", answer.AllText())
            Assert.Equal("Vehicle(ID)", GetPrivate(frm, "_txtTrainID").Text)
            ' The operator list rebuilt after the "Yes" answer holds four items.
            Assert.Equal(4, GetPrivate(frm, "_cbxOperatorName").Items.Count)
            frm.Dispose()
        End Using
        Assert.Equal(lines.Last(), File.ReadAllLines("LastTrainParameters.txt").Last())
    End Sub

    <Fact>
    Public Sub DirectionSwitchesTheFactorAndAFactorOutOfRangeIsRefused()
        NewWorkDir()
        Dim frm As FrmELRELIO_WIM_AXLES = Started()
        ' Ctrl+Shift+I, passed through the form's key handler, makes the right-to-left factor box
        ' visible.
        CallPrivate(frm, "Control_KeyDown", New KeyEventArgs(Keys.Control Or Keys.Shift Or Keys.I))
        Dim txtRTL As TextBox = GetPrivate(frm, "_txt_RTL_CorrectionFactor")
        Assert.True(txtRTL.Visible)
        ' 150 lies above the accepted range of 0.01 to 100, so the box is marked yellow on red and
        ' the error label names the range.
        txtRTL.Text = "150"
        Assert.Equal(Color.Yellow, txtRTL.BackColor)
        Assert.Equal(Color.Red, txtRTL.ForeColor)
        Assert.Equal("Value out of range [0.01, 100 ]", GetPrivate(frm, "_lblErrMessage").Text)
        ' The box is given a valid value again before the direction is switched.
        txtRTL.Text = "1"

        GetPrivate(frm, "_txt_LTR_CorrectionFactor").Text = "1.2"
        GetPrivate(frm, "_RB_LeftToRight").Checked = True
        ' Checking left-to-right makes the left-to-right box's 1.2 the current factor.
        Assert.Equal(1.2F, GetPrivate(frm, "fCurrDirectionFactor"))
        frm.Dispose()
    End Sub

    <Fact>
    Public Sub SavedCorrectionTablePassesItsChecksumAndGivesTheNearestSpeedsFactor()
        NewWorkDir()
        Dim frm As New FrmELRELIO_WIM_AXLES
        ' Loading in the empty folder gives the default table before the table form is opened.
        frm.Load_CorrFactorTable_File()
        ' The right-click menu of the direction group opens the table.
        GetPrivate(frm, "_GrDirection").ContextMenu.MenuItems(0).PerformClick()
        Dim tbl As frmCorrFactorTable = frm_CorrFactorTable
        GetPrivate(tbl, "_ChkActivate").Checked = True
        ' Factor box 2 matches the table's third speed, 10 km/h.
        GetPrivate(tbl, "txt_ArrCorrFactor")(2).Text = "1.5"
        tbl.Do_CorrFactorTable_File()

        Flag_ChkActivate = False
        ' The shared flag and factor are reset, so only the file read below can bring back true
        ' and 1.5.
        CFT_fCorrFact_CorFacTab(2) = 1
        Using answer As New DialogAnswerer
            frm.Load_CorrFactorTable_File()
            ' An empty list shows that the saved file passed its check without a corruption
            ' message.
            Assert.Empty(answer.Texts)
        End Using
        Assert.True(Flag_ChkActivate)
        ' Speeds 5, 10 ... 25: 12 km/h is nearest 10 (factor 1.5), 30 km/h nearest 25 (1).
        Assert.Equal(1.5F, frm.GetfSpeed2WgtCorectionFactor("000010000 12 2000"))
        Assert.Equal(1.0F, frm.GetfSpeed2WgtCorectionFactor("000010000 30 2000"))
        Flag_ChkActivate = False
        ' With the table switched off, the factor is 1 whatever the speed.
        Assert.Equal(1.0F, frm.GetfSpeed2WgtCorectionFactor("000010000 12 2000"))
        tbl.Dispose()
    End Sub

    <Fact>
    Public Sub CtrlXOpensTheLibraryWhereTheSampleIsReadAndAKeyOutOfOrderRefused()
        Dim sLib As String = Path.Combine(NewWorkDir(), Full_Library_Dir_name)
        Directory.CreateDirectory(sLib)
        ' The sample library is read from the checkout's Library folder, four levels above the
        ' test assembly.
        Dim lines() As String = File.ReadAllLines(Path.Combine(Path.GetDirectoryName(GetType(SettingsTests).Assembly.Location), "..", "..", "..", "..", "Library", "Sample.Lbr"))
        File.WriteAllLines(Path.Combine(sLib, "Sample.Lbr"), lines)
        Dim s As String = lines(3) : lines(3) = lines(4) : lines(4) = s
        File.WriteAllLines(Path.Combine(sLib, "Swapped.Lbr"), lines)

        CallPrivate(New FrmELRELIO_WIM_AXLES, "Control_KeyDown", New KeyEventArgs(Keys.Control Or Keys.X))
        ' Ctrl+X opens a Lib_Settings form, and the most recently opened one is taken.
        Dim f As Lib_Settings = Application.OpenForms.OfType(Of Lib_Settings)().Last()
        Dim lst As ListBox = GetPrivate(f, "_Lst_bx_LibraryFiles")
        ' Selecting a file in the list loads its values into the form's fields.
        lst.SelectedItem = "Sample.Lbr"
        Assert.Equal("Sample", f.txtLibName.Text)
        Assert.Equal("1000", f.txtSetpoint1.Text)
        Assert.True(f.ChkAutoTare.Checked)

        Using answer As New DialogAnswerer("No")
            lst.SelectedItem = "Swapped.Lbr"
            Assert.Contains("Invalid Library File Structure SetPoint1", answer.AllText())
        End Using
        ' After the refused file, the parameters group is hidden.
        Assert.False(f.GrBoxLibraryParameters.Visible)
        f.Dispose()
    End Sub

End Class
