Imports System.Reflection

''' <summary>
''' Reports from saved axles files (the file read back, its parameters filled and written back,
''' bad files refused) and the report window's Save.
''' </summary>
Public Class ReportTests

    ''' <summary>
    ''' Eight axles in the form number, weight (kg), speed (km/h), distance (mm). Neighbouring axles
    ''' come in pairs whose weights add to 40100, 30100, 32100 and 24100.
    ''' </summary>
    Private Shared ReadOnly Axles() As String = {"#1 20000 10.5 2000", "#2 20100 10.6 2000", "#3 15000 10.2 1500",
        "#4 15100 10.3 1500", "#5 16000 10.0 1500", "#6 16100 10.1 1500", "#7 12000 10.8 1500", "#8 12100 10.9 1500"}

    ''' <summary>An axles file as SaveToFileLastWim_mode_string lays it out; Nothing for sCount
    ''' makes a truck's file.</summary>
    Private Shared Function AxlesFile(ByVal sCount As String, ByVal sEnd() As String) As String
        ' A new GUID in each name keeps every call's file apart in the working folder.
        Dim f As String = Path.Combine(Directory.GetCurrentDirectory(), "Axles_" & Guid.NewGuid().ToString("N") & ".txt")
        ' The file's first line is its own full path.
        Dim head As New List(Of String) From {f}
        If sCount Is Nothing Then
            head.AddRange({"RAW ELRELIO-WIM-TRUCK REPORT", "TruckID: K7", "OperatorName: Operator1"})
        Else
            ' sCount fills all three train parameters, so "N/A" makes a file whose parameters
            ' still have to be chosen.
            head.AddRange({"RAW ELRELIO-WIM-TRAIN REPORT", "TrainID: T100", "OperatorName: Operator1", "Number of Axles BEFORE Wagons: " & sCount,
                           "Wagon Type: " & sCount, "Number of Axles AFTER Wagons: " & sCount})
        End If
        ' Both kinds share the direction, an empty line, the start date and time, and the column
        ' heading that comes right before the axle lines.
        head.AddRange({"Motion Direction: <= Right to Left", "", "Start Date:14/12/2026", "Start Time:18:38:44", "No.*Weight(kg)*Speed(km/h)*Distance(mm):"})
        ' Lines are joined with CRLF, and the file ends with one.
        File.WriteAllText(f, String.Join(vbCrLf, head.Concat(Axles).Concat(sEnd)) & vbCrLf)
        Return f
    End Function

    ''' <summary>
    ''' After the axles come an empty line, the end date and time, then two closing lines.
    ''' </summary>
    Private Shared ReadOnly FileEnd() As String = {"", "End Date:14/12/2026", "End Time:18:38:50", "All Copyrights belong to VELLENO ltd.", "FIIMMM"}

    Private Shared Function Combo(ByVal frm As Form, ByVal sName As String) As ComboBox
        ' Find also searches nested controls; the first match is taken, and a missing name throws
        ' on the empty array.
        Return CType(frm.Controls.Find(sName, True)(0), ComboBox)
    End Function

    <Fact>
    Public Sub AxlesFileIsReadAndConfirmWritesTheChosenParametersBack()
        NewWorkDir()
        Dim frm As New FrmELRELIO_WIM_AXLES
        MasterForm = frm
        Dim cbxNames() As String = {"cbxLocomotiveNumberOfAxles", "cbxNumberOfAxlesPerWagon", "cbxLastWagonNumberOfAxles"}
        For Each n In cbxNames
            Combo(frm, n).Items.AddRange({"N/A", "2", "4"})
            ' The boxes are set to 2 before the read, so an N/A found afterwards can only come
            ' from reading the file.
            Combo(frm, n).Text = "2"
        Next
        Dim f As String = AxlesFile("N/A", FileEnd)
        ' AutoFileName is private, so the file's path is put in through reflection.
        frm.GetType().GetField("AutoFileName", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, f)

        ' As Do_Report_From_file: read, wait for the N/A parameters, Confirm.
        Dim sAxles As String = CallPrivate(frm, "GetGenWimStringFrom_Axles_File", f)
        ' Only the axle lines come back, each ended by CRLF; the start and end lines go to the
        ' date and time fields.
        Assert.Equal(String.Join(vbCrLf, Axles) & vbCrLf, sAxles)
        Assert.Equal("Start Date:14/12/2026", GetPrivate(frm, "s_DateStart"))
        Assert.Equal("End Time:18:38:50", GetPrivate(frm, "s_TimeEnd"))
        Assert.True(CallPrivate(frm, "Are_Parameter_N_A"))
        ' Confirm is given the axles string through this private field.
        frm.GetType().GetField("sWimGeneralString_N_W_S_d", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, sAxles)
        For Each n In cbxNames
            Combo(frm, n).Text = "2"
        Next
        ' With two axles for the locomotive, each wagon and the last wagon, the eight axles make
        ' four pairs.
        CallPrivate(frm, "btnConfirmParameters___Click")

        Dim rep As FrmPrintReport = GetPrivate(frm, "FrmPrint_Report")
        ' 20000 + 20100 = 40100, and likewise 30100, 32100 and 24100 must all appear in the report
        ' text.
        For Each w In {"40100", "30100", "32100", "24100"}
            Assert.Contains(w, CType(rep.Controls.Find("txtResults", True)(0), TextBox).Text)
        Next
        rep.Close()

        For Each n In cbxNames
            Combo(frm, n).Text = "N/A"
        Next
        ' Reading the file again gives the same axles and turns all three boxes from N/A back to
        ' 2, so Confirm wrote the chosen parameters into the file.
        Assert.Equal(sAxles, CallPrivate(frm, "GetGenWimStringFrom_Axles_File", f))
        Assert.All(cbxNames, Sub(n) Assert.Equal("2", Combo(frm, n).Text))
        Assert.Equal("End Date:14/12/2026", GetPrivate(frm, "s_DateEnd"))
    End Sub

    <Fact>
    Public Sub TruckFileIsReadAndBadFilesAreRefused()
        NewWorkDir()
        Dim frm As New FrmELRELIO_WIM_AXLES
        ' A file made with Nothing has a truck header, which sets TruckFile_Flag.
        Assert.Equal(String.Join(vbCrLf, Axles) & vbCrLf, CallPrivate(frm, "GetGenWimStringFrom_Axles_File", AxlesFile(Nothing, FileEnd)))
        Assert.True(GetPrivate(frm, "TruckFile_Flag"))
        Assert.Equal("Start Date:14/12/2026", GetPrivate(frm, "s_DateStart"))

        Dim noEndDate() As String = FileEnd.Where(Function(l) Not l.StartsWith("End Date")).ToArray()
        ' Without its End Date line the file is refused with code BAFS11.
        Assert.Equal("BAFS11", CallPrivate(frm, "GetGenWimStringFrom_Axles_File", AxlesFile("4", noEndDate)))
        ' A data block that runs to the end of the file is refused, and the file is closed again.
        Dim cutShort As String = AxlesFile("4", {})
        Assert.Equal("BAFS13", CallPrivate(frm, "GetGenWimStringFrom_Axles_File", cutShort))
        ' Opening with FileShare.None succeeds only when no other handle to the file is open.
        File.Open(cutShort, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()
    End Sub

    <Fact>
    Public Sub CancelWhileParametersAreNAEndsTheReportFromFile()
        NewWorkDir()
        Dim frm As New FrmELRELIO_WIM_AXLES
        MasterForm = frm
        CallPrivate(frm, "Do_DATA_Folders")
        Dim cbxNames() As String = {"cbxLocomotiveNumberOfAxles", "cbxNumberOfAxlesPerWagon", "cbxLastWagonNumberOfAxles"}
        For Each n In cbxNames
            Combo(frm, n).Items.AddRange({"N/A", "2", "4"})
        Next
        Dim f As String = AxlesFile("N/A", FileEnd)
        ' This label is where the form asks for the N/A parameters to be chosen.
        Dim lbl As Label = frm.Controls.Find("lblErrMessage", True)(0)
        ' The operator picks the file, is told that parameters are N/A and clicks Cancel; should
        ' the wait go on, the parameters are filled 5 s later so that it ends.
        Dim tCancel As Date = Date.MaxValue
        ' tCancel stays Date.MaxValue until Cancel is clicked; bFilled records whether the 5 s
        ' fallback had to fill the boxes.
        Dim bFilled As Boolean
        ' Ticks run while Do_Report_From_file below is busy; each tick answers the file dialog if
        ' it is open, and otherwise watches the label.
        Using t As New Timer With {.Interval = 200, .Enabled = True}
            AddHandler t.Tick, Sub()
                                   For Each d As Form In Application.OpenForms
                                       If d.Visible AndAlso d.Text = "Select Axles File Name to Create the Report" Then
                                           ' The box with DropDown style is the file name box; the
                                           ' accept button confirms it.
                                           d.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = f
                                           d.AcceptButton.PerformClick()
                                           Return
                                       End If
                                   Next
                                   ' Cancel is clicked once, the first time the label asks for the
                                   ' parameters.
                                   If tCancel = Date.MaxValue AndAlso lbl.Text.StartsWith("Please first specify") Then
                                       tCancel = Now
                                       CallPrivate(frm, "btnCancelReport_Click", Nothing, EventArgs.Empty)
                                   ElseIf (Now - tCancel).TotalSeconds > 5 AndAlso Not bFilled Then
                                       bFilled = True
                                       For Each n In cbxNames
                                           Combo(frm, n).Text = "2"
                                       Next
                                   End If
                               End Sub
            CallPrivate(frm, "Do_Report_From_file")
        End Using
        Assert.NotEqual(Date.MaxValue, tCancel)
        ' The fallback never ran, so Cancel alone ended the wait, and the boxes stay N/A.
        Assert.False(bFilled)
        Assert.Equal("N/A", Combo(frm, cbxNames(0)).Text)
    End Sub

    <Fact>
    Public Sub ReportIsSavedUnderReportsNamedForItsEnd()
        NewWorkDir()
        Dim frm As New FrmELRELIO_WIM_AXLES
        MasterForm = frm
        CallPrivate(frm, "Do_DATA_Folders")
        Dim rep As New FrmPrintReport
        Dim txt As TextBox = rep.Controls.Find("txtResults", True)(0)
        ' The first line holds the report's old path; the end date and time lines set the
        ' suggested name.
        txt.Text = "/old/Report_x.txt" & vbCrLf & "Source File: /a/Axles_1.txt" & vbCrLf & "TRAIN REPORT" & vbCrLf &
                   "End Date:04/03/2026" & vbCrLf & "End Time:07:08:09" & vbCrLf

        ' The Save dialog is answered with its own suggestion, or with the path typed in its name box.
        Dim save As Action(Of String) =
            Sub(sTyped)
                ' The timer answers the save dialog once it is open, with the typed path if one is
                ' given.
                Using t As New Timer With {.Interval = 100, .Enabled = True}
                    AddHandler t.Tick, Sub()
                                           For Each d As Form In Application.OpenForms
                                               If d.Visible AndAlso d.Text = "Select File Name to save the Report" Then
                                                   If sTyped IsNot Nothing Then d.ActiveControl.Text = sTyped ' the name box
                                                   d.AcceptButton.PerformClick() : Exit For
                                               End If
                                           Next
                                       End Sub
                    CallPrivate(rep, "btnSaveToFile_Click", Nothing, EventArgs.Empty)
                End Using
            End Sub
        save(Nothing)

        ' The suggestion goes to WIM-DATA/REPORTS beside the working folder. It is named from End
        ' Date 04/03/2026 and End Time 07:08:09: day 04, month Mar, year 2026, then 07_08_09.
        Dim f As String = Path.Combine(Path.GetDirectoryName(Directory.GetCurrentDirectory()), "WIM-DATA", "REPORTS", "Report_04_Mar_2026_07_08_09.txt")
        ' The saved file starts with its new path in place of the old one, keeps the other lines,
        ' and ends with an empty line.
        Assert.Equal({f, "Source File: /a/Axles_1.txt", "TRAIN REPORT", "End Date:04/03/2026", "End Time:07:08:09", ""}, File.ReadAllLines(f))
        ' The text box also gets the new path as its first line.
        Assert.StartsWith(f & vbCrLf & "Source File:", txt.Text)

        ' A name in another folder is saved there, and the report of the same name under REPORTS
        ' stays as it was.
        File.WriteAllText(f, "kept")
        Dim sOther As String = Path.Combine(Directory.GetCurrentDirectory(), "Report_04_Mar_2026_07_08_09.txt")
        save(sOther)
        Assert.Equal("kept", File.ReadAllText(f))
        ' The other file's first line is its own path.
        Assert.Equal(sOther, File.ReadAllLines(sOther)(0))

        ' While the report file is held open elsewhere, saving over it fails, and the user is told so.
        Using held As FileStream = File.Open(f, FileMode.Open, FileAccess.Read, FileShare.None),
              replace As New DialogAnswerer("Yes"), answer As New DialogAnswerer
            ' With the file held under FileShare.None and a second answerer given "Yes", the save
            ' must fail and say so in a dialog.
            save(f)
            Assert.Contains("The report was not saved to " & f, answer.AllText())
        End Using
    End Sub

End Class
