Partial Public Class FrmELRELIO_WIM_AXLES
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmELRELIO_WIM_AXLES))
        Me.GrCurWeight = New System.Windows.Forms.GroupBox()
        Me.GrZero = New System.Windows.Forms.GroupBox()
        Me.btnZeroPC = New NineRays.Win.Widgets.MultimediaButton()
        Me.DLED_CurWGT = New NineRays.Win.Widgets.DigitalLED()
        Me.LbLUnit = New System.Windows.Forms.Label()
        Me.LbLStabilityComments = New System.Windows.Forms.Label()
        Me.LbLStability = New System.Windows.Forms.Label()
        Me.LbLWeight = New System.Windows.Forms.Label()
        Me.LbLA2DPoints = New System.Windows.Forms.Label()
        Me.mtrxTrainIsRunnig = New NineRays.Win.Widgets.Matrix()
        Me.GrCommunication = New System.Windows.Forms.GroupBox()
        Me.ChkWithPC = New System.Windows.Forms.CheckBox()
        Me.txtRS485address = New System.Windows.Forms.TextBox()
        Me.ChkRS485address = New System.Windows.Forms.CheckBox()
        Me.GrBaudrate = New System.Windows.Forms.GroupBox()
        Me.LbLBaudRate = New System.Windows.Forms.Label()
        Me.GrPortName = New System.Windows.Forms.GroupBox()
        Me.LbLShortPortName = New System.Windows.Forms.Label()
        Me.ChkGetResultsimmediately = New System.Windows.Forms.CheckBox()
        Me.btnSaveToBord = New NineRays.Win.Widgets.MultimediaButton()
        Me.GrParameters = New System.Windows.Forms.GroupBox()
        Me.GrDirection = New System.Windows.Forms.GroupBox()
        Me.CtMenuCorrFactorTable = New System.Windows.Forms.ContextMenu()
        Me.CmnuShowCorrFactorTable = New System.Windows.Forms.MenuItem()
        Me.txt_LTR_CorrectionFactor = New System.Windows.Forms.TextBox()
        Me.txt_RTL_CorrectionFactor = New System.Windows.Forms.TextBox()
        Me.RB_LeftToRight = New System.Windows.Forms.RadioButton()
        Me.RB_RightToLeft = New System.Windows.Forms.RadioButton()
        Me.ChkGetReportImmediately = New System.Windows.Forms.CheckBox()
        Me.LBLWTAxles = New System.Windows.Forms.Label()
        Me.LBLAutoStopUnit = New System.Windows.Forms.Label()
        Me.txtAutoStop = New System.Windows.Forms.TextBox()
        Me.LBLAutoStop = New System.Windows.Forms.Label()
        Me.txtTrainID = New System.Windows.Forms.TextBox()
        Me.cbxLastWagonNumberOfAxles = New System.Windows.Forms.ComboBox()
        Me.cbxLocomotiveNumberOfAxles = New System.Windows.Forms.ComboBox()
        Me.cbxNumberOfAxlesPerWagon = New System.Windows.Forms.ComboBox()
        Me.cbxOperatorName = New System.Windows.Forms.ComboBox()
        Me.LbLLastWagonNumberOfAxles = New System.Windows.Forms.Label()
        Me.LbLLocomotiveNumberOfAxles = New System.Windows.Forms.Label()
        Me.LbLNumberOfAxlesPerWagon = New System.Windows.Forms.Label()
        Me.LbLOperatorName = New System.Windows.Forms.Label()
        Me.LbLTrainID = New System.Windows.Forms.Label()
        Me.GrVehicleType = New System.Windows.Forms.GroupBox()
        Me.RBTruck = New System.Windows.Forms.RadioButton()
        Me.RBTrain = New System.Windows.Forms.RadioButton()
        Me.btnConfirmParameters = New NineRays.Win.Widgets.MultimediaButton()
        Me.lblErrMessage = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Cbx_Unit = New System.Windows.Forms.ComboBox()
        Me.LBLWork = New System.Windows.Forms.Label()
        Me.btnStartEnd_Train = New NineRays.Win.Widgets.MultimediaButton()
        Me.TxtGetText = New System.Windows.Forms.TextBox()
        Me.GrFiltering = New System.Windows.Forms.GroupBox()
        Me.LBLFilter1 = New System.Windows.Forms.Label()
        Me.LBLFilter2 = New System.Windows.Forms.Label()
        Me.txtFilter1 = New System.Windows.Forms.TextBox()
        Me.txtFilter2 = New System.Windows.Forms.TextBox()
        Me.LbLDecimator = New System.Windows.Forms.Label()
        Me.txtDecimator = New System.Windows.Forms.TextBox()
        Me.TimerCurWgt = New System.Windows.Forms.Timer(Me.components)
        Me.GrAutoZero = New System.Windows.Forms.GroupBox()
        Me.chkAutoZeroAct = New System.Windows.Forms.CheckBox()
        Me.txtAutoZero_TimeLimit = New System.Windows.Forms.TextBox()
        Me.txtAutoZeroMax = New System.Windows.Forms.TextBox()
        Me.txtAutoZeroMin = New System.Windows.Forms.TextBox()
        Me.LbLUnit_AutoZero_TimeLimit = New System.Windows.Forms.Label()
        Me.LbLUnit_AutoZeroMin = New System.Windows.Forms.Label()
        Me.LbLUnit_AutoZeroMax = New System.Windows.Forms.Label()
        Me.LbLAutoZeroMax = New System.Windows.Forms.Label()
        Me.LbLAutoZero_TimeLimit = New System.Windows.Forms.Label()
        Me.LbLAutoZeroMin = New System.Windows.Forms.Label()
        Me.btnReport = New NineRays.Win.Widgets.MultimediaButton()
        Me.GrWagon = New System.Windows.Forms.GroupBox()
        Me.LBLFirmName = New System.Windows.Forms.Label()
        Me.mtrxUnit = New NineRays.Win.Widgets.Matrix()
        Me.mtrxAxle = New NineRays.Win.Widgets.Matrix()
        Me.DLED_TRAIN_Wgt = New NineRays.Win.Widgets.DigitalLED()
        Me.btnSaveAs = New NineRays.Win.Widgets.MultimediaButton()
        Me.btnStop = New NineRays.Win.Widgets.MultimediaButton()
        Me.LbLRels = New System.Windows.Forms.Label()
        Me.mtrxWagonWgt = New NineRays.Win.Widgets.Matrix()
        Me.mtrxWagonNumber = New NineRays.Win.Widgets.Matrix()
        Me.btnCancelReport = New NineRays.Win.Widgets.MultimediaButton()
        Me.StatusBarTrain = New System.Windows.Forms.StatusBar()
        Me.GrWim_Parameters = New System.Windows.Forms.GroupBox()
        Me.LbLMaxSpeed = New System.Windows.Forms.Label()
        Me.txtThreshold = New System.Windows.Forms.TextBox()
        Me.txtMaxSpeed = New System.Windows.Forms.TextBox()
        Me.LbLUnit_MaxSpeed = New System.Windows.Forms.Label()
        Me.txtScaleWidth = New System.Windows.Forms.TextBox()
        Me.LbLUnit_ScaleWidth = New System.Windows.Forms.Label()
        Me.LbLScaleWidth = New System.Windows.Forms.Label()
        Me.LbLUnit_threshold = New System.Windows.Forms.Label()
        Me.LbLThreshold = New System.Windows.Forms.Label()
        Me.GrNewWimParam = New System.Windows.Forms.GroupBox()
        Me.txtExpectedSpeed = New System.Windows.Forms.TextBox()
        Me.LbLUnitExpectedSpeed = New System.Windows.Forms.Label()
        Me.LbLExpectedSpeed = New System.Windows.Forms.Label()
        Me.TxtIntegration = New System.Windows.Forms.TextBox()
        Me.LbLUnitIntegration = New System.Windows.Forms.Label()
        Me.LbLIntegration = New System.Windows.Forms.Label()
        Me.txtMainReadings = New System.Windows.Forms.TextBox()
        Me.LbLUnitMainReadings = New System.Windows.Forms.Label()
        Me.LbLMainReadings = New System.Windows.Forms.Label()
        Me.txtStartNoise = New System.Windows.Forms.TextBox()
        Me.LbLUnitStartNoise = New System.Windows.Forms.Label()
        Me.LbLStartNoise = New System.Windows.Forms.Label()
        Me.txtStartUpTimeout_ms = New System.Windows.Forms.TextBox()
        Me.LbLUnitStartUp_ms = New System.Windows.Forms.Label()
        Me.LbLStartUpTimeout_ms = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.BtnCabR = New NineRays.Win.Widgets.MultimediaButton()
        Me.ContextMenuSelectAddress = New System.Windows.Forms.ContextMenu()
        Me.GrCurWeight.SuspendLayout()
        Me.GrZero.SuspendLayout()
        Me.GrCommunication.SuspendLayout()
        Me.GrBaudrate.SuspendLayout()
        Me.GrPortName.SuspendLayout()
        Me.GrParameters.SuspendLayout()
        Me.GrDirection.SuspendLayout()
        Me.GrVehicleType.SuspendLayout()
        Me.GrFiltering.SuspendLayout()
        Me.GrAutoZero.SuspendLayout()
        Me.GrWagon.SuspendLayout()
        Me.GrWim_Parameters.SuspendLayout()
        Me.GrNewWimParam.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrCurWeight
        '
        Me.GrCurWeight.BackColor = System.Drawing.SystemColors.ControlDark
        Me.GrCurWeight.Controls.Add(Me.GrZero)
        Me.GrCurWeight.Controls.Add(Me.DLED_CurWGT)
        Me.GrCurWeight.Controls.Add(Me.LbLUnit)
        Me.GrCurWeight.Controls.Add(Me.LbLStabilityComments)
        Me.GrCurWeight.Controls.Add(Me.LbLStability)
        Me.GrCurWeight.Controls.Add(Me.LbLWeight)
        Me.GrCurWeight.Controls.Add(Me.LbLA2DPoints)
        Me.GrCurWeight.Controls.Add(Me.mtrxTrainIsRunnig)
        Me.GrCurWeight.ContextMenu = Me.ContextMenuSelectAddress
        Me.GrCurWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GrCurWeight.Location = New System.Drawing.Point(8, 8)
        Me.GrCurWeight.Name = "GrCurWeight"
        Me.GrCurWeight.Size = New System.Drawing.Size(344, 136)
        Me.GrCurWeight.TabIndex = 140
        Me.GrCurWeight.TabStop = False
        '
        'GrZero
        '
        Me.GrZero.Controls.Add(Me.btnZeroPC)
        Me.GrZero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GrZero.Location = New System.Drawing.Point(130, 80)
        Me.GrZero.Name = "GrZero"
        Me.GrZero.Size = New System.Drawing.Size(73, 48)
        Me.GrZero.TabIndex = 171
        Me.GrZero.TabStop = False
        Me.GrZero.Text = "Zero is Off"
        '
        'btnZeroPC
        '
        Me.btnZeroPC.Bevel.Style = CType(0, NineRays.Win.Widgets.BevelStyle)
        Me.btnZeroPC.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnZeroPC.FaceColor = System.Drawing.Color.Gray
        Me.btnZeroPC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnZeroPC.ForeColor = System.Drawing.Color.White
        Me.btnZeroPC.HighlightColor = System.Drawing.Color.LightSteelBlue
        Me.btnZeroPC.Location = New System.Drawing.Point(6, 15)
        Me.btnZeroPC.Name = "btnZeroPC"
        Me.btnZeroPC.Size = New System.Drawing.Size(59, 26)
        Me.btnZeroPC.TabIndex = 170
        Me.btnZeroPC.Text = csZeroPC_On
        '
        'DLED_CurWGT
        '
        Me.DLED_CurWGT.BackColor = System.Drawing.Color.Black
        Me.DLED_CurWGT.Bevel.InnerBorder = True
        Me.DLED_CurWGT.Bevel.OutterBorder = True
        Me.DLED_CurWGT.Bevel.Style = CType(3, NineRays.Win.Widgets.BevelStyle)
        Me.DLED_CurWGT.Digits.ActiveColor = System.Drawing.Color.Red
        Me.DLED_CurWGT.Digits.AntiAlias = True
        Me.DLED_CurWGT.Digits.DigitHeight = 40
        Me.DLED_CurWGT.Digits.DigitSpace = 5
        Me.DLED_CurWGT.Digits.DigitWidth = 16
        Me.DLED_CurWGT.Digits.InactiveColor = System.Drawing.Color.Black
        Me.DLED_CurWGT.Digits.SegmentThickness = 5
        Me.DLED_CurWGT.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.DLED_CurWGT.ForeColor = System.Drawing.Color.Black
        Me.DLED_CurWGT.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DLED_CurWGT.Location = New System.Drawing.Point(94, 17)
        Me.DLED_CurWGT.Name = "DLED_CurWGT"
        Me.DLED_CurWGT.Size = New System.Drawing.Size(179, 55)
        Me.DLED_CurWGT.TabIndex = 134
        Me.DLED_CurWGT.Text = "78995439"
        '
        'LbLUnit
        '
        Me.LbLUnit.BackColor = System.Drawing.Color.Black
        Me.LbLUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnit.ForeColor = System.Drawing.Color.Red
        Me.LbLUnit.Location = New System.Drawing.Point(274, 17)
        Me.LbLUnit.Name = "LbLUnit"
        Me.LbLUnit.Size = New System.Drawing.Size(44, 55)
        Me.LbLUnit.TabIndex = 138
        Me.LbLUnit.Text = "ton"
        Me.LbLUnit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLStabilityComments
        '
        Me.LbLStabilityComments.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLStabilityComments.Location = New System.Drawing.Point(150, 91)
        Me.LbLStabilityComments.Name = "LbLStabilityComments"
        Me.LbLStabilityComments.Size = New System.Drawing.Size(140, 18)
        Me.LbLStabilityComments.TabIndex = 137
        Me.LbLStabilityComments.Text = "(100% = Best Stability)"
        Me.LbLStabilityComments.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLStability
        '
        Me.LbLStability.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLStability.Location = New System.Drawing.Point(46, 91)
        Me.LbLStability.Name = "LbLStability"
        Me.LbLStability.Size = New System.Drawing.Size(96, 18)
        Me.LbLStability.TabIndex = 136
        Me.LbLStability.Text = "Stability 99 %"
        Me.LbLStability.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLWeight
        '
        Me.LbLWeight.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LbLWeight.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLWeight.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.LbLWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLWeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLWeight.Location = New System.Drawing.Point(102, 54)
        Me.LbLWeight.Name = "LbLWeight"
        Me.LbLWeight.Size = New System.Drawing.Size(179, 34)
        Me.LbLWeight.TabIndex = 135
        Me.LbLWeight.Text = "LbLWgt_PC"
        Me.LbLWeight.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LbLWeight.Visible = False
        '
        'LbLA2DPoints
        '
        Me.LbLA2DPoints.BackColor = System.Drawing.Color.Black
        Me.LbLA2DPoints.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLA2DPoints.ForeColor = System.Drawing.Color.Red
        Me.LbLA2DPoints.Location = New System.Drawing.Point(10, 16)
        Me.LbLA2DPoints.Name = "LbLA2DPoints"
        Me.LbLA2DPoints.Size = New System.Drawing.Size(82, 56)
        Me.LbLA2DPoints.TabIndex = 133
        Me.LbLA2DPoints.Text = "Current Weight"
        Me.LbLA2DPoints.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mtrxTrainIsRunnig
        '
        Me.mtrxTrainIsRunnig.Bevel.InnerBorder = True
        Me.mtrxTrainIsRunnig.Bevel.OutterBorder = True
        Me.mtrxTrainIsRunnig.Bevel.Style = CType(6, NineRays.Win.Widgets.BevelStyle)
        Me.mtrxTrainIsRunnig.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtrxTrainIsRunnig.Location = New System.Drawing.Point(1, 24)
        Me.mtrxTrainIsRunnig.Name = "mtrxTrainIsRunnig"
        Me.mtrxTrainIsRunnig.ScrollInterval = 50
        Me.mtrxTrainIsRunnig.Size = New System.Drawing.Size(343, 112)
        Me.mtrxTrainIsRunnig.TabIndex = 167
        Me.mtrxTrainIsRunnig.Text = "WIM-waiting"
        '
        'GrCommunication
        '
        Me.GrCommunication.BackColor = System.Drawing.SystemColors.ControlDark
        Me.GrCommunication.Controls.Add(Me.ChkWithPC)
        Me.GrCommunication.Controls.Add(Me.txtRS485address)
        Me.GrCommunication.Controls.Add(Me.ChkRS485address)
        Me.GrCommunication.Controls.Add(Me.GrBaudrate)
        Me.GrCommunication.Controls.Add(Me.GrPortName)
        Me.GrCommunication.Controls.Add(Me.ChkGetResultsimmediately)
        Me.GrCommunication.Location = New System.Drawing.Point(8, 152)
        Me.GrCommunication.Name = "GrCommunication"
        Me.GrCommunication.Size = New System.Drawing.Size(168, 112)
        Me.GrCommunication.TabIndex = 141
        Me.GrCommunication.TabStop = False
        Me.GrCommunication.Text = "Communication (Read Only)"
        '
        'ChkWithPC
        '
        Me.ChkWithPC.Checked = True
        Me.ChkWithPC.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkWithPC.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ChkWithPC.Location = New System.Drawing.Point(4, 136)
        Me.ChkWithPC.Name = "ChkWithPC"
        Me.ChkWithPC.Size = New System.Drawing.Size(78, 16)
        Me.ChkWithPC.TabIndex = 130
        Me.ChkWithPC.Text = "With PC"
        Me.ChkWithPC.Visible = False
        '
        'txtRS485address
        '
        Me.txtRS485address.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtRS485address.Location = New System.Drawing.Point(120, 111)
        Me.txtRS485address.Name = "txtRS485address"
        Me.txtRS485address.Size = New System.Drawing.Size(25, 20)
        Me.txtRS485address.TabIndex = 129
        Me.txtRS485address.Text = "12"
        '
        'ChkRS485address
        '
        Me.ChkRS485address.Checked = True
        Me.ChkRS485address.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkRS485address.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ChkRS485address.Location = New System.Drawing.Point(4, 115)
        Me.ChkRS485address.Name = "ChkRS485address"
        Me.ChkRS485address.Size = New System.Drawing.Size(112, 16)
        Me.ChkRS485address.TabIndex = 128
        Me.ChkRS485address.Text = "RS485 address"
        '
        'GrBaudrate
        '
        Me.GrBaudrate.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.GrBaudrate.Controls.Add(Me.LbLBaudRate)
        Me.GrBaudrate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrBaudrate.Location = New System.Drawing.Point(8, 62)
        Me.GrBaudrate.Name = "GrBaudrate"
        Me.GrBaudrate.Size = New System.Drawing.Size(152, 41)
        Me.GrBaudrate.TabIndex = 126
        Me.GrBaudrate.TabStop = False
        Me.GrBaudrate.Text = "Baud Rate"
        '
        'LbLBaudRate
        '
        Me.LbLBaudRate.BackColor = System.Drawing.SystemColors.Control
        Me.LbLBaudRate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLBaudRate.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLBaudRate.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLBaudRate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLBaudRate.Location = New System.Drawing.Point(68, 16)
        Me.LbLBaudRate.Name = "LbLBaudRate"
        Me.LbLBaudRate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLBaudRate.Size = New System.Drawing.Size(60, 20)
        Me.LbLBaudRate.TabIndex = 99
        Me.LbLBaudRate.Text = "115200"
        Me.LbLBaudRate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'GrPortName
        '
        Me.GrPortName.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.GrPortName.Controls.Add(Me.LbLShortPortName)
        Me.GrPortName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrPortName.Location = New System.Drawing.Point(8, 16)
        Me.GrPortName.Name = "GrPortName"
        Me.GrPortName.Size = New System.Drawing.Size(152, 41)
        Me.GrPortName.TabIndex = 125
        Me.GrPortName.TabStop = False
        Me.GrPortName.Text = " Port "
        '
        'LbLShortPortName
        '
        Me.LbLShortPortName.BackColor = System.Drawing.SystemColors.Control
        Me.LbLShortPortName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLShortPortName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLShortPortName.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLShortPortName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLShortPortName.Location = New System.Drawing.Point(8, 16)
        Me.LbLShortPortName.Name = "LbLShortPortName"
        Me.LbLShortPortName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLShortPortName.Size = New System.Drawing.Size(138, 20)
        Me.LbLShortPortName.TabIndex = 99
        Me.LbLShortPortName.Text = "USB port COM254"
        Me.LbLShortPortName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChkGetResultsimmediately
        '
        Me.ChkGetResultsimmediately.Checked = True
        Me.ChkGetResultsimmediately.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkGetResultsimmediately.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.ChkGetResultsimmediately.Location = New System.Drawing.Point(4, 160)
        Me.ChkGetResultsimmediately.Name = "ChkGetResultsimmediately"
        Me.ChkGetResultsimmediately.Size = New System.Drawing.Size(156, 16)
        Me.ChkGetResultsimmediately.TabIndex = 118
        Me.ChkGetResultsimmediately.Text = "Get  results immediately"
        '
        'btnSaveToBord
        '
        Me.btnSaveToBord.Bevel.Style = CType(0, NineRays.Win.Widgets.BevelStyle)
        Me.btnSaveToBord.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSaveToBord.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnSaveToBord.HighlightColor = System.Drawing.Color.LightSteelBlue
        Me.btnSaveToBord.Location = New System.Drawing.Point(8, 312)
        Me.btnSaveToBord.Name = "btnSaveToBord"
        Me.btnSaveToBord.Size = New System.Drawing.Size(88, 61)
        Me.btnSaveToBord.TabIndex = 142
        Me.btnSaveToBord.Text = "Save to             Board"
        Me.btnSaveToBord.Visible = False
        '
        'GrParameters
        '
        Me.GrParameters.BackColor = System.Drawing.SystemColors.ControlDark
        Me.GrParameters.Controls.Add(Me.GrDirection)
        Me.GrParameters.Controls.Add(Me.ChkGetReportImmediately)
        Me.GrParameters.Controls.Add(Me.LBLWTAxles)
        Me.GrParameters.Controls.Add(Me.LBLAutoStopUnit)
        Me.GrParameters.Controls.Add(Me.txtAutoStop)
        Me.GrParameters.Controls.Add(Me.LBLAutoStop)
        Me.GrParameters.Controls.Add(Me.txtTrainID)
        Me.GrParameters.Controls.Add(Me.cbxLastWagonNumberOfAxles)
        Me.GrParameters.Controls.Add(Me.cbxLocomotiveNumberOfAxles)
        Me.GrParameters.Controls.Add(Me.cbxNumberOfAxlesPerWagon)
        Me.GrParameters.Controls.Add(Me.cbxOperatorName)
        Me.GrParameters.Controls.Add(Me.LbLLastWagonNumberOfAxles)
        Me.GrParameters.Controls.Add(Me.LbLLocomotiveNumberOfAxles)
        Me.GrParameters.Controls.Add(Me.LbLNumberOfAxlesPerWagon)
        Me.GrParameters.Controls.Add(Me.LbLOperatorName)
        Me.GrParameters.Controls.Add(Me.LbLTrainID)
        Me.GrParameters.Controls.Add(Me.GrVehicleType)
        Me.GrParameters.Controls.Add(Me.btnConfirmParameters)
        Me.GrParameters.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrParameters.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GrParameters.Location = New System.Drawing.Point(360, 5)
        Me.GrParameters.Name = "GrParameters"
        Me.GrParameters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GrParameters.Size = New System.Drawing.Size(352, 259)
        Me.GrParameters.TabIndex = 145
        Me.GrParameters.TabStop = False
        Me.GrParameters.Text = "Train Parameters"
        '
        'GrDirection
        '
        Me.GrDirection.BackColor = System.Drawing.SystemColors.Control
        Me.GrDirection.ContextMenu = Me.CtMenuCorrFactorTable
        Me.GrDirection.Controls.Add(Me.txt_LTR_CorrectionFactor)
        Me.GrDirection.Controls.Add(Me.txt_RTL_CorrectionFactor)
        Me.GrDirection.Controls.Add(Me.RB_LeftToRight)
        Me.GrDirection.Controls.Add(Me.RB_RightToLeft)
        Me.GrDirection.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrDirection.Location = New System.Drawing.Point(14, 200)
        Me.GrDirection.Name = "GrDirection"
        Me.GrDirection.Size = New System.Drawing.Size(325, 48)
        Me.GrDirection.TabIndex = 161
        Me.GrDirection.TabStop = False
        Me.GrDirection.Text = "Motion Direction"
        '
        'CtMenuCorrFactorTable
        '
        Me.CtMenuCorrFactorTable.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.CmnuShowCorrFactorTable})
        '
        'CmnuShowCorrFactorTable
        '
        Me.CmnuShowCorrFactorTable.Checked = True
        Me.CmnuShowCorrFactorTable.Index = 0
        Me.CmnuShowCorrFactorTable.Text = "Show Correction Factors Table"
        '
        'txt_LTR_CorrectionFactor
        '
        Me.txt_LTR_CorrectionFactor.BackColor = System.Drawing.Color.LightGreen
        Me.txt_LTR_CorrectionFactor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txt_LTR_CorrectionFactor.Location = New System.Drawing.Point(252, 8)
        Me.txt_LTR_CorrectionFactor.Name = "txt_LTR_CorrectionFactor"
        Me.txt_LTR_CorrectionFactor.Size = New System.Drawing.Size(52, 22)
        Me.txt_LTR_CorrectionFactor.TabIndex = 120
        Me.txt_LTR_CorrectionFactor.Text = "1.0000"
        Me.txt_LTR_CorrectionFactor.Visible = False
        '
        'txt_RTL_CorrectionFactor
        '
        Me.txt_RTL_CorrectionFactor.BackColor = System.Drawing.Color.LightCoral
        Me.txt_RTL_CorrectionFactor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txt_RTL_CorrectionFactor.Location = New System.Drawing.Point(4, 24)
        Me.txt_RTL_CorrectionFactor.Name = "txt_RTL_CorrectionFactor"
        Me.txt_RTL_CorrectionFactor.Size = New System.Drawing.Size(52, 22)
        Me.txt_RTL_CorrectionFactor.TabIndex = 119
        Me.txt_RTL_CorrectionFactor.Text = "1.0000"
        Me.txt_RTL_CorrectionFactor.Visible = False
        '
        'RB_LeftToRight
        '
        Me.RB_LeftToRight.Location = New System.Drawing.Point(195, 19)
        Me.RB_LeftToRight.Name = "RB_LeftToRight"
        Me.RB_LeftToRight.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RB_LeftToRight.Size = New System.Drawing.Size(116, 22)
        Me.RB_LeftToRight.TabIndex = 1
        Me.RB_LeftToRight.Text = "<=Left to Right"
        '
        'RB_RightToLeft
        '
        Me.RB_RightToLeft.BackColor = System.Drawing.SystemColors.Control
        Me.RB_RightToLeft.Location = New System.Drawing.Point(12, 19)
        Me.RB_RightToLeft.Name = "RB_RightToLeft"
        Me.RB_RightToLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RB_RightToLeft.Size = New System.Drawing.Size(123, 22)
        Me.RB_RightToLeft.TabIndex = 0
        Me.RB_RightToLeft.Text = "<= Right to Left"
        '
        'ChkGetReportImmediately
        '
        Me.ChkGetReportImmediately.BackColor = System.Drawing.SystemColors.Control
        Me.ChkGetReportImmediately.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkGetReportImmediately.Location = New System.Drawing.Point(14, 172)
        Me.ChkGetReportImmediately.Name = "ChkGetReportImmediately"
        Me.ChkGetReportImmediately.Size = New System.Drawing.Size(190, 21)
        Me.ChkGetReportImmediately.TabIndex = 121
        Me.ChkGetReportImmediately.Text = "Get Report Immediately"
        '
        'LBLWTAxles
        '
        Me.LBLWTAxles.BackColor = System.Drawing.SystemColors.Control
        Me.LBLWTAxles.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBLWTAxles.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LBLWTAxles.Location = New System.Drawing.Point(164, 96)
        Me.LBLWTAxles.Name = "LBLWTAxles"
        Me.LBLWTAxles.Size = New System.Drawing.Size(40, 21)
        Me.LBLWTAxles.TabIndex = 120
        Me.LBLWTAxles.Text = "Axles"
        Me.LBLWTAxles.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LBLAutoStopUnit
        '
        Me.LBLAutoStopUnit.BackColor = System.Drawing.SystemColors.Control
        Me.LBLAutoStopUnit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBLAutoStopUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LBLAutoStopUnit.Location = New System.Drawing.Point(170, 147)
        Me.LBLAutoStopUnit.Name = "LBLAutoStopUnit"
        Me.LBLAutoStopUnit.Size = New System.Drawing.Size(34, 19)
        Me.LBLAutoStopUnit.TabIndex = 119
        Me.LBLAutoStopUnit.Text = "sec."
        Me.LBLAutoStopUnit.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtAutoStop
        '
        Me.txtAutoStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtAutoStop.Location = New System.Drawing.Point(113, 145)
        Me.txtAutoStop.Name = "txtAutoStop"
        Me.txtAutoStop.Size = New System.Drawing.Size(55, 22)
        Me.txtAutoStop.TabIndex = 118
        Me.txtAutoStop.Text = "25"
        '
        'LBLAutoStop
        '
        Me.LBLAutoStop.BackColor = System.Drawing.SystemColors.Control
        Me.LBLAutoStop.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBLAutoStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LBLAutoStop.Location = New System.Drawing.Point(14, 145)
        Me.LBLAutoStop.Name = "LBLAutoStop"
        Me.LBLAutoStop.Size = New System.Drawing.Size(96, 22)
        Me.LBLAutoStop.TabIndex = 117
        Me.LBLAutoStop.Text = "Auto Stop after "
        Me.LBLAutoStop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTrainID
        '
        Me.txtTrainID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtTrainID.Location = New System.Drawing.Point(77, 16)
        Me.txtTrainID.Name = "txtTrainID"
        Me.txtTrainID.Size = New System.Drawing.Size(215, 22)
        Me.txtTrainID.TabIndex = 116
        Me.txtTrainID.Text = csTrainID
        '
        'cbxLastWagonNumberOfAxles
        '
        Me.cbxLastWagonNumberOfAxles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxLastWagonNumberOfAxles.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxLastWagonNumberOfAxles.Location = New System.Drawing.Point(232, 119)
        Me.cbxLastWagonNumberOfAxles.Name = "cbxLastWagonNumberOfAxles"
        Me.cbxLastWagonNumberOfAxles.Size = New System.Drawing.Size(58, 24)
        Me.cbxLastWagonNumberOfAxles.TabIndex = 115
        '
        'cbxLocomotiveNumberOfAxles
        '
        Me.cbxLocomotiveNumberOfAxles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxLocomotiveNumberOfAxles.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxLocomotiveNumberOfAxles.Items.AddRange(New Object() {"2", "3", "4", "5", "6", "7", "8", "9", "10"})
        Me.cbxLocomotiveNumberOfAxles.Location = New System.Drawing.Point(234, 68)
        Me.cbxLocomotiveNumberOfAxles.Name = "cbxLocomotiveNumberOfAxles"
        Me.cbxLocomotiveNumberOfAxles.Size = New System.Drawing.Size(58, 24)
        Me.cbxLocomotiveNumberOfAxles.TabIndex = 114
        '
        'cbxNumberOfAxlesPerWagon
        '
        Me.cbxNumberOfAxlesPerWagon.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxNumberOfAxlesPerWagon.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxNumberOfAxlesPerWagon.Location = New System.Drawing.Point(101, 94)
        Me.cbxNumberOfAxlesPerWagon.Name = "cbxNumberOfAxlesPerWagon"
        Me.cbxNumberOfAxlesPerWagon.Size = New System.Drawing.Size(63, 24)
        Me.cbxNumberOfAxlesPerWagon.TabIndex = 113
        '
        'cbxOperatorName
        '
        Me.cbxOperatorName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxOperatorName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbxOperatorName.Location = New System.Drawing.Point(116, 42)
        Me.cbxOperatorName.Name = "cbxOperatorName"
        Me.cbxOperatorName.Size = New System.Drawing.Size(176, 24)
        Me.cbxOperatorName.TabIndex = 111
        '
        'LbLLastWagonNumberOfAxles
        '
        Me.LbLLastWagonNumberOfAxles.BackColor = System.Drawing.SystemColors.Control
        Me.LbLLastWagonNumberOfAxles.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLLastWagonNumberOfAxles.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLLastWagonNumberOfAxles.Location = New System.Drawing.Point(14, 121)
        Me.LbLLastWagonNumberOfAxles.Name = "LbLLastWagonNumberOfAxles"
        Me.LbLLastWagonNumberOfAxles.Size = New System.Drawing.Size(223, 22)
        Me.LbLLastWagonNumberOfAxles.TabIndex = 109
        Me.LbLLastWagonNumberOfAxles.Text = "Number of Axles AFTER Wagons"
        Me.LbLLastWagonNumberOfAxles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLLocomotiveNumberOfAxles
        '
        Me.LbLLocomotiveNumberOfAxles.BackColor = System.Drawing.SystemColors.Control
        Me.LbLLocomotiveNumberOfAxles.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLLocomotiveNumberOfAxles.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLLocomotiveNumberOfAxles.Location = New System.Drawing.Point(14, 68)
        Me.LbLLocomotiveNumberOfAxles.Name = "LbLLocomotiveNumberOfAxles"
        Me.LbLLocomotiveNumberOfAxles.Size = New System.Drawing.Size(222, 24)
        Me.LbLLocomotiveNumberOfAxles.TabIndex = 107
        Me.LbLLocomotiveNumberOfAxles.Text = "Number of Axles BEFORE Wagons"
        Me.LbLLocomotiveNumberOfAxles.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLNumberOfAxlesPerWagon
        '
        Me.LbLNumberOfAxlesPerWagon.BackColor = System.Drawing.SystemColors.Control
        Me.LbLNumberOfAxlesPerWagon.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLNumberOfAxlesPerWagon.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLNumberOfAxlesPerWagon.Location = New System.Drawing.Point(14, 94)
        Me.LbLNumberOfAxlesPerWagon.Name = "LbLNumberOfAxlesPerWagon"
        Me.LbLNumberOfAxlesPerWagon.Size = New System.Drawing.Size(87, 24)
        Me.LbLNumberOfAxlesPerWagon.TabIndex = 105
        Me.LbLNumberOfAxlesPerWagon.Text = "Wagon Type"
        Me.LbLNumberOfAxlesPerWagon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLOperatorName
        '
        Me.LbLOperatorName.BackColor = System.Drawing.SystemColors.Control
        Me.LbLOperatorName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLOperatorName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLOperatorName.Location = New System.Drawing.Point(14, 42)
        Me.LbLOperatorName.Name = "LbLOperatorName"
        Me.LbLOperatorName.Size = New System.Drawing.Size(99, 24)
        Me.LbLOperatorName.TabIndex = 101
        Me.LbLOperatorName.Text = "Operator Name"
        Me.LbLOperatorName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLTrainID
        '
        Me.LbLTrainID.BackColor = System.Drawing.SystemColors.Control
        Me.LbLTrainID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLTrainID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLTrainID.Location = New System.Drawing.Point(14, 16)
        Me.LbLTrainID.Name = "LbLTrainID"
        Me.LbLTrainID.Size = New System.Drawing.Size(63, 22)
        Me.LbLTrainID.TabIndex = 99
        Me.LbLTrainID.Text = "Train ID"
        Me.LbLTrainID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GrVehicleType
        '
        Me.GrVehicleType.Controls.Add(Me.RBTruck)
        Me.GrVehicleType.Controls.Add(Me.RBTrain)
        Me.GrVehicleType.Location = New System.Drawing.Point(212, 145)
        Me.GrVehicleType.Name = "GrVehicleType"
        Me.GrVehicleType.Size = New System.Drawing.Size(135, 51)
        Me.GrVehicleType.TabIndex = 163
        Me.GrVehicleType.TabStop = False
        Me.GrVehicleType.Text = "Vehicle Type"
        '
        'RBTruck
        '
        Me.RBTruck.Location = New System.Drawing.Point(80, 24)
        Me.RBTruck.Name = "RBTruck"
        Me.RBTruck.Size = New System.Drawing.Size(51, 14)
        Me.RBTruck.TabIndex = 1
        Me.RBTruck.Text = "Truck"
        '
        'RBTrain
        '
        Me.RBTrain.Checked = True
        Me.RBTrain.Location = New System.Drawing.Point(9, 22)
        Me.RBTrain.Name = "RBTrain"
        Me.RBTrain.Size = New System.Drawing.Size(47, 16)
        Me.RBTrain.TabIndex = 0
        Me.RBTrain.TabStop = True
        Me.RBTrain.Text = "Train"
        '
        'btnConfirmParameters
        '
        Me.btnConfirmParameters.Bevel.Style = CType(0, NineRays.Win.Widgets.BevelStyle)
        Me.btnConfirmParameters.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnConfirmParameters.Enabled = False
        Me.btnConfirmParameters.FaceColor = System.Drawing.Color.Gray
        Me.btnConfirmParameters.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnConfirmParameters.ForeColor = System.Drawing.Color.White
        Me.btnConfirmParameters.HighlightColor = System.Drawing.Color.LightSteelBlue
        Me.btnConfirmParameters.Location = New System.Drawing.Point(221, 160)
        Me.btnConfirmParameters.Name = "btnConfirmParameters"
        Me.btnConfirmParameters.Size = New System.Drawing.Size(116, 33)
        Me.btnConfirmParameters.TabIndex = 160
        Me.btnConfirmParameters.Text = "Confirm Parameters"
        Me.btnConfirmParameters.Visible = False
        '
        'lblErrMessage
        '
        Me.lblErrMessage.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.lblErrMessage.BackColor = System.Drawing.SystemColors.ControlText
        Me.lblErrMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblErrMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.lblErrMessage.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblErrMessage.Location = New System.Drawing.Point(0, 427)
        Me.lblErrMessage.Name = "lblErrMessage"
        Me.lblErrMessage.Size = New System.Drawing.Size(728, 22)
        Me.lblErrMessage.TabIndex = 147
        Me.lblErrMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblErrMessage.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 452)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(697, 14)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 146
        Me.ProgressBar1.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'Cbx_Unit
        '
        Me.Cbx_Unit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.Cbx_Unit.Items.AddRange(New Object() {"g", "kg", "ton", "oz", "lb"})
        Me.Cbx_Unit.Location = New System.Drawing.Point(640, 272)
        Me.Cbx_Unit.Name = "Cbx_Unit"
        Me.Cbx_Unit.Size = New System.Drawing.Size(47, 24)
        Me.Cbx_Unit.TabIndex = 149
        Me.Cbx_Unit.Text = "kg"
        Me.Cbx_Unit.Visible = False
        '
        'LBLWork
        '
        Me.LBLWork.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.LBLWork.Location = New System.Drawing.Point(464, 352)
        Me.LBLWork.Name = "LBLWork"
        Me.LBLWork.Size = New System.Drawing.Size(33, 23)
        Me.LBLWork.TabIndex = 150
        Me.LBLWork.Text = "Work"
        Me.LBLWork.Visible = False
        '
        'btnStartEnd_Train
        '
        Me.btnStartEnd_Train.Bevel.Style = CType(0, NineRays.Win.Widgets.BevelStyle)
        Me.btnStartEnd_Train.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStartEnd_Train.FaceColor = System.Drawing.Color.Gray
        Me.btnStartEnd_Train.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnStartEnd_Train.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.btnStartEnd_Train.HighlightColor = System.Drawing.Color.LightSteelBlue
        Me.btnStartEnd_Train.Location = New System.Drawing.Point(77, 374)
        Me.btnStartEnd_Train.Name = "btnStartEnd_Train"
        Me.btnStartEnd_Train.Size = New System.Drawing.Size(56, 54)
        Me.btnStartEnd_Train.TabIndex = 152
        Me.btnStartEnd_Train.Text = cStart_Train
        '
        'TxtGetText
        '
        Me.TxtGetText.Location = New System.Drawing.Point(520, ciFilter_Max)
        Me.TxtGetText.Multiline = True
        Me.TxtGetText.Name = "TxtGetText"
        Me.TxtGetText.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TxtGetText.Size = New System.Drawing.Size(192, 128)
        Me.TxtGetText.TabIndex = 153
        Me.TxtGetText.Text = ""
        '
        'GrFiltering
        '
        Me.GrFiltering.BackColor = System.Drawing.SystemColors.ControlDark
        Me.GrFiltering.Controls.Add(Me.LBLFilter1)
        Me.GrFiltering.Controls.Add(Me.LBLFilter2)
        Me.GrFiltering.Controls.Add(Me.txtFilter1)
        Me.GrFiltering.Controls.Add(Me.txtFilter2)
        Me.GrFiltering.Controls.Add(Me.LbLDecimator)
        Me.GrFiltering.Controls.Add(Me.txtDecimator)
        Me.GrFiltering.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GrFiltering.Location = New System.Drawing.Point(184, 120)
        Me.GrFiltering.Name = "GrFiltering"
        Me.GrFiltering.Size = New System.Drawing.Size(168, 112)
        Me.GrFiltering.TabIndex = 155
        Me.GrFiltering.TabStop = False
        Me.GrFiltering.Text = "Filtering (Read Only)"
        Me.GrFiltering.Visible = False
        '
        'LBLFilter1
        '
        Me.LBLFilter1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.LBLFilter1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LBLFilter1.Location = New System.Drawing.Point(20, 21)
        Me.LBLFilter1.Name = "LBLFilter1"
        Me.LBLFilter1.Size = New System.Drawing.Size(65, 22)
        Me.LBLFilter1.TabIndex = 109
        Me.LBLFilter1.Text = "Filter1"
        Me.LBLFilter1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LBLFilter2
        '
        Me.LBLFilter2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.LBLFilter2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LBLFilter2.Location = New System.Drawing.Point(20, 50)
        Me.LBLFilter2.Name = "LBLFilter2"
        Me.LBLFilter2.Size = New System.Drawing.Size(65, 22)
        Me.LBLFilter2.TabIndex = 108
        Me.LBLFilter2.Text = "Filter2"
        Me.LBLFilter2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFilter1
        '
        Me.txtFilter1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtFilter1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtFilter1.Location = New System.Drawing.Point(95, 21)
        Me.txtFilter1.Name = "txtFilter1"
        Me.txtFilter1.ReadOnly = True
        Me.txtFilter1.Size = New System.Drawing.Size(48, 22)
        Me.txtFilter1.TabIndex = 107
        Me.txtFilter1.Text = ""
        '
        'txtFilter2
        '
        Me.txtFilter2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtFilter2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtFilter2.Location = New System.Drawing.Point(95, 50)
        Me.txtFilter2.Name = "txtFilter2"
        Me.txtFilter2.ReadOnly = True
        Me.txtFilter2.Size = New System.Drawing.Size(48, 22)
        Me.txtFilter2.TabIndex = 106
        Me.txtFilter2.Text = ""
        '
        'LbLDecimator
        '
        Me.LbLDecimator.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.LbLDecimator.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLDecimator.Location = New System.Drawing.Point(20, 78)
        Me.LbLDecimator.Name = "LbLDecimator"
        Me.LbLDecimator.Size = New System.Drawing.Size(65, 22)
        Me.LbLDecimator.TabIndex = 101
        Me.LbLDecimator.Text = "Decimator"
        Me.LbLDecimator.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDecimator
        '
        Me.txtDecimator.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtDecimator.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtDecimator.Location = New System.Drawing.Point(95, 78)
        Me.txtDecimator.Name = "txtDecimator"
        Me.txtDecimator.ReadOnly = True
        Me.txtDecimator.Size = New System.Drawing.Size(48, 22)
        Me.txtDecimator.TabIndex = 100
        Me.txtDecimator.Text = ""
        '
        'TimerCurWgt
        '
        '
        'GrAutoZero
        '
        Me.GrAutoZero.BackColor = System.Drawing.SystemColors.ControlDark
        Me.GrAutoZero.Controls.Add(Me.chkAutoZeroAct)
        Me.GrAutoZero.Controls.Add(Me.txtAutoZero_TimeLimit)
        Me.GrAutoZero.Controls.Add(Me.txtAutoZeroMax)
        Me.GrAutoZero.Controls.Add(Me.txtAutoZeroMin)
        Me.GrAutoZero.Controls.Add(Me.LbLUnit_AutoZero_TimeLimit)
        Me.GrAutoZero.Controls.Add(Me.LbLUnit_AutoZeroMin)
        Me.GrAutoZero.Controls.Add(Me.LbLUnit_AutoZeroMax)
        Me.GrAutoZero.Controls.Add(Me.LbLAutoZeroMax)
        Me.GrAutoZero.Controls.Add(Me.LbLAutoZero_TimeLimit)
        Me.GrAutoZero.Controls.Add(Me.LbLAutoZeroMin)
        Me.GrAutoZero.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GrAutoZero.Location = New System.Drawing.Point(184, 152)
        Me.GrAutoZero.Name = "GrAutoZero"
        Me.GrAutoZero.Size = New System.Drawing.Size(168, 112)
        Me.GrAutoZero.TabIndex = 157
        Me.GrAutoZero.TabStop = False
        Me.GrAutoZero.Text = "Auto Zero (Read Only)"
        '
        'chkAutoZeroAct
        '
        Me.chkAutoZeroAct.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.chkAutoZeroAct.Enabled = False
        Me.chkAutoZeroAct.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.chkAutoZeroAct.ForeColor = System.Drawing.Color.Black
        Me.chkAutoZeroAct.Location = New System.Drawing.Point(8, 19)
        Me.chkAutoZeroAct.Name = "chkAutoZeroAct"
        Me.chkAutoZeroAct.Size = New System.Drawing.Size(72, 18)
        Me.chkAutoZeroAct.TabIndex = 134
        Me.chkAutoZeroAct.Text = "Activate"
        '
        'txtAutoZero_TimeLimit
        '
        Me.txtAutoZero_TimeLimit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtAutoZero_TimeLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtAutoZero_TimeLimit.Location = New System.Drawing.Point(70, 86)
        Me.txtAutoZero_TimeLimit.Name = "txtAutoZero_TimeLimit"
        Me.txtAutoZero_TimeLimit.ReadOnly = True
        Me.txtAutoZero_TimeLimit.Size = New System.Drawing.Size(47, 20)
        Me.txtAutoZero_TimeLimit.TabIndex = 111
        Me.txtAutoZero_TimeLimit.Text = "4"
        '
        'txtAutoZeroMax
        '
        Me.txtAutoZeroMax.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtAutoZeroMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtAutoZeroMax.Location = New System.Drawing.Point(70, 38)
        Me.txtAutoZeroMax.Name = "txtAutoZeroMax"
        Me.txtAutoZeroMax.ReadOnly = True
        Me.txtAutoZeroMax.Size = New System.Drawing.Size(47, 20)
        Me.txtAutoZeroMax.TabIndex = 110
        Me.txtAutoZeroMax.Text = "12"
        '
        'txtAutoZeroMin
        '
        Me.txtAutoZeroMin.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.txtAutoZeroMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtAutoZeroMin.Location = New System.Drawing.Point(71, 61)
        Me.txtAutoZeroMin.Name = "txtAutoZeroMin"
        Me.txtAutoZeroMin.ReadOnly = True
        Me.txtAutoZeroMin.Size = New System.Drawing.Size(47, 20)
        Me.txtAutoZeroMin.TabIndex = 109
        Me.txtAutoZeroMin.Text = "-5"
        '
        'LbLUnit_AutoZero_TimeLimit
        '
        Me.LbLUnit_AutoZero_TimeLimit.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.LbLUnit_AutoZero_TimeLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnit_AutoZero_TimeLimit.Location = New System.Drawing.Point(126, 86)
        Me.LbLUnit_AutoZero_TimeLimit.Name = "LbLUnit_AutoZero_TimeLimit"
        Me.LbLUnit_AutoZero_TimeLimit.Size = New System.Drawing.Size(32, 20)
        Me.LbLUnit_AutoZero_TimeLimit.TabIndex = 102
        Me.LbLUnit_AutoZero_TimeLimit.Text = "sec."
        Me.LbLUnit_AutoZero_TimeLimit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLUnit_AutoZeroMin
        '
        Me.LbLUnit_AutoZeroMin.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.LbLUnit_AutoZeroMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnit_AutoZeroMin.Location = New System.Drawing.Point(126, 61)
        Me.LbLUnit_AutoZeroMin.Name = "LbLUnit_AutoZeroMin"
        Me.LbLUnit_AutoZeroMin.Size = New System.Drawing.Size(30, 20)
        Me.LbLUnit_AutoZeroMin.TabIndex = 101
        Me.LbLUnit_AutoZeroMin.Text = "kg"
        Me.LbLUnit_AutoZeroMin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLUnit_AutoZeroMax
        '
        Me.LbLUnit_AutoZeroMax.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.LbLUnit_AutoZeroMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnit_AutoZeroMax.Location = New System.Drawing.Point(126, 38)
        Me.LbLUnit_AutoZeroMax.Name = "LbLUnit_AutoZeroMax"
        Me.LbLUnit_AutoZeroMax.Size = New System.Drawing.Size(32, 20)
        Me.LbLUnit_AutoZeroMax.TabIndex = 100
        Me.LbLUnit_AutoZeroMax.Text = "kg"
        Me.LbLUnit_AutoZeroMax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLAutoZeroMax
        '
        Me.LbLAutoZeroMax.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.LbLAutoZeroMax.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAutoZeroMax.Location = New System.Drawing.Point(8, 38)
        Me.LbLAutoZeroMax.Name = "LbLAutoZeroMax"
        Me.LbLAutoZeroMax.Size = New System.Drawing.Size(64, 20)
        Me.LbLAutoZeroMax.TabIndex = 99
        Me.LbLAutoZeroMax.Text = "Max Zero  "
        Me.LbLAutoZeroMax.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLAutoZero_TimeLimit
        '
        Me.LbLAutoZero_TimeLimit.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.LbLAutoZero_TimeLimit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAutoZero_TimeLimit.Location = New System.Drawing.Point(8, 86)
        Me.LbLAutoZero_TimeLimit.Name = "LbLAutoZero_TimeLimit"
        Me.LbLAutoZero_TimeLimit.Size = New System.Drawing.Size(64, 20)
        Me.LbLAutoZero_TimeLimit.TabIndex = 98
        Me.LbLAutoZero_TimeLimit.Text = "Time limit  "
        Me.LbLAutoZero_TimeLimit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LbLAutoZeroMin
        '
        Me.LbLAutoZeroMin.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.LbLAutoZeroMin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLAutoZeroMin.Location = New System.Drawing.Point(8, 61)
        Me.LbLAutoZeroMin.Name = "LbLAutoZeroMin"
        Me.LbLAutoZeroMin.Size = New System.Drawing.Size(64, 20)
        Me.LbLAutoZeroMin.TabIndex = 97
        Me.LbLAutoZeroMin.Text = "Min Zero  "
        Me.LbLAutoZeroMin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnReport
        '
        Me.btnReport.Bevel.Style = CType(0, NineRays.Win.Widgets.BevelStyle)
        Me.btnReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnReport.Enabled = False
        Me.btnReport.FaceColor = System.Drawing.Color.Gray
        Me.btnReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnReport.ForeColor = System.Drawing.Color.White
        Me.btnReport.HighlightColor = System.Drawing.Color.LightSteelBlue
        Me.btnReport.Location = New System.Drawing.Point(331, 374)
        Me.btnReport.Name = "btnReport"
        Me.btnReport.Size = New System.Drawing.Size(56, 54)
        Me.btnReport.TabIndex = 159
        Me.btnReport.Text = "Report"
        '
        'GrWagon
        '
        Me.GrWagon.BackColor = System.Drawing.Color.Green
        Me.GrWagon.Controls.Add(Me.LBLFirmName)
        Me.GrWagon.Controls.Add(Me.mtrxUnit)
        Me.GrWagon.Controls.Add(Me.mtrxAxle)
        Me.GrWagon.Controls.Add(Me.DLED_TRAIN_Wgt)
        Me.GrWagon.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.GrWagon.ForeColor = System.Drawing.SystemColors.ControlLightLight
        Me.GrWagon.Location = New System.Drawing.Point(8, 279)
        Me.GrWagon.Name = "GrWagon"
        Me.GrWagon.Size = New System.Drawing.Size(496, 96)
        Me.GrWagon.TabIndex = 160
        Me.GrWagon.TabStop = False
        Me.GrWagon.Text = " Axle  "
        '
        'LBLFirmName
        '
        Me.LBLFirmName.AutoSize = True
        Me.LBLFirmName.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LBLFirmName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LBLFirmName.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LBLFirmName.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.LBLFirmName.Location = New System.Drawing.Point(80, 8)
        Me.LBLFirmName.Name = "LBLFirmName"
        Me.LBLFirmName.Size = New System.Drawing.Size(68, 20)
        Me.LBLFirmName.TabIndex = 160
        Me.LBLFirmName.Text = "Firm Name"
        Me.LBLFirmName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'mtrxUnit
        '
        Me.mtrxUnit.Bevel.InnerBorder = True
        Me.mtrxUnit.Bevel.OutterBorder = True
        Me.mtrxUnit.Bevel.Style = CType(6, NineRays.Win.Widgets.BevelStyle)
        Me.mtrxUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.mtrxUnit.ForeColor = System.Drawing.Color.Red
        Me.mtrxUnit.Location = New System.Drawing.Point(369, 27)
        Me.mtrxUnit.Name = "mtrxUnit"
        Me.mtrxUnit.ScrollInterval = 10
        Me.mtrxUnit.Size = New System.Drawing.Size(91, 55)
        Me.mtrxUnit.TabIndex = 159
        Me.mtrxUnit.Text = "kg"
        Me.mtrxUnit.Visible = False
        '
        'mtrxAxle
        '
        Me.mtrxAxle.Bevel.InnerBorder = True
        Me.mtrxAxle.Bevel.OutterBorder = True
        Me.mtrxAxle.Bevel.Style = CType(6, NineRays.Win.Widgets.BevelStyle)
        Me.mtrxAxle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.mtrxAxle.ForeColor = System.Drawing.Color.Red
        Me.mtrxAxle.Location = New System.Drawing.Point(31, 27)
        Me.mtrxAxle.Name = "mtrxAxle"
        Me.mtrxAxle.ScrollInterval = 10
        Me.mtrxAxle.Size = New System.Drawing.Size(127, 55)
        Me.mtrxAxle.TabIndex = 158
        Me.mtrxAxle.Text = "#1"
        Me.mtrxAxle.Visible = False
        '
        'DLED_TRAIN_Wgt
        '
        Me.DLED_TRAIN_Wgt.BackColor = System.Drawing.Color.Black
        Me.DLED_TRAIN_Wgt.Bevel.InnerBorder = True
        Me.DLED_TRAIN_Wgt.Bevel.OutterBorder = True
        Me.DLED_TRAIN_Wgt.Bevel.Style = CType(6, NineRays.Win.Widgets.BevelStyle)
        Me.DLED_TRAIN_Wgt.Digits.ActiveColor = System.Drawing.Color.Red
        Me.DLED_TRAIN_Wgt.Digits.AntiAlias = True
        Me.DLED_TRAIN_Wgt.Digits.DigitHeight = 40
        Me.DLED_TRAIN_Wgt.Digits.DigitSpace = 5
        Me.DLED_TRAIN_Wgt.Digits.DigitWidth = 16
        Me.DLED_TRAIN_Wgt.Digits.InactiveColor = System.Drawing.Color.Black
        Me.DLED_TRAIN_Wgt.Digits.SegmentThickness = 5
        Me.DLED_TRAIN_Wgt.Font = New System.Drawing.Font("Times New Roman", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.DLED_TRAIN_Wgt.ForeColor = System.Drawing.Color.Black
        Me.DLED_TRAIN_Wgt.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DLED_TRAIN_Wgt.Location = New System.Drawing.Point(179, 27)
        Me.DLED_TRAIN_Wgt.Name = "DLED_TRAIN_Wgt"
        Me.DLED_TRAIN_Wgt.Size = New System.Drawing.Size(168, 55)
        Me.DLED_TRAIN_Wgt.TabIndex = 152
        Me.DLED_TRAIN_Wgt.Text = "78995439"
        '
        'btnSaveAs
        '
        Me.btnSaveAs.Bevel.Style = CType(0, NineRays.Win.Widgets.BevelStyle)
        Me.btnSaveAs.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSaveAs.Enabled = False
        Me.btnSaveAs.FaceColor = System.Drawing.Color.Gray
        Me.btnSaveAs.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnSaveAs.ForeColor = System.Drawing.Color.White
        Me.btnSaveAs.HighlightColor = System.Drawing.Color.LightSteelBlue
        Me.btnSaveAs.Location = New System.Drawing.Point(137, 374)
        Me.btnSaveAs.Name = "btnSaveAs"
        Me.btnSaveAs.Size = New System.Drawing.Size(57, 54)
        Me.btnSaveAs.TabIndex = 161
        Me.btnSaveAs.Text = "Save As"
        '
        'btnStop
        '
        Me.btnStop.Bevel.Style = CType(0, NineRays.Win.Widgets.BevelStyle)
        Me.btnStop.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnStop.Enabled = False
        Me.btnStop.FaceColor = System.Drawing.Color.Gray
        Me.btnStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnStop.ForeColor = System.Drawing.Color.White
        Me.btnStop.HighlightColor = System.Drawing.Color.LightSteelBlue
        Me.btnStop.Location = New System.Drawing.Point(389, 374)
        Me.btnStop.Name = "btnStop"
        Me.btnStop.Size = New System.Drawing.Size(56, 54)
        Me.btnStop.TabIndex = 162
        Me.btnStop.Text = cEnd_Train
        '
        'LbLRels
        '
        Me.LbLRels.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.LbLRels.BackColor = System.Drawing.Color.DimGray
        Me.LbLRels.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LbLRels.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLRels.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LbLRels.Location = New System.Drawing.Point(18, 427)
        Me.LbLRels.Name = "LbLRels"
        Me.LbLRels.Size = New System.Drawing.Size(694, 19)
        Me.LbLRels.TabIndex = 163
        Me.LbLRels.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mtrxWagonWgt
        '
        Me.mtrxWagonWgt.Bevel.InnerBorder = True
        Me.mtrxWagonWgt.Bevel.OutterBorder = True
        Me.mtrxWagonWgt.Bevel.Style = CType(6, NineRays.Win.Widgets.BevelStyle)
        Me.mtrxWagonWgt.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.mtrxWagonWgt.ForeColor = System.Drawing.Color.GreenYellow
        Me.mtrxWagonWgt.Location = New System.Drawing.Point(8, 272)
        Me.mtrxWagonWgt.Name = "mtrxWagonWgt"
        Me.mtrxWagonWgt.ScrollInterval = 50
        Me.mtrxWagonWgt.Size = New System.Drawing.Size(343, 80)
        Me.mtrxWagonWgt.TabIndex = 169
        Me.mtrxWagonWgt.Text = "Gross: 9999 kg"
        Me.mtrxWagonWgt.Visible = False
        '
        'mtrxWagonNumber
        '
        Me.mtrxWagonNumber.Bevel.InnerBorder = True
        Me.mtrxWagonNumber.Bevel.OutterBorder = True
        Me.mtrxWagonNumber.Bevel.Style = CType(6, NineRays.Win.Widgets.BevelStyle)
        Me.mtrxWagonNumber.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mtrxWagonNumber.ForeColor = System.Drawing.Color.GreenYellow
        Me.mtrxWagonNumber.Location = New System.Drawing.Point(72, 416)
        Me.mtrxWagonNumber.Name = "mtrxWagonNumber"
        Me.mtrxWagonNumber.ScrollInterval = 50
        Me.mtrxWagonNumber.Size = New System.Drawing.Size(343, 100)
        Me.mtrxWagonNumber.TabIndex = 170
        Me.mtrxWagonNumber.Text = "Wagon #"
        Me.mtrxWagonNumber.Visible = False
        '
        'btnCancelReport
        '
        Me.btnCancelReport.Bevel.Style = CType(0, NineRays.Win.Widgets.BevelStyle)
        Me.btnCancelReport.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnCancelReport.Enabled = False
        Me.btnCancelReport.FaceColor = System.Drawing.Color.Gray
        Me.btnCancelReport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.btnCancelReport.ForeColor = System.Drawing.Color.White
        Me.btnCancelReport.HighlightColor = System.Drawing.Color.LightSteelBlue
        Me.btnCancelReport.Location = New System.Drawing.Point(331, 374)
        Me.btnCancelReport.Name = "btnCancelReport"
        Me.btnCancelReport.Size = New System.Drawing.Size(56, 54)
        Me.btnCancelReport.TabIndex = 171
        Me.btnCancelReport.Text = "Cancel Report"
        Me.btnCancelReport.Visible = False
        '
        'StatusBarTrain
        '
        Me.StatusBarTrain.Location = New System.Drawing.Point(0, 479)
        Me.StatusBarTrain.Name = "StatusBarTrain"
        Me.StatusBarTrain.Size = New System.Drawing.Size(728, 22)
        Me.StatusBarTrain.TabIndex = 173
        '
        'GrWim_Parameters
        '
        Me.GrWim_Parameters.BackColor = System.Drawing.SystemColors.ControlDark
        Me.GrWim_Parameters.Controls.Add(Me.LbLMaxSpeed)
        Me.GrWim_Parameters.Controls.Add(Me.txtThreshold)
        Me.GrWim_Parameters.Controls.Add(Me.txtMaxSpeed)
        Me.GrWim_Parameters.Controls.Add(Me.LbLUnit_MaxSpeed)
        Me.GrWim_Parameters.Controls.Add(Me.txtScaleWidth)
        Me.GrWim_Parameters.Controls.Add(Me.LbLUnit_ScaleWidth)
        Me.GrWim_Parameters.Controls.Add(Me.LbLScaleWidth)
        Me.GrWim_Parameters.Controls.Add(Me.LbLUnit_threshold)
        Me.GrWim_Parameters.Controls.Add(Me.LbLThreshold)
        Me.GrWim_Parameters.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GrWim_Parameters.Location = New System.Drawing.Point(488, 312)
        Me.GrWim_Parameters.Name = "GrWim_Parameters"
        Me.GrWim_Parameters.Size = New System.Drawing.Size(219, 112)
        Me.GrWim_Parameters.TabIndex = 174
        Me.GrWim_Parameters.TabStop = False
        Me.GrWim_Parameters.Text = "Physical (Read Only)"
        '
        'LbLMaxSpeed
        '
        Me.LbLMaxSpeed.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.LbLMaxSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLMaxSpeed.Location = New System.Drawing.Point(28, 86)
        Me.LbLMaxSpeed.Name = "LbLMaxSpeed"
        Me.LbLMaxSpeed.Size = New System.Drawing.Size(83, 16)
        Me.LbLMaxSpeed.TabIndex = 122
        Me.LbLMaxSpeed.Text = "Max Speed "
        Me.LbLMaxSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtThreshold
        '
        Me.txtThreshold.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtThreshold.AutoSize = False
        Me.txtThreshold.BackColor = System.Drawing.SystemColors.Window
        Me.txtThreshold.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtThreshold.Location = New System.Drawing.Point(118, 26)
        Me.txtThreshold.Name = "txtThreshold"
        Me.txtThreshold.ReadOnly = True
        Me.txtThreshold.Size = New System.Drawing.Size(50, 22)
        Me.txtThreshold.TabIndex = 159
        Me.txtThreshold.Text = "200"
        '
        'txtMaxSpeed
        '
        Me.txtMaxSpeed.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtMaxSpeed.BackColor = System.Drawing.SystemColors.Menu
        Me.txtMaxSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtMaxSpeed.Location = New System.Drawing.Point(118, 80)
        Me.txtMaxSpeed.Name = "txtMaxSpeed"
        Me.txtMaxSpeed.ReadOnly = True
        Me.txtMaxSpeed.Size = New System.Drawing.Size(50, 22)
        Me.txtMaxSpeed.TabIndex = 124
        Me.txtMaxSpeed.Text = "35"
        '
        'LbLUnit_MaxSpeed
        '
        Me.LbLUnit_MaxSpeed.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.LbLUnit_MaxSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnit_MaxSpeed.Location = New System.Drawing.Point(172, 86)
        Me.LbLUnit_MaxSpeed.Name = "LbLUnit_MaxSpeed"
        Me.LbLUnit_MaxSpeed.Size = New System.Drawing.Size(43, 16)
        Me.LbLUnit_MaxSpeed.TabIndex = 123
        Me.LbLUnit_MaxSpeed.Text = "km / h"
        Me.LbLUnit_MaxSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtScaleWidth
        '
        Me.txtScaleWidth.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.txtScaleWidth.BackColor = System.Drawing.SystemColors.Menu
        Me.txtScaleWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtScaleWidth.Location = New System.Drawing.Point(118, 52)
        Me.txtScaleWidth.Name = "txtScaleWidth"
        Me.txtScaleWidth.ReadOnly = True
        Me.txtScaleWidth.Size = New System.Drawing.Size(50, 22)
        Me.txtScaleWidth.TabIndex = 112
        Me.txtScaleWidth.Text = "0.83"
        '
        'LbLUnit_ScaleWidth
        '
        Me.LbLUnit_ScaleWidth.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.LbLUnit_ScaleWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnit_ScaleWidth.Location = New System.Drawing.Point(172, 60)
        Me.LbLUnit_ScaleWidth.Name = "LbLUnit_ScaleWidth"
        Me.LbLUnit_ScaleWidth.Size = New System.Drawing.Size(39, 16)
        Me.LbLUnit_ScaleWidth.TabIndex = 111
        Me.LbLUnit_ScaleWidth.Text = "m"
        Me.LbLUnit_ScaleWidth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLScaleWidth
        '
        Me.LbLScaleWidth.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.LbLScaleWidth.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLScaleWidth.Location = New System.Drawing.Point(26, 60)
        Me.LbLScaleWidth.Name = "LbLScaleWidth"
        Me.LbLScaleWidth.Size = New System.Drawing.Size(85, 16)
        Me.LbLScaleWidth.TabIndex = 110
        Me.LbLScaleWidth.Text = "Scale Width"
        Me.LbLScaleWidth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LbLUnit_threshold
        '
        Me.LbLUnit_threshold.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.LbLUnit_threshold.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnit_threshold.Location = New System.Drawing.Point(172, 28)
        Me.LbLUnit_threshold.Name = "LbLUnit_threshold"
        Me.LbLUnit_threshold.Size = New System.Drawing.Size(40, 16)
        Me.LbLUnit_threshold.TabIndex = 108
        Me.LbLUnit_threshold.Text = "kg"
        Me.LbLUnit_threshold.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLThreshold
        '
        Me.LbLThreshold.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.LbLThreshold.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLThreshold.Location = New System.Drawing.Point(34, 30)
        Me.LbLThreshold.Name = "LbLThreshold"
        Me.LbLThreshold.Size = New System.Drawing.Size(77, 16)
        Me.LbLThreshold.TabIndex = 107
        Me.LbLThreshold.Text = "Threshold"
        Me.LbLThreshold.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GrNewWimParam
        '
        Me.GrNewWimParam.BackColor = System.Drawing.SystemColors.ControlDark
        Me.GrNewWimParam.Controls.Add(Me.txtExpectedSpeed)
        Me.GrNewWimParam.Controls.Add(Me.LbLUnitExpectedSpeed)
        Me.GrNewWimParam.Controls.Add(Me.LbLExpectedSpeed)
        Me.GrNewWimParam.Controls.Add(Me.TxtIntegration)
        Me.GrNewWimParam.Controls.Add(Me.LbLUnitIntegration)
        Me.GrNewWimParam.Controls.Add(Me.LbLIntegration)
        Me.GrNewWimParam.Controls.Add(Me.txtMainReadings)
        Me.GrNewWimParam.Controls.Add(Me.LbLUnitMainReadings)
        Me.GrNewWimParam.Controls.Add(Me.LbLMainReadings)
        Me.GrNewWimParam.Controls.Add(Me.txtStartNoise)
        Me.GrNewWimParam.Controls.Add(Me.LbLUnitStartNoise)
        Me.GrNewWimParam.Controls.Add(Me.LbLStartNoise)
        Me.GrNewWimParam.Controls.Add(Me.txtStartUpTimeout_ms)
        Me.GrNewWimParam.Controls.Add(Me.LbLUnitStartUp_ms)
        Me.GrNewWimParam.Controls.Add(Me.LbLStartUpTimeout_ms)
        Me.GrNewWimParam.Controls.Add(Me.GroupBox1)
        Me.GrNewWimParam.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.GrNewWimParam.Location = New System.Drawing.Point(264, 40)
        Me.GrNewWimParam.Name = "GrNewWimParam"
        Me.GrNewWimParam.Size = New System.Drawing.Size(219, 144)
        Me.GrNewWimParam.TabIndex = 177
        Me.GrNewWimParam.TabStop = False
        Me.GrNewWimParam.Text = "Internal  (Read Only)"
        '
        'txtExpectedSpeed
        '
        Me.txtExpectedSpeed.BackColor = System.Drawing.SystemColors.Window
        Me.txtExpectedSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtExpectedSpeed.Location = New System.Drawing.Point(128, 111)
        Me.txtExpectedSpeed.Name = "txtExpectedSpeed"
        Me.txtExpectedSpeed.ReadOnly = True
        Me.txtExpectedSpeed.Size = New System.Drawing.Size(40, 22)
        Me.txtExpectedSpeed.TabIndex = 157
        Me.txtExpectedSpeed.Text = "30"
        '
        'LbLUnitExpectedSpeed
        '
        Me.LbLUnitExpectedSpeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLUnitExpectedSpeed.Location = New System.Drawing.Point(172, 119)
        Me.LbLUnitExpectedSpeed.Name = "LbLUnitExpectedSpeed"
        Me.LbLUnitExpectedSpeed.Size = New System.Drawing.Size(36, 16)
        Me.LbLUnitExpectedSpeed.TabIndex = 156
        Me.LbLUnitExpectedSpeed.Text = "km/h"
        Me.LbLUnitExpectedSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLExpectedSpeed
        '
        Me.LbLExpectedSpeed.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLExpectedSpeed.Location = New System.Drawing.Point(8, 119)
        Me.LbLExpectedSpeed.Name = "LbLExpectedSpeed"
        Me.LbLExpectedSpeed.Size = New System.Drawing.Size(116, 16)
        Me.LbLExpectedSpeed.TabIndex = 155
        Me.LbLExpectedSpeed.Text = "Expected Speed"
        Me.LbLExpectedSpeed.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtIntegration
        '
        Me.TxtIntegration.BackColor = System.Drawing.SystemColors.Menu
        Me.TxtIntegration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.TxtIntegration.Location = New System.Drawing.Point(128, 88)
        Me.TxtIntegration.Name = "TxtIntegration"
        Me.TxtIntegration.ReadOnly = True
        Me.TxtIntegration.Size = New System.Drawing.Size(40, 22)
        Me.TxtIntegration.TabIndex = 154
        Me.TxtIntegration.Text = "30"
        '
        'LbLUnitIntegration
        '
        Me.LbLUnitIntegration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnitIntegration.Location = New System.Drawing.Point(160, 96)
        Me.LbLUnitIntegration.Name = "LbLUnitIntegration"
        Me.LbLUnitIntegration.Size = New System.Drawing.Size(52, 16)
        Me.LbLUnitIntegration.TabIndex = 153
        Me.LbLUnitIntegration.Text = "readings"
        Me.LbLUnitIntegration.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LbLUnitIntegration.Visible = False
        '
        'LbLIntegration
        '
        Me.LbLIntegration.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLIntegration.Location = New System.Drawing.Point(4, 96)
        Me.LbLIntegration.Name = "LbLIntegration"
        Me.LbLIntegration.Size = New System.Drawing.Size(124, 16)
        Me.LbLIntegration.TabIndex = 152
        Me.LbLIntegration.Text = "Integration Correction"
        Me.LbLIntegration.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMainReadings
        '
        Me.txtMainReadings.BackColor = System.Drawing.SystemColors.Window
        Me.txtMainReadings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtMainReadings.Location = New System.Drawing.Point(128, 64)
        Me.txtMainReadings.Name = "txtMainReadings"
        Me.txtMainReadings.ReadOnly = True
        Me.txtMainReadings.Size = New System.Drawing.Size(40, 22)
        Me.txtMainReadings.TabIndex = 151
        Me.txtMainReadings.Text = "30"
        '
        'LbLUnitMainReadings
        '
        Me.LbLUnitMainReadings.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnitMainReadings.Location = New System.Drawing.Point(176, 70)
        Me.LbLUnitMainReadings.Name = "LbLUnitMainReadings"
        Me.LbLUnitMainReadings.Size = New System.Drawing.Size(22, 16)
        Me.LbLUnitMainReadings.TabIndex = 150
        Me.LbLUnitMainReadings.Text = "%"
        Me.LbLUnitMainReadings.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLMainReadings
        '
        Me.LbLMainReadings.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLMainReadings.Location = New System.Drawing.Point(32, 70)
        Me.LbLMainReadings.Name = "LbLMainReadings"
        Me.LbLMainReadings.Size = New System.Drawing.Size(84, 16)
        Me.LbLMainReadings.TabIndex = 149
        Me.LbLMainReadings.Text = "Sensitivity"
        Me.LbLMainReadings.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtStartNoise
        '
        Me.txtStartNoise.BackColor = System.Drawing.SystemColors.Window
        Me.txtStartNoise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtStartNoise.Location = New System.Drawing.Point(128, 40)
        Me.txtStartNoise.Name = "txtStartNoise"
        Me.txtStartNoise.ReadOnly = True
        Me.txtStartNoise.Size = New System.Drawing.Size(40, 22)
        Me.txtStartNoise.TabIndex = 148
        Me.txtStartNoise.Text = "30"
        '
        'LbLUnitStartNoise
        '
        Me.LbLUnitStartNoise.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnitStartNoise.Location = New System.Drawing.Point(176, 47)
        Me.LbLUnitStartNoise.Name = "LbLUnitStartNoise"
        Me.LbLUnitStartNoise.Size = New System.Drawing.Size(24, 16)
        Me.LbLUnitStartNoise.TabIndex = 147
        Me.LbLUnitStartNoise.Text = "%"
        Me.LbLUnitStartNoise.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLStartNoise
        '
        Me.LbLStartNoise.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLStartNoise.Location = New System.Drawing.Point(20, 47)
        Me.LbLStartNoise.Name = "LbLStartNoise"
        Me.LbLStartNoise.Size = New System.Drawing.Size(96, 16)
        Me.LbLStartNoise.TabIndex = 146
        Me.LbLStartNoise.Text = "Impact Level"
        Me.LbLStartNoise.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtStartUpTimeout_ms
        '
        Me.txtStartUpTimeout_ms.BackColor = System.Drawing.SystemColors.Window
        Me.txtStartUpTimeout_ms.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.txtStartUpTimeout_ms.Location = New System.Drawing.Point(128, 15)
        Me.txtStartUpTimeout_ms.Name = "txtStartUpTimeout_ms"
        Me.txtStartUpTimeout_ms.Size = New System.Drawing.Size(40, 22)
        Me.txtStartUpTimeout_ms.TabIndex = 144
        Me.txtStartUpTimeout_ms.Tag = ""
        Me.txtStartUpTimeout_ms.Text = "30"
        '
        'LbLUnitStartUp_ms
        '
        Me.LbLUnitStartUp_ms.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(204, Byte))
        Me.LbLUnitStartUp_ms.Location = New System.Drawing.Point(176, 19)
        Me.LbLUnitStartUp_ms.Name = "LbLUnitStartUp_ms"
        Me.LbLUnitStartUp_ms.Size = New System.Drawing.Size(24, 16)
        Me.LbLUnitStartUp_ms.TabIndex = 143
        Me.LbLUnitStartUp_ms.Text = "ms"
        Me.LbLUnitStartUp_ms.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LbLStartUpTimeout_ms
        '
        Me.LbLStartUpTimeout_ms.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.LbLStartUpTimeout_ms.Location = New System.Drawing.Point(32, 19)
        Me.LbLStartUpTimeout_ms.Name = "LbLStartUpTimeout_ms"
        Me.LbLStartUpTimeout_ms.Size = New System.Drawing.Size(84, 16)
        Me.LbLStartUpTimeout_ms.TabIndex = 142
        Me.LbLStartUpTimeout_ms.Text = "Time Limit"
        Me.LbLStartUpTimeout_ms.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(343, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(216, 180)
        Me.GroupBox1.TabIndex = 145
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "TimeOuts"
        '
        'BtnCabR
        '
        Me.BtnCabR.Bevel.Style = CType(0, NineRays.Win.Widgets.BevelStyle)
        Me.BtnCabR.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BtnCabR.Enabled = False
        Me.BtnCabR.FaceColor = System.Drawing.Color.Green
        Me.BtnCabR.Font = New System.Drawing.Font("Wingdings", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.BtnCabR.ForeColor = System.Drawing.Color.White
        Me.BtnCabR.HighlightColor = System.Drawing.Color.LightSteelBlue
        Me.BtnCabR.Location = New System.Drawing.Point(504, 271)
        Me.BtnCabR.Name = "BtnCabR"
        Me.BtnCabR.Shape = CType(11, NineRays.Win.Widgets.ShapeKinds)
        Me.BtnCabR.Size = New System.Drawing.Size(80, 121)
        Me.BtnCabR.TabIndex = 178
        '
        'FrmELRELIO_WIM_AXLES
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(728, 501)
        Me.Controls.Add(Me.mtrxWagonWgt)
        Me.Controls.Add(Me.BtnCabR)
        Me.Controls.Add(Me.GrWagon)
        Me.Controls.Add(Me.lblErrMessage)
        Me.Controls.Add(Me.GrNewWimParam)
        Me.Controls.Add(Me.GrParameters)
        Me.Controls.Add(Me.GrWim_Parameters)
        Me.Controls.Add(Me.StatusBarTrain)
        Me.Controls.Add(Me.mtrxWagonNumber)
        Me.Controls.Add(Me.TxtGetText)
        Me.Controls.Add(Me.LBLWork)
        Me.Controls.Add(Me.Cbx_Unit)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.btnSaveToBord)
        Me.Controls.Add(Me.GrCommunication)
        Me.Controls.Add(Me.GrCurWeight)
        Me.Controls.Add(Me.btnReport)
        Me.Controls.Add(Me.LbLRels)
        Me.Controls.Add(Me.GrAutoZero)
        Me.Controls.Add(Me.btnCancelReport)
        Me.Controls.Add(Me.btnStop)
        Me.Controls.Add(Me.btnSaveAs)
        Me.Controls.Add(Me.btnStartEnd_Train)
        Me.Controls.Add(Me.GrFiltering)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmELRELIO_WIM_AXLES"
        Me.Text = "ELRELIO-WIM-AXLE"
        Me.GrCurWeight.ResumeLayout(False)
        Me.GrZero.ResumeLayout(False)
        Me.GrCommunication.ResumeLayout(False)
        Me.GrBaudrate.ResumeLayout(False)
        Me.GrPortName.ResumeLayout(False)
        Me.GrParameters.ResumeLayout(False)
        Me.GrDirection.ResumeLayout(False)
        Me.GrVehicleType.ResumeLayout(False)
        Me.GrFiltering.ResumeLayout(False)
        Me.GrAutoZero.ResumeLayout(False)
        Me.GrWagon.ResumeLayout(False)
        Me.GrWim_Parameters.ResumeLayout(False)
        Me.GrNewWimParam.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
