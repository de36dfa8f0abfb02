' Prints, previews and saves the text report held in txtResults. The print, preview and page-setup
' dialogs all share one PrintDocument, so settings chosen in page setup carry into later prints
' and previews. Its PrintPage handler lays the text out one page per call, carrying the position
' reached in m_CharsPrinted between calls. Saving pulls an end date and time out of the report
' text to suggest a file name, asks MasterForm for the target name and folder, writes the file and
' then shows what was saved in the text box.
Option Strict On
Option Explicit On 
Imports Microsoft.VisualBasic
Imports System
Imports System.ComponentModel
Imports System.IO
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports System.Drawing.Text

Public Class FrmPrintReport

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

#Region " Declarations "


    ''' <summary>
    ''' Shared by every dialog on the form; its DefaultPageSettings supply the paper size, margins
    ''' and orientation that the PrintPage handler reads.
    ''' </summary>
    Private WithEvents pdoc As New System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Count of report characters already printed in the current job; it carries across PrintPage
    ''' calls and is reset to 0 after the last page, so the next job starts at the top.
    ''' </summary>
    Dim m_CharsPrinted As Integer

#End Region

#Region " Control Handlers "

    Private Sub btnPrintDialog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintDialog.Click
        PrintDialog()
    End Sub

    Private Sub PrintDialog()

        Dim pd As New System.Windows.Forms.PrintDialog

        pd.Document = pdoc

        Dim dlgr As DialogResult = pd.ShowDialog

        ' Printing runs only on OK; Cancel leaves pdoc untouched.
        If dlgr = System.Windows.Forms.DialogResult.OK Then
            pdoc.Print()
        End If

    End Sub

    Private Sub btnPrintPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrintPreview.Click
        PrintPreview()
    End Sub

    Private Sub PrintPreview()

        Dim pv As New System.Windows.Forms.PrintPreviewDialog

        ' Showing the preview raises pdoc's PrintPage for every page, which can fail when no
        ' printer is reachable; that failure is caught and reported here.
        Try
            pv.Document = pdoc
            pv.ShowDialog()

        Catch ex As Exception
            MessageBox.Show("An error occurred while trying to load the document for Print Preview. Make sure you currently have access to a printer. A printer must be connected and accessible for Print Preview to work.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub btnPageSetup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPageSetup.Click
        PageSetup()
    End Sub

    Private Sub PageSetup()

        Dim dlg As New System.Windows.Forms.PageSetupDialog

        With dlg
            .Document = pdoc
            ' The dialog edits a copy of the document's default settings, opened in portrait;
            ' only OK puts the copy in their place, so Cancel keeps the orientation chosen before.
            .PageSettings = CType(pdoc.DefaultPageSettings.Clone(), System.Drawing.Printing.PageSettings)
            .PageSettings.Landscape = False
        End With

        Dim ds As DialogResult = dlg.ShowDialog

        If ds = System.Windows.Forms.DialogResult.OK Then
            pdoc.DefaultPageSettings = dlg.PageSettings
        End If

    End Sub

    Private Sub FrmPrintReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub pdoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles pdoc.PrintPage

        Dim CharsToPrint As Integer
        Dim LinesPerPage As Integer
        Dim LinesPrinted As Integer
        Dim printFont As Font

        ' Set the printing font to the text box font
        printFont = txtResults.Font

        Dim PageHeight, PageWidth As Integer
        Dim LeftMargin, TopMargin As Integer

        With pdoc.DefaultPageSettings
            ' Paper size and margins are in hundredths of an inch, and the printable area is the
            ' paper minus the margins on both sides.
            PageHeight = .PaperSize.Height - .Margins.Top - .Margins.Bottom
            PageWidth = .PaperSize.Width - .Margins.Left - .Margins.Right
            LeftMargin = .Margins.Left
            TopMargin = .Margins.Top
        End With

        ' PaperSize keeps portrait dimensions, so in landscape the printable height and width are
        ' swapped.
        If pdoc.DefaultPageSettings.Landscape Then
            Dim Swap As Integer = PageHeight
            PageHeight = PageWidth
            PageWidth = Swap
        End If

        ' Calculate the number of lines per page
        LinesPerPage = CInt(PageHeight / printFont.Height)

        ' Calculate the rectangle we're printing to and set up the StringFormat object
        Dim PageBounds As New RectangleF(LeftMargin, TopMargin, PageWidth, PageHeight)

        ' LineLimit keeps a partly fitting last line off the page, so CharsToPrint from
        ' MeasureString counts only characters in whole lines; Mid is 1-based, hence the +1 on the
        ' offset.
        Dim sf As StringFormat = New StringFormat(StringFormatFlags.LineLimit)
        e.Graphics.MeasureString(Mid(txtResults.Text, m_CharsPrinted + 1), printFont, New SizeF(PageWidth, PageHeight), sf, CharsToPrint, LinesPrinted)

        ' The same text, font, format and area as the measurement, so what is drawn matches the
        ' CharsToPrint count.
        e.Graphics.DrawString(Mid(txtResults.Text, m_CharsPrinted + 1), printFont, Brushes.Black, PageBounds, sf)

        ' Enable printing another page if the end of the text hasn't been reached.
        m_CharsPrinted += CharsToPrint
        ' For a 5000-character report whose first page holds 3200 characters, the offset becomes
        ' 3200 and another page follows from character 3201; if that page takes the remaining
        ' 1800, the offset reaches 5000, printing stops and the offset resets.
        If m_CharsPrinted < txtResults.Text.Length Then
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            m_CharsPrinted = 0
        End If

    End Sub

    Friend Sub Do_Report_Interface()
        Dim NewWidth As Integer = Me.Width
        Dim NewHeight As Integer = Me.Height

        ' On a form 1000 wide and 600 high, the text box goes to top 60, left 51 and width 850.
        Dim y_offset As Integer = CInt(0.1 * Me.Height)

        Dim InstructionsTop, InstructionsLeft, InstructionsWidth As Integer
        InstructionsLeft = y_offset
        InstructionsTop = y_offset
        InstructionsWidth = y_offset

        txtResults.Top = y_offset
        txtResults.Left = CInt(0.051 * NewWidth)  ' fairly wide grid
        txtResults.Width = CInt(0.85 * NewWidth)

    End Sub


#End Region

    Private Sub btnPrint_Preview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint_Preview.Click

    End Sub

    Private Sub btnPage_Setup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPage_Setup.Click
        PageSetup()
    End Sub

    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' The Print button opens the preview, which itself offers printing.
        PrintPreview()
    End Sub

    Private Sub btnCloseReport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseReport.Click
        Me.Close()
        ' The parameter-confirm button on MasterForm is disabled once the report form closes.
        MasterForm.btnConfirmParameters.Enabled = False
    End Sub

    Private Sub btnSaveToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveToFile.Click
        Dim ReportContent As String = Me.txtResults.Text
        Dim SaveFullFileName, LastDL02Str, sMonth3 As String
        Dim ind00, ValueIndex, ind33 As Integer

        Dim iUnit As Integer
        Dim StartString As String
        Dim ToBeSavedFileName As String
        Dim DefaultFileName As String
        Dim StartTimeStr, EndDateStr, EndTimeStr, EndDayStr As String
        Dim StartTimeHH, StartTimeMM, StartTimeSS As String
        Dim EndTimeHH, EndTimeMM, EndTimeSS As String
        Dim EndMonthStr As String
        Dim EndYearStr As String

        Try
            ReportContent = Me.txtResults.Text
            ' LastIndexOf returns -1 when the label is missing, giving 8, so the test below fails;
            ' a label at the very start gives 9 and is skipped as well. Day, month and year are
            ' read at offsets 0, 3 and 6 after the label, so one separator is assumed between the
            ' parts.
            ValueIndex = ReportContent.LastIndexOf("End Date:") + 9
            If ValueIndex > 9 Then
                EndDayStr = ReportContent.Substring(ValueIndex, 2)
                EndMonthStr = ReportContent.Substring(ValueIndex + 3, 2)
                EndYearStr = ReportContent.Substring(ValueIndex + 6, 4)
                ' CInt throws on a month that is not numeric; the Catch below handles that.
                EndMonthStr = Month3(CInt(EndMonthStr))
                EndDateStr = EndDayStr & "_" & EndMonthStr & "_" & EndYearStr
                ValueIndex = ReportContent.LastIndexOf("End Time:") + 9
                If ValueIndex > 9 Then
                    EndTimeHH = ReportContent.Substring(ValueIndex, 2)
                    EndTimeMM = ReportContent.Substring(ValueIndex + 3, 2)
                    EndTimeSS = ReportContent.Substring(ValueIndex + 6, 2)
                    EndTimeStr = EndTimeHH & "_" & EndTimeMM & "_" & EndTimeSS
                    ' The default name is set only when both the end date and the end time are
                    ' found.
                    DefaultFileName = EndDateStr & "_" & EndTimeStr
                Else
                    'OK to miss end time on report
                End If
            Else
                'OK to miss end date on report
            End If
        Catch ex As Exception
            ' Any parse failure, such as text too short for Substring, is only logged;
            ' DefaultFileName stays Nothing, so the suggested name is just "Report_".
            MasterForm.AppendLogFile("PrintReport:btnSaveToFile_Click ", "ex", ex.Message)
        End Try

        ' When the selection returns False, nothing is saved; otherwise the path is built from
        ' MasterForm's LastPath and AutoFileName, read after the call.
        If MasterForm.SelectFileNameForSave("Report_", "Select File Name to save the Report", "Report_" & DefaultFileName) = False Then
        Else

            ToBeSavedFileName = System.IO.Path.Combine(MasterForm.LastPath, MasterForm.AutoFileName)
            Try
                Dim FileLine As String = Nothing
                ' Only the text from the first "Source File: " label to the end is saved; without
                ' that label FileLine stays Nothing.
                Dim SourceFileIndex As Integer = txtResults.Text.IndexOf("Source File: ")
                If SourceFileIndex >= 0 Then
                    FileLine = txtResults.Text.Substring(SourceFileIndex)
                End If
                ' FreeFile supplies an unused file number, and the output mode overwrites any
                ' existing file.
                iUnit = FreeFile()
                FileOpen(iUnit, ToBeSavedFileName, OpenMode.Output)
                PrintLine(iUnit, ToBeSavedFileName)
                PrintLine(iUnit, FileLine)
                FileClose(iUnit)
                ' The text box is replaced by the saved path and section, so later prints and
                ' previews show this shorter text.
                txtResults.Text = ToBeSavedFileName + vbCrLf
                txtResults.Text &= FileLine
            Catch ex As Exception
                MasterForm.AppendLogFile("PrintReport:btnSaveToFile_Click(2) ", "ex", ex.Message)
                MessageBox.Show("The report was not saved to " & ToBeSavedFileName & "." & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

   
End Class
