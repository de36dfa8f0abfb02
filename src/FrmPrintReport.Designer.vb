Partial Class FrmPrintReport
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents odlgDocument As System.Windows.Forms.OpenFileDialog
    Friend WithEvents btnPageSetup As System.Windows.Forms.Button
    Friend WithEvents btnPrintDialog As System.Windows.Forms.Button
    Friend WithEvents btnPrintPreview As System.Windows.Forms.Button
    Friend WithEvents LbLRelsReport As System.Windows.Forms.Label
    Friend WithEvents btnSaveToFile As NineRays.Win.Widgets.MultimediaButton
    Friend WithEvents btnCloseReport As NineRays.Win.Widgets.MultimediaButton
    Friend WithEvents txtResults As System.Windows.Forms.TextBox
    Friend WithEvents btnPrint_Preview As NineRays.Win.Widgets.MultimediaButton
    Friend WithEvents btnPage_Setup As NineRays.Win.Widgets.MultimediaButton
    Friend WithEvents btnPrint As NineRays.Win.Widgets.MultimediaButton
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmPrintReport))
        Me.odlgDocument = New System.Windows.Forms.OpenFileDialog
        Me.txtResults = New System.Windows.Forms.TextBox
        Me.btnPageSetup = New System.Windows.Forms.Button
        Me.btnPrintDialog = New System.Windows.Forms.Button
        Me.btnPrintPreview = New System.Windows.Forms.Button
        Me.LbLRelsReport = New System.Windows.Forms.Label
        Me.btnPrint_Preview = New NineRays.Win.Widgets.MultimediaButton
        Me.btnSaveToFile = New NineRays.Win.Widgets.MultimediaButton
        Me.btnCloseReport = New NineRays.Win.Widgets.MultimediaButton
        Me.btnPage_Setup = New NineRays.Win.Widgets.MultimediaButton
        Me.btnPrint = New NineRays.Win.Widgets.MultimediaButton
        Me.SuspendLayout()
        '
        'txtResults
        '
        Me.txtResults.AccessibleDescription = "TextBox to contain text for printing"
        Me.txtResults.AccessibleName = "TextBox for printing"
        Me.txtResults.BackColor = System.Drawing.SystemColors.HotTrack
        Me.txtResults.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResults.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.txtResults.HideSelection = False
        Me.txtResults.Location = New System.Drawing.Point(28, 40)
        Me.txtResults.Multiline = True
        Me.txtResults.Name = "txtResults"
        Me.txtResults.ReadOnly = True
        Me.txtResults.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtResults.Size = New System.Drawing.Size(499, 256)
        Me.txtResults.TabIndex = 8
        Me.txtResults.Text = ""
        '
        'btnPageSetup
        '
        Me.btnPageSetup.AccessibleDescription = "Button with text ""Page Setup"""
        Me.btnPageSetup.AccessibleName = "Page Setup button"
        Me.btnPageSetup.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPageSetup.Location = New System.Drawing.Point(258, 8)
        Me.btnPageSetup.Name = "btnPageSetup"
        Me.btnPageSetup.Size = New System.Drawing.Size(88, 23)
        Me.btnPageSetup.TabIndex = 7
        Me.btnPageSetup.Text = "Page &Setup"
        Me.btnPageSetup.Visible = False
        '
        'btnPrintDialog
        '
        Me.btnPrintDialog.AccessibleDescription = "Button with text ""Print Dialog"""
        Me.btnPrintDialog.AccessibleName = "Print Dialog button"
        Me.btnPrintDialog.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPrintDialog.Location = New System.Drawing.Point(162, 8)
        Me.btnPrintDialog.Name = "btnPrintDialog"
        Me.btnPrintDialog.Size = New System.Drawing.Size(88, 23)
        Me.btnPrintDialog.TabIndex = 6
        Me.btnPrintDialog.Text = "Print &Dialog"
        Me.btnPrintDialog.Visible = False
        '
        'btnPrintPreview
        '
        Me.btnPrintPreview.AccessibleDescription = "Button with text ""Print Preview"""
        Me.btnPrintPreview.AccessibleName = "Print Preview button"
        Me.btnPrintPreview.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.btnPrintPreview.Location = New System.Drawing.Point(66, 8)
        Me.btnPrintPreview.Name = "btnPrintPreview"
        Me.btnPrintPreview.Size = New System.Drawing.Size(88, 23)
        Me.btnPrintPreview.TabIndex = 5
        Me.btnPrintPreview.Text = "Print &Preview"
        Me.btnPrintPreview.Visible = False
        '
        'LbLRelsReport
        '
        Me.LbLRelsReport.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LbLRelsReport.BackColor = System.Drawing.Color.DimGray
        Me.LbLRelsReport.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLRelsReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLRelsReport.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLRelsReport.Location = New System.Drawing.Point(-4, 372)
        Me.LbLRelsReport.Name = "LbLRelsReport"
        Me.LbLRelsReport.Size = New System.Drawing.Size(550, 19)
        Me.LbLRelsReport.TabIndex = 170
        Me.LbLRelsReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnPrint_Preview
        '
        Me.btnPrint_Preview.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnPrint_Preview.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.btnPrint_Preview.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrint_Preview.FaceColor = System.Drawing.Color.Gray
        Me.btnPrint_Preview.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnPrint_Preview.ForeColor = System.Drawing.Color.White
        Me.btnPrint_Preview.HighlightColor = System.Drawing.Color.LightSteelBlue
        Me.btnPrint_Preview.Location = New System.Drawing.Point(460, 300)
        Me.btnPrint_Preview.Name = "btnPrint_Preview"
        Me.btnPrint_Preview.Size = New System.Drawing.Size(70, 72)
        Me.btnPrint_Preview.TabIndex = 172
        Me.btnPrint_Preview.Text = "Print Preview"
        Me.btnPrint_Preview.Visible = False
        '
        'btnSaveToFile
        '
        Me.btnSaveToFile.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnSaveToFile.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.btnSaveToFile.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSaveToFile.FaceColor = System.Drawing.Color.Gray
        Me.btnSaveToFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnSaveToFile.ForeColor = System.Drawing.Color.White
        Me.btnSaveToFile.HighlightColor = System.Drawing.Color.LightSteelBlue
        Me.btnSaveToFile.Location = New System.Drawing.Point(80, 300)
        Me.btnSaveToFile.Name = "btnSaveToFile"
        Me.btnSaveToFile.Size = New System.Drawing.Size(70, 72)
        Me.btnSaveToFile.TabIndex = 171
        Me.btnSaveToFile.Text = "Save    to     File"
        '
        'btnCloseReport
        '
        Me.btnCloseReport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCloseReport.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.btnCloseReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCloseReport.FaceColor = System.Drawing.Color.Gray
        Me.btnCloseReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnCloseReport.ForeColor = System.Drawing.Color.White
        Me.btnCloseReport.HighlightColor = System.Drawing.Color.LightSteelBlue
        Me.btnCloseReport.Location = New System.Drawing.Point(380, 300)
        Me.btnCloseReport.Name = "btnCloseReport"
        Me.btnCloseReport.Size = New System.Drawing.Size(70, 72)
        Me.btnCloseReport.TabIndex = 173
        Me.btnCloseReport.Text = "Close"
        '
        'btnPage_Setup
        '
        Me.btnPage_Setup.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnPage_Setup.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.btnPage_Setup.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPage_Setup.FaceColor = System.Drawing.Color.Gray
        Me.btnPage_Setup.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnPage_Setup.ForeColor = System.Drawing.Color.White
        Me.btnPage_Setup.HighlightColor = System.Drawing.Color.LightSteelBlue
        Me.btnPage_Setup.Location = New System.Drawing.Point(152, 300)
        Me.btnPage_Setup.Name = "btnPage_Setup"
        Me.btnPage_Setup.Size = New System.Drawing.Size(68, 72)
        Me.btnPage_Setup.TabIndex = 174
        Me.btnPage_Setup.Text = "Page Setup"
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnPrint.Bevel.Style = NineRays.Win.Widgets.BevelStyle.None
        Me.btnPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnPrint.FaceColor = System.Drawing.Color.Gray
        Me.btnPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnPrint.ForeColor = System.Drawing.Color.White
        Me.btnPrint.HighlightColor = System.Drawing.Color.LightSteelBlue
        Me.btnPrint.Location = New System.Drawing.Point(308, 300)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(70, 72)
        Me.btnPrint.TabIndex = 175
        Me.btnPrint.Text = "Print"
        '
        'FrmPrintReport
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(538, 402)
        Me.Controls.Add(Me.txtResults)
        Me.Controls.Add(Me.btnPage_Setup)
        Me.Controls.Add(Me.btnPrint_Preview)
        Me.Controls.Add(Me.btnSaveToFile)
        Me.Controls.Add(Me.LbLRelsReport)
        Me.Controls.Add(Me.btnPageSetup)
        Me.Controls.Add(Me.btnPrintDialog)
        Me.Controls.Add(Me.btnPrintPreview)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.btnCloseReport)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "FrmPrintReport"
        Me.Text = "Train Report"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
