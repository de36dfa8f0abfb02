Partial Public Class FrmRS485Address
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents LbLRS485Port As System.Windows.Forms.Label
    Friend WithEvents LbLPCBaudrate As System.Windows.Forms.Label
    Friend WithEvents ChkLstbxRS485Address As System.Windows.Forms.CheckedListBox
    Friend WithEvents LstbxRS485AddressAuto As System.Windows.Forms.ListBox
    Friend WithEvents LbLTotalAddressNumber As System.Windows.Forms.Label
    Friend WithEvents LbLAddressToBeAccessedFirst As System.Windows.Forms.Label
    Friend WithEvents LbLAddressToBeAccessedFirstNumber As System.Windows.Forms.Label
    Friend WithEvents LbLMsg As System.Windows.Forms.Label
    Friend WithEvents btnContinue As System.Windows.Forms.Button
    Friend WithEvents btnStop As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LbLRS485Port = New System.Windows.Forms.Label()
        Me.LbLPCBaudrate = New System.Windows.Forms.Label()
        Me.ChkLstbxRS485Address = New System.Windows.Forms.CheckedListBox()
        Me.LstbxRS485AddressAuto = New System.Windows.Forms.ListBox()
        Me.LbLTotalAddressNumber = New System.Windows.Forms.Label()
        Me.LbLAddressToBeAccessedFirst = New System.Windows.Forms.Label()
        Me.LbLAddressToBeAccessedFirstNumber = New System.Windows.Forms.Label()
        Me.LbLMsg = New System.Windows.Forms.Label()
        Me.btnContinue = New System.Windows.Forms.Button()
        Me.btnStop = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LbLRS485Port
        '
        Me.LbLRS485Port.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLRS485Port.Location = New System.Drawing.Point(8, 8)
        Me.LbLRS485Port.Name = "LbLRS485Port"
        Me.LbLRS485Port.Size = New System.Drawing.Size(160, 20)
        Me.LbLRS485Port.TabIndex = 0
        Me.LbLRS485Port.Text = "Port"
        '
        'LbLPCBaudrate
        '
        Me.LbLPCBaudrate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLPCBaudrate.Location = New System.Drawing.Point(176, 8)
        Me.LbLPCBaudrate.Name = "LbLPCBaudrate"
        Me.LbLPCBaudrate.Size = New System.Drawing.Size(216, 20)
        Me.LbLPCBaudrate.TabIndex = 1
        Me.LbLPCBaudrate.Text = "PC Baudrate ="
        Me.LbLPCBaudrate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'ChkLstbxRS485Address
        '
        Me.ChkLstbxRS485Address.CheckOnClick = True
        Me.ChkLstbxRS485Address.Location = New System.Drawing.Point(272, 36)
        Me.ChkLstbxRS485Address.Name = "ChkLstbxRS485Address"
        Me.ChkLstbxRS485Address.Size = New System.Drawing.Size(56, 208)
        Me.ChkLstbxRS485Address.TabIndex = 2
        Me.ChkLstbxRS485Address.Visible = False
        '
        'LstbxRS485AddressAuto
        '
        Me.LstbxRS485AddressAuto.Location = New System.Drawing.Point(336, 36)
        Me.LstbxRS485AddressAuto.Name = "LstbxRS485AddressAuto"
        Me.LstbxRS485AddressAuto.Size = New System.Drawing.Size(56, 186)
        Me.LstbxRS485AddressAuto.TabIndex = 3
        '
        'LbLTotalAddressNumber
        '
        Me.LbLTotalAddressNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLTotalAddressNumber.Location = New System.Drawing.Point(336, 224)
        Me.LbLTotalAddressNumber.Name = "LbLTotalAddressNumber"
        Me.LbLTotalAddressNumber.Size = New System.Drawing.Size(56, 20)
        Me.LbLTotalAddressNumber.TabIndex = 4
        Me.LbLTotalAddressNumber.Text = "0"
        Me.LbLTotalAddressNumber.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLAddressToBeAccessedFirst
        '
        Me.LbLAddressToBeAccessedFirst.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLAddressToBeAccessedFirst.Location = New System.Drawing.Point(8, 252)
        Me.LbLAddressToBeAccessedFirst.Name = "LbLAddressToBeAccessedFirst"
        Me.LbLAddressToBeAccessedFirst.Size = New System.Drawing.Size(200, 20)
        Me.LbLAddressToBeAccessedFirst.TabIndex = 5
        Me.LbLAddressToBeAccessedFirst.Text = "Address to be accessed first:"
        Me.LbLAddressToBeAccessedFirst.Visible = False
        '
        'LbLAddressToBeAccessedFirstNumber
        '
        Me.LbLAddressToBeAccessedFirstNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLAddressToBeAccessedFirstNumber.Location = New System.Drawing.Point(208, 252)
        Me.LbLAddressToBeAccessedFirstNumber.Name = "LbLAddressToBeAccessedFirstNumber"
        Me.LbLAddressToBeAccessedFirstNumber.Size = New System.Drawing.Size(48, 20)
        Me.LbLAddressToBeAccessedFirstNumber.TabIndex = 6
        Me.LbLAddressToBeAccessedFirstNumber.Text = "0"
        Me.LbLAddressToBeAccessedFirstNumber.Visible = False
        '
        'LbLMsg
        '
        Me.LbLMsg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLMsg.Location = New System.Drawing.Point(8, 276)
        Me.LbLMsg.Name = "LbLMsg"
        Me.LbLMsg.Size = New System.Drawing.Size(384, 44)
        Me.LbLMsg.TabIndex = 7
        Me.LbLMsg.Text = "Please, Wait..."
        Me.LbLMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnContinue
        '
        Me.btnContinue.Enabled = False
        Me.btnContinue.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnContinue.Location = New System.Drawing.Point(120, 328)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(112, 32)
        Me.btnContinue.TabIndex = 8
        Me.btnContinue.Text = "Continue"
        '
        'btnStop
        '
        Me.btnStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnStop.Location = New System.Drawing.Point(256, 328)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(112, 32)
        Me.btnStop.TabIndex = 9
        Me.btnStop.Text = "Stop"
        '
        'FrmRS485Address
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(400, 372)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.LbLMsg)
        Me.Controls.Add(Me.LbLAddressToBeAccessedFirstNumber)
        Me.Controls.Add(Me.LbLAddressToBeAccessedFirst)
        Me.Controls.Add(Me.LbLTotalAddressNumber)
        Me.Controls.Add(Me.LstbxRS485AddressAuto)
        Me.Controls.Add(Me.ChkLstbxRS485Address)
        Me.Controls.Add(Me.LbLPCBaudrate)
        Me.Controls.Add(Me.LbLRS485Port)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmRS485Address"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "RS485 Address"
        Me.ResumeLayout(False)

    End Sub

End Class
