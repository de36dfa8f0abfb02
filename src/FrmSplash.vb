''' <summary>
''' The splash window shown while the application starts; its ProgressBar1 shows the start-up
''' progress.
''' </summary>
Public Class FrmSplash
    Inherits System.Windows.Forms.Form

    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents LbLTitle As System.Windows.Forms.Label

    Public Sub New()
        MyBase.New()
        Me.LbLTitle = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        ' Layout is suspended while the controls are set up; ResumeLayout(False) at the end
        ' resumes it without forcing an immediate layout pass.
        Me.SuspendLayout()
        Me.LbLTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.0!, System.Drawing.FontStyle.Bold)
        Me.LbLTitle.Location = New System.Drawing.Point(10, 30)
        Me.LbLTitle.Size = New System.Drawing.Size(380, 40)
        Me.LbLTitle.Text = "ELRELIO-WIM AXLES"
        Me.LbLTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ProgressBar1.Location = New System.Drawing.Point(20, 100)
        Me.ProgressBar1.Size = New System.Drawing.Size(360, 20)
        ' In the 400 by 150 client area the title spans x 10 to 390 and the bar x 20 to 380, so
        ' both are centred across the width.
        Me.ClientSize = New System.Drawing.Size(400, 150)
        Me.Controls.Add(Me.LbLTitle)
        Me.Controls.Add(Me.ProgressBar1)
        ' With no border the window has no title bar or close box, so the operator cannot move or
        ' close it.
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Name = "FrmSplash"
        Me.ResumeLayout(False)
    End Sub
End Class
