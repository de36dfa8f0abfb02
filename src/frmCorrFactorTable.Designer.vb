Partial Class frmCorrFactorTable
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtSpeed As System.Windows.Forms.TextBox
    Friend WithEvents txtCorrectionFactor As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents ChkActivate As System.Windows.Forms.CheckBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.txtSpeed = New System.Windows.Forms.TextBox
        Me.txtCorrectionFactor = New System.Windows.Forms.TextBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.ChkActivate = New System.Windows.Forms.CheckBox
        Me.LbLErrMessage = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'txtSpeed
        '
        Me.txtSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtSpeed.Location = New System.Drawing.Point(32, 75)
        Me.txtSpeed.Name = "txtSpeed"
        Me.txtSpeed.ReadOnly = True
        Me.txtSpeed.Size = New System.Drawing.Size(104, 26)
        Me.txtSpeed.TabIndex = 0
        Me.txtSpeed.Text = "Speed (km/h)"
        '
        'txtCorrectionFactor
        '
        Me.txtCorrectionFactor.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.txtCorrectionFactor.Location = New System.Drawing.Point(145, 75)
        Me.txtCorrectionFactor.Name = "txtCorrectionFactor"
        Me.txtCorrectionFactor.ReadOnly = True
        Me.txtCorrectionFactor.Size = New System.Drawing.Size(135, 26)
        Me.txtCorrectionFactor.TabIndex = 1
        Me.txtCorrectionFactor.Text = "Correction Factor"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(112, 368)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 32)
        Me.btnSave.TabIndex = 2
        Me.btnSave.Text = "&Save"
        '
        'ChkActivate
        '
        Me.ChkActivate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.ChkActivate.Location = New System.Drawing.Point(40, 32)
        Me.ChkActivate.Name = "ChkActivate"
        Me.ChkActivate.TabIndex = 3
        Me.ChkActivate.Text = "Activate"
        '
        'LbLErrMessage
        '
        Me.LbLErrMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLErrMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLErrMessage.ForeColor = System.Drawing.Color.Red
        Me.LbLErrMessage.Location = New System.Drawing.Point(8, 424)
        Me.LbLErrMessage.Name = "LbLErrMessage"
        Me.LbLErrMessage.Size = New System.Drawing.Size(296, 24)
        Me.LbLErrMessage.TabIndex = 4
        Me.LbLErrMessage.Text = "ErrMessage"
        Me.LbLErrMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 555
        '
        'frmCorrFactorTable
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(320, 470)
        Me.Controls.Add(Me.LbLErrMessage)
        Me.Controls.Add(Me.ChkActivate)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.txtCorrectionFactor)
        Me.Controls.Add(Me.txtSpeed)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.Name = "frmCorrFactorTable"
        Me.Text = "Correction Factors Table"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LbLErrMessage As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
