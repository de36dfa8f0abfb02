Partial Class Lib_Settings
    Inherits System.Windows.Forms.Form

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
    Friend WithEvents GrLibraryFiles As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Lst_bx_LibraryFiles As System.Windows.Forms.ListBox
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnSaveToBoard As System.Windows.Forms.Button
    Friend WithEvents txtLibraryCheckSum As System.Windows.Forms.TextBox
    Friend WithEvents GrLazyFilling As System.Windows.Forms.GroupBox
    Public WithEvents ChkLazyFillingActive As System.Windows.Forms.CheckBox
    Public WithEvents fraStabilizationCriterion As System.Windows.Forms.GroupBox
    Public WithEvents LbLStabilizationTimeoutUnit As System.Windows.Forms.Label
    Public WithEvents LbLTareTime_msUnit As System.Windows.Forms.Label
    Public WithEvents LbLUnitDeltaWeight As System.Windows.Forms.Label
    Public WithEvents txtStabilizationTimeout As System.Windows.Forms.TextBox
    Public WithEvents LbLStabilizationTimeout As System.Windows.Forms.Label
    Public WithEvents txtDeltaTime_ms As System.Windows.Forms.TextBox
    Public WithEvents LbLDeltaTime_ms As System.Windows.Forms.Label
    Public WithEvents txtWeightInterval As System.Windows.Forms.TextBox
    Public WithEvents LbLDeltaWeight As System.Windows.Forms.Label
    Public WithEvents fraFastSpeedConfig As System.Windows.Forms.GroupBox
    Public WithEvents FraFast As System.Windows.Forms.GroupBox
    Public WithEvents LbLOutput1 As System.Windows.Forms.Label
    Public WithEvents LbLOut1out2 As System.Windows.Forms.Label
    Public WithEvents _Option1_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Option1_1 As System.Windows.Forms.RadioButton
    Public WithEvents FraSlow As System.Windows.Forms.GroupBox
    Public WithEvents lblOut2Opt2 As System.Windows.Forms.Label
    Public WithEvents lblOut2Opt1 As System.Windows.Forms.Label
    Public WithEvents FraWgt_time As System.Windows.Forms.GroupBox
    Public WithEvents txtSetpoint3 As System.Windows.Forms.TextBox
    Public WithEvents txtSetpoint2 As System.Windows.Forms.TextBox
    Public WithEvents txtSetpoint1 As System.Windows.Forms.TextBox
    Friend WithEvents cbxSetPointIndex As System.Windows.Forms.ComboBox
    Public WithEvents txtFill_Timeout_sec As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents LbLTimeoutUnit As System.Windows.Forms.Label
    Public WithEvents LblTimeout As System.Windows.Forms.Label
    Public WithEvents txtFill_Timeout As System.Windows.Forms.TextBox
    Public WithEvents LbLUnitSlowAmount As System.Windows.Forms.Label
    Public WithEvents LbLUnitSetPoint As System.Windows.Forms.Label
    Public WithEvents txtSlowSpeedAmount As System.Windows.Forms.TextBox
    Public WithEvents ChkAutoCorrection As System.Windows.Forms.CheckBox
    Public WithEvents txtBufferSize As System.Windows.Forms.TextBox
    Public WithEvents LbLSlowAmount As System.Windows.Forms.Label
    Public WithEvents LbLTargetAmount As System.Windows.Forms.Label
    Public WithEvents LbLCounterPar As System.Windows.Forms.Label
    Public WithEvents FraValidationLimits As System.Windows.Forms.GroupBox
    Public WithEvents LbLUnitLoLim As System.Windows.Forms.Label
    Public WithEvents LbLUnitHiLim As System.Windows.Forms.Label
    Public WithEvents txtHiLimit As System.Windows.Forms.TextBox
    Public WithEvents txtLoLimit As System.Windows.Forms.TextBox
    Public WithEvents txtStartFromNumber As System.Windows.Forms.TextBox
    Public WithEvents LbLHiLimit As System.Windows.Forms.Label
    Public WithEvents LbLLoLimit As System.Windows.Forms.Label
    Public WithEvents lbLStartFromNumber As System.Windows.Forms.Label
    Public WithEvents FraFillingBy As System.Windows.Forms.GroupBox
    Public WithEvents _OptFillingBy_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OptFillingBy_2 As System.Windows.Forms.RadioButton
    Public WithEvents FraAutoTare As System.Windows.Forms.GroupBox
    Public WithEvents LbLUnitTareLoLimit As System.Windows.Forms.Label
    Public WithEvents LbLUnitTareHiLimit As System.Windows.Forms.Label
    Public WithEvents ChkAutoTare As System.Windows.Forms.CheckBox
    Public WithEvents txtTareHiLimit As System.Windows.Forms.TextBox
    Public WithEvents txtTareLoLimit As System.Windows.Forms.TextBox
    Public WithEvents LbLTareHiLimit As System.Windows.Forms.Label
    Public WithEvents LbLTareLoLimit As System.Windows.Forms.Label
    Public WithEvents GrBoxLibraryParameters As System.Windows.Forms.GroupBox
    Public WithEvents GrLibrary As System.Windows.Forms.GroupBox
    Public WithEvents ChkSave2Library As System.Windows.Forms.CheckBox
    Public WithEvents txtLibName As System.Windows.Forms.TextBox
    Friend WithEvents btnLibrary As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Lib_Settings))
        Me.GrLibraryFiles = New System.Windows.Forms.GroupBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Lst_bx_LibraryFiles = New System.Windows.Forms.ListBox
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnSaveToBoard = New System.Windows.Forms.Button
        Me.txtLibraryCheckSum = New System.Windows.Forms.TextBox
        Me.GrBoxLibraryParameters = New System.Windows.Forms.GroupBox
        Me.GrLibrary = New System.Windows.Forms.GroupBox
        Me.ChkSave2Library = New System.Windows.Forms.CheckBox
        Me.txtLibName = New System.Windows.Forms.TextBox
        Me.btnLibrary = New System.Windows.Forms.Button
        Me.GrLazyFilling = New System.Windows.Forms.GroupBox
        Me.ChkLazyFillingActive = New System.Windows.Forms.CheckBox
        Me.fraStabilizationCriterion = New System.Windows.Forms.GroupBox
        Me.LbLStabilizationTimeoutUnit = New System.Windows.Forms.Label
        Me.LbLTareTime_msUnit = New System.Windows.Forms.Label
        Me.LbLUnitDeltaWeight = New System.Windows.Forms.Label
        Me.txtStabilizationTimeout = New System.Windows.Forms.TextBox
        Me.LbLStabilizationTimeout = New System.Windows.Forms.Label
        Me.txtDeltaTime_ms = New System.Windows.Forms.TextBox
        Me.LbLDeltaTime_ms = New System.Windows.Forms.Label
        Me.txtWeightInterval = New System.Windows.Forms.TextBox
        Me.LbLDeltaWeight = New System.Windows.Forms.Label
        Me.fraFastSpeedConfig = New System.Windows.Forms.GroupBox
        Me.FraFast = New System.Windows.Forms.GroupBox
        Me.LbLOutput1 = New System.Windows.Forms.Label
        Me.LbLOut1out2 = New System.Windows.Forms.Label
        Me._Option1_2 = New System.Windows.Forms.RadioButton
        Me._Option1_1 = New System.Windows.Forms.RadioButton
        Me.FraSlow = New System.Windows.Forms.GroupBox
        Me.lblOut2Opt2 = New System.Windows.Forms.Label
        Me.lblOut2Opt1 = New System.Windows.Forms.Label
        Me.FraWgt_time = New System.Windows.Forms.GroupBox
        Me.txtSetpoint3 = New System.Windows.Forms.TextBox
        Me.txtSetpoint2 = New System.Windows.Forms.TextBox
        Me.txtSetpoint1 = New System.Windows.Forms.TextBox
        Me.cbxSetPointIndex = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.LbLTimeoutUnit = New System.Windows.Forms.Label
        Me.LblTimeout = New System.Windows.Forms.Label
        Me.txtFill_Timeout = New System.Windows.Forms.TextBox
        Me.LbLUnitSlowAmount = New System.Windows.Forms.Label
        Me.LbLUnitSetPoint = New System.Windows.Forms.Label
        Me.txtSlowSpeedAmount = New System.Windows.Forms.TextBox
        Me.ChkAutoCorrection = New System.Windows.Forms.CheckBox
        Me.txtBufferSize = New System.Windows.Forms.TextBox
        Me.LbLSlowAmount = New System.Windows.Forms.Label
        Me.LbLTargetAmount = New System.Windows.Forms.Label
        Me.LbLCounterPar = New System.Windows.Forms.Label
        Me.FraValidationLimits = New System.Windows.Forms.GroupBox
        Me.LbLUnitLoLim = New System.Windows.Forms.Label
        Me.LbLUnitHiLim = New System.Windows.Forms.Label
        Me.txtHiLimit = New System.Windows.Forms.TextBox
        Me.txtLoLimit = New System.Windows.Forms.TextBox
        Me.txtStartFromNumber = New System.Windows.Forms.TextBox
        Me.LbLHiLimit = New System.Windows.Forms.Label
        Me.LbLLoLimit = New System.Windows.Forms.Label
        Me.lbLStartFromNumber = New System.Windows.Forms.Label
        Me.FraFillingBy = New System.Windows.Forms.GroupBox
        Me._OptFillingBy_1 = New System.Windows.Forms.RadioButton
        Me._OptFillingBy_2 = New System.Windows.Forms.RadioButton
        Me.FraAutoTare = New System.Windows.Forms.GroupBox
        Me.LbLUnitTareLoLimit = New System.Windows.Forms.Label
        Me.LbLUnitTareHiLimit = New System.Windows.Forms.Label
        Me.ChkAutoTare = New System.Windows.Forms.CheckBox
        Me.txtTareHiLimit = New System.Windows.Forms.TextBox
        Me.txtTareLoLimit = New System.Windows.Forms.TextBox
        Me.LbLTareHiLimit = New System.Windows.Forms.Label
        Me.LbLTareLoLimit = New System.Windows.Forms.Label
        Me.txtFill_Timeout_sec = New System.Windows.Forms.TextBox
        Me.GrLibraryFiles.SuspendLayout()
        Me.GrBoxLibraryParameters.SuspendLayout()
        Me.GrLibrary.SuspendLayout()
        Me.GrLazyFilling.SuspendLayout()
        Me.fraStabilizationCriterion.SuspendLayout()
        Me.fraFastSpeedConfig.SuspendLayout()
        Me.FraFast.SuspendLayout()
        Me.FraSlow.SuspendLayout()
        Me.FraWgt_time.SuspendLayout()
        Me.FraValidationLimits.SuspendLayout()
        Me.FraFillingBy.SuspendLayout()
        Me.FraAutoTare.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrLibraryFiles
        '
        Me.GrLibraryFiles.Controls.Add(Me.ProgressBar1)
        Me.GrLibraryFiles.Controls.Add(Me.Lst_bx_LibraryFiles)
        Me.GrLibraryFiles.Controls.Add(Me.btnDelete)
        Me.GrLibraryFiles.Controls.Add(Me.btnSaveToBoard)
        Me.GrLibraryFiles.Location = New System.Drawing.Point(17, 11)
        Me.GrLibraryFiles.Name = "GrLibraryFiles"
        Me.GrLibraryFiles.Size = New System.Drawing.Size(277, 441)
        Me.GrLibraryFiles.TabIndex = 48
        Me.GrLibraryFiles.TabStop = False
        Me.GrLibraryFiles.Text = "Library Files"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(9, 416)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(246, 14)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 30
        Me.ProgressBar1.Visible = False
        '
        'Lst_bx_LibraryFiles
        '
        Me.Lst_bx_LibraryFiles.BackColor = System.Drawing.SystemColors.Menu
        Me.Lst_bx_LibraryFiles.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Lst_bx_LibraryFiles.HorizontalScrollbar = True
        Me.Lst_bx_LibraryFiles.Location = New System.Drawing.Point(16, 25)
        Me.Lst_bx_LibraryFiles.Name = "Lst_bx_LibraryFiles"
        Me.Lst_bx_LibraryFiles.ScrollAlwaysVisible = True
        Me.Lst_bx_LibraryFiles.Size = New System.Drawing.Size(241, 342)
        Me.Lst_bx_LibraryFiles.Sorted = True
        Me.Lst_bx_LibraryFiles.TabIndex = 6
        '
        'btnDelete
        '
        Me.btnDelete.BackColor = System.Drawing.SystemColors.ControlLight
        Me.btnDelete.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnDelete.Enabled = False
        Me.btnDelete.Location = New System.Drawing.Point(11, 380)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(60, 39)
        Me.btnDelete.TabIndex = 2
        Me.btnDelete.Text = "Delete"
        '
        'btnSaveToBoard
        '
        Me.btnSaveToBoard.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btnSaveToBoard.Enabled = False
        Me.btnSaveToBoard.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(177, Byte))
        Me.btnSaveToBoard.Location = New System.Drawing.Point(103, 380)
        Me.btnSaveToBoard.Name = "btnSaveToBoard"
        Me.btnSaveToBoard.Size = New System.Drawing.Size(146, 39)
        Me.btnSaveToBoard.TabIndex = 1
        Me.btnSaveToBoard.Text = "&Save to Board and Exit"
        '
        'txtLibraryCheckSum
        '
        Me.txtLibraryCheckSum.BackColor = System.Drawing.Color.White
        Me.txtLibraryCheckSum.Location = New System.Drawing.Point(20, 459)
        Me.txtLibraryCheckSum.MaxLength = 32
        Me.txtLibraryCheckSum.Name = "txtLibraryCheckSum"
        Me.txtLibraryCheckSum.ReadOnly = True
        Me.txtLibraryCheckSum.Size = New System.Drawing.Size(263, 20)
        Me.txtLibraryCheckSum.TabIndex = 49
        Me.txtLibraryCheckSum.Text = "First Calibration"
        Me.txtLibraryCheckSum.Visible = False
        '
        'GrBoxLibraryParameters
        '
        Me.GrBoxLibraryParameters.BackColor = System.Drawing.SystemColors.Control
        Me.GrBoxLibraryParameters.Controls.Add(Me.GrLibrary)
        Me.GrBoxLibraryParameters.Controls.Add(Me.GrLazyFilling)
        Me.GrBoxLibraryParameters.Controls.Add(Me.fraStabilizationCriterion)
        Me.GrBoxLibraryParameters.Controls.Add(Me.fraFastSpeedConfig)
        Me.GrBoxLibraryParameters.Controls.Add(Me.FraWgt_time)
        Me.GrBoxLibraryParameters.Controls.Add(Me.FraValidationLimits)
        Me.GrBoxLibraryParameters.Controls.Add(Me.FraFillingBy)
        Me.GrBoxLibraryParameters.Controls.Add(Me.FraAutoTare)
        Me.GrBoxLibraryParameters.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrBoxLibraryParameters.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GrBoxLibraryParameters.Location = New System.Drawing.Point(320, 11)
        Me.GrBoxLibraryParameters.Name = "GrBoxLibraryParameters"
        Me.GrBoxLibraryParameters.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GrBoxLibraryParameters.Size = New System.Drawing.Size(292, 443)
        Me.GrBoxLibraryParameters.TabIndex = 131
        Me.GrBoxLibraryParameters.TabStop = False
        Me.GrBoxLibraryParameters.Text = "Filling Definition"
        '
        'GrLibrary
        '
        Me.GrLibrary.BackColor = System.Drawing.SystemColors.Control
        Me.GrLibrary.Controls.Add(Me.ChkSave2Library)
        Me.GrLibrary.Controls.Add(Me.txtLibName)
        Me.GrLibrary.Controls.Add(Me.btnLibrary)
        Me.GrLibrary.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrLibrary.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GrLibrary.Location = New System.Drawing.Point(8, 85)
        Me.GrLibrary.Name = "GrLibrary"
        Me.GrLibrary.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GrLibrary.Size = New System.Drawing.Size(94, 71)
        Me.GrLibrary.TabIndex = 76
        Me.GrLibrary.TabStop = False
        Me.GrLibrary.Text = "Library"
        '
        'ChkSave2Library
        '
        Me.ChkSave2Library.BackColor = System.Drawing.SystemColors.Control
        Me.ChkSave2Library.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkSave2Library.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkSave2Library.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkSave2Library.Location = New System.Drawing.Point(9, 48)
        Me.ChkSave2Library.Name = "ChkSave2Library"
        Me.ChkSave2Library.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkSave2Library.Size = New System.Drawing.Size(16, 12)
        Me.ChkSave2Library.TabIndex = 77
        Me.ChkSave2Library.Text = "Activate"
        '
        'txtLibName
        '
        Me.txtLibName.AcceptsReturn = True
        Me.txtLibName.AutoSize = False
        Me.txtLibName.BackColor = System.Drawing.SystemColors.Window
        Me.txtLibName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLibName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLibName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLibName.Location = New System.Drawing.Point(4, 16)
        Me.txtLibName.MaxLength = 20
        Me.txtLibName.Name = "txtLibName"
        Me.txtLibName.ReadOnly = True
        Me.txtLibName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLibName.Size = New System.Drawing.Size(84, 19)
        Me.txtLibName.TabIndex = 76
        Me.txtLibName.Text = "Library Name"
        '
        'btnLibrary
        '
        Me.btnLibrary.Location = New System.Drawing.Point(36, 40)
        Me.btnLibrary.Name = "btnLibrary"
        Me.btnLibrary.Size = New System.Drawing.Size(51, 24)
        Me.btnLibrary.TabIndex = 75
        Me.btnLibrary.Text = "&Select"
        '
        'GrLazyFilling
        '
        Me.GrLazyFilling.Controls.Add(Me.ChkLazyFillingActive)
        Me.GrLazyFilling.Location = New System.Drawing.Point(207, 252)
        Me.GrLazyFilling.Name = "GrLazyFilling"
        Me.GrLazyFilling.Size = New System.Drawing.Size(78, 92)
        Me.GrLazyFilling.TabIndex = 73
        Me.GrLazyFilling.TabStop = False
        Me.GrLazyFilling.Text = "Lazy Filling"
        '
        'ChkLazyFillingActive
        '
        Me.ChkLazyFillingActive.BackColor = System.Drawing.SystemColors.Control
        Me.ChkLazyFillingActive.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkLazyFillingActive.Enabled = False
        Me.ChkLazyFillingActive.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkLazyFillingActive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkLazyFillingActive.Location = New System.Drawing.Point(8, 24)
        Me.ChkLazyFillingActive.Name = "ChkLazyFillingActive"
        Me.ChkLazyFillingActive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkLazyFillingActive.Size = New System.Drawing.Size(64, 16)
        Me.ChkLazyFillingActive.TabIndex = 73
        Me.ChkLazyFillingActive.Text = "Activate"
        '
        'fraStabilizationCriterion
        '
        Me.fraStabilizationCriterion.BackColor = System.Drawing.SystemColors.Control
        Me.fraStabilizationCriterion.Controls.Add(Me.LbLStabilizationTimeoutUnit)
        Me.fraStabilizationCriterion.Controls.Add(Me.LbLTareTime_msUnit)
        Me.fraStabilizationCriterion.Controls.Add(Me.LbLUnitDeltaWeight)
        Me.fraStabilizationCriterion.Controls.Add(Me.txtStabilizationTimeout)
        Me.fraStabilizationCriterion.Controls.Add(Me.LbLStabilizationTimeout)
        Me.fraStabilizationCriterion.Controls.Add(Me.txtDeltaTime_ms)
        Me.fraStabilizationCriterion.Controls.Add(Me.LbLDeltaTime_ms)
        Me.fraStabilizationCriterion.Controls.Add(Me.txtWeightInterval)
        Me.fraStabilizationCriterion.Controls.Add(Me.LbLDeltaWeight)
        Me.fraStabilizationCriterion.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraStabilizationCriterion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraStabilizationCriterion.Location = New System.Drawing.Point(6, 252)
        Me.fraStabilizationCriterion.Name = "fraStabilizationCriterion"
        Me.fraStabilizationCriterion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraStabilizationCriterion.Size = New System.Drawing.Size(194, 92)
        Me.fraStabilizationCriterion.TabIndex = 20
        Me.fraStabilizationCriterion.TabStop = False
        Me.fraStabilizationCriterion.Text = "Stabilization Criterion (Tare && Stop)"
        '
        'LbLStabilizationTimeoutUnit
        '
        Me.LbLStabilizationTimeoutUnit.BackColor = System.Drawing.SystemColors.Control
        Me.LbLStabilizationTimeoutUnit.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLStabilizationTimeoutUnit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLStabilizationTimeoutUnit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLStabilizationTimeoutUnit.Location = New System.Drawing.Point(160, 68)
        Me.LbLStabilizationTimeoutUnit.Name = "LbLStabilizationTimeoutUnit"
        Me.LbLStabilizationTimeoutUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLStabilizationTimeoutUnit.Size = New System.Drawing.Size(26, 15)
        Me.LbLStabilizationTimeoutUnit.TabIndex = 54
        Me.LbLStabilizationTimeoutUnit.Text = "ms"
        '
        'LbLTareTime_msUnit
        '
        Me.LbLTareTime_msUnit.BackColor = System.Drawing.SystemColors.Control
        Me.LbLTareTime_msUnit.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLTareTime_msUnit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLTareTime_msUnit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLTareTime_msUnit.Location = New System.Drawing.Point(160, 44)
        Me.LbLTareTime_msUnit.Name = "LbLTareTime_msUnit"
        Me.LbLTareTime_msUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLTareTime_msUnit.Size = New System.Drawing.Size(26, 15)
        Me.LbLTareTime_msUnit.TabIndex = 53
        Me.LbLTareTime_msUnit.Text = "ms"
        '
        'LbLUnitDeltaWeight
        '
        Me.LbLUnitDeltaWeight.BackColor = System.Drawing.SystemColors.Control
        Me.LbLUnitDeltaWeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLUnitDeltaWeight.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLUnitDeltaWeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLUnitDeltaWeight.Location = New System.Drawing.Point(160, 20)
        Me.LbLUnitDeltaWeight.Name = "LbLUnitDeltaWeight"
        Me.LbLUnitDeltaWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLUnitDeltaWeight.Size = New System.Drawing.Size(26, 15)
        Me.LbLUnitDeltaWeight.TabIndex = 52
        Me.LbLUnitDeltaWeight.Text = "%"
        '
        'txtStabilizationTimeout
        '
        Me.txtStabilizationTimeout.AcceptsReturn = True
        Me.txtStabilizationTimeout.AutoSize = False
        Me.txtStabilizationTimeout.BackColor = System.Drawing.SystemColors.Window
        Me.txtStabilizationTimeout.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStabilizationTimeout.Enabled = False
        Me.txtStabilizationTimeout.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStabilizationTimeout.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStabilizationTimeout.Location = New System.Drawing.Point(116, 64)
        Me.txtStabilizationTimeout.MaxLength = 0
        Me.txtStabilizationTimeout.Name = "txtStabilizationTimeout"
        Me.txtStabilizationTimeout.ReadOnly = True
        Me.txtStabilizationTimeout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStabilizationTimeout.Size = New System.Drawing.Size(40, 19)
        Me.txtStabilizationTimeout.TabIndex = 27
        Me.txtStabilizationTimeout.Text = "1500"
        '
        'LbLStabilizationTimeout
        '
        Me.LbLStabilizationTimeout.BackColor = System.Drawing.SystemColors.Control
        Me.LbLStabilizationTimeout.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLStabilizationTimeout.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLStabilizationTimeout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLStabilizationTimeout.Location = New System.Drawing.Point(8, 68)
        Me.LbLStabilizationTimeout.Name = "LbLStabilizationTimeout"
        Me.LbLStabilizationTimeout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLStabilizationTimeout.Size = New System.Drawing.Size(108, 12)
        Me.LbLStabilizationTimeout.TabIndex = 28
        Me.LbLStabilizationTimeout.Text = "Stabilization Timeout"
        '
        'txtDeltaTime_ms
        '
        Me.txtDeltaTime_ms.AcceptsReturn = True
        Me.txtDeltaTime_ms.AutoSize = False
        Me.txtDeltaTime_ms.BackColor = System.Drawing.SystemColors.Window
        Me.txtDeltaTime_ms.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDeltaTime_ms.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDeltaTime_ms.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDeltaTime_ms.Location = New System.Drawing.Point(116, 40)
        Me.txtDeltaTime_ms.MaxLength = 0
        Me.txtDeltaTime_ms.Name = "txtDeltaTime_ms"
        Me.txtDeltaTime_ms.ReadOnly = True
        Me.txtDeltaTime_ms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDeltaTime_ms.Size = New System.Drawing.Size(40, 19)
        Me.txtDeltaTime_ms.TabIndex = 25
        Me.txtDeltaTime_ms.Text = "500"
        '
        'LbLDeltaTime_ms
        '
        Me.LbLDeltaTime_ms.BackColor = System.Drawing.SystemColors.Control
        Me.LbLDeltaTime_ms.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLDeltaTime_ms.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLDeltaTime_ms.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLDeltaTime_ms.Location = New System.Drawing.Point(56, 44)
        Me.LbLDeltaTime_ms.Name = "LbLDeltaTime_ms"
        Me.LbLDeltaTime_ms.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLDeltaTime_ms.Size = New System.Drawing.Size(60, 12)
        Me.LbLDeltaTime_ms.TabIndex = 26
        Me.LbLDeltaTime_ms.Text = "Delta Time"
        '
        'txtWeightInterval
        '
        Me.txtWeightInterval.AcceptsReturn = True
        Me.txtWeightInterval.AutoSize = False
        Me.txtWeightInterval.BackColor = System.Drawing.SystemColors.Window
        Me.txtWeightInterval.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtWeightInterval.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWeightInterval.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtWeightInterval.Location = New System.Drawing.Point(116, 16)
        Me.txtWeightInterval.MaxLength = 0
        Me.txtWeightInterval.Name = "txtWeightInterval"
        Me.txtWeightInterval.ReadOnly = True
        Me.txtWeightInterval.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtWeightInterval.Size = New System.Drawing.Size(40, 19)
        Me.txtWeightInterval.TabIndex = 21
        Me.txtWeightInterval.Text = "5"
        '
        'LbLDeltaWeight
        '
        Me.LbLDeltaWeight.BackColor = System.Drawing.SystemColors.Control
        Me.LbLDeltaWeight.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLDeltaWeight.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLDeltaWeight.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLDeltaWeight.Location = New System.Drawing.Point(44, 20)
        Me.LbLDeltaWeight.Name = "LbLDeltaWeight"
        Me.LbLDeltaWeight.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLDeltaWeight.Size = New System.Drawing.Size(68, 16)
        Me.LbLDeltaWeight.TabIndex = 23
        Me.LbLDeltaWeight.Text = "Delta Weight"
        '
        'fraFastSpeedConfig
        '
        Me.fraFastSpeedConfig.BackColor = System.Drawing.SystemColors.Control
        Me.fraFastSpeedConfig.Controls.Add(Me.FraFast)
        Me.fraFastSpeedConfig.Controls.Add(Me._Option1_2)
        Me.fraFastSpeedConfig.Controls.Add(Me._Option1_1)
        Me.fraFastSpeedConfig.Controls.Add(Me.FraSlow)
        Me.fraFastSpeedConfig.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraFastSpeedConfig.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraFastSpeedConfig.Location = New System.Drawing.Point(6, 352)
        Me.fraFastSpeedConfig.Name = "fraFastSpeedConfig"
        Me.fraFastSpeedConfig.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraFastSpeedConfig.Size = New System.Drawing.Size(279, 81)
        Me.fraFastSpeedConfig.TabIndex = 69
        Me.fraFastSpeedConfig.TabStop = False
        Me.fraFastSpeedConfig.Text = "Fast Speed Config"
        '
        'FraFast
        '
        Me.FraFast.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FraFast.Controls.Add(Me.LbLOutput1)
        Me.FraFast.Controls.Add(Me.LbLOut1out2)
        Me.FraFast.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraFast.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraFast.Location = New System.Drawing.Point(76, 16)
        Me.FraFast.Name = "FraFast"
        Me.FraFast.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraFast.Size = New System.Drawing.Size(108, 60)
        Me.FraFast.TabIndex = 76
        Me.FraFast.TabStop = False
        Me.FraFast.Text = "Fast"
        '
        'LbLOutput1
        '
        Me.LbLOutput1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LbLOutput1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLOutput1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLOutput1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLOutput1.Location = New System.Drawing.Point(6, 16)
        Me.LbLOutput1.Name = "LbLOutput1"
        Me.LbLOutput1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLOutput1.Size = New System.Drawing.Size(95, 15)
        Me.LbLOutput1.TabIndex = 79
        Me.LbLOutput1.Text = "Output1"
        Me.LbLOutput1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LbLOut1out2
        '
        Me.LbLOut1out2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LbLOut1out2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLOut1out2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLOut1out2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLOut1out2.Location = New System.Drawing.Point(6, 38)
        Me.LbLOut1out2.Name = "LbLOut1out2"
        Me.LbLOut1out2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLOut1out2.Size = New System.Drawing.Size(95, 17)
        Me.LbLOut1out2.TabIndex = 78
        Me.LbLOut1out2.Text = "Output1 + Output2"
        Me.LbLOut1out2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Option1_2
        '
        Me._Option1_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_2.Enabled = False
        Me._Option1_2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_2.Location = New System.Drawing.Point(8, 52)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(64, 19)
        Me._Option1_2.TabIndex = 75
        Me._Option1_2.TabStop = True
        Me._Option1_2.Text = "Option2"
        '
        '_Option1_1
        '
        Me._Option1_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me._Option1_1.Checked = True
        Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_1.Enabled = False
        Me._Option1_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Option1_1.Location = New System.Drawing.Point(8, 28)
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_1.Size = New System.Drawing.Size(64, 17)
        Me._Option1_1.TabIndex = 74
        Me._Option1_1.TabStop = True
        Me._Option1_1.Text = "Option1"
        '
        'FraSlow
        '
        Me.FraSlow.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.FraSlow.Controls.Add(Me.lblOut2Opt2)
        Me.FraSlow.Controls.Add(Me.lblOut2Opt1)
        Me.FraSlow.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraSlow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraSlow.Location = New System.Drawing.Point(196, 16)
        Me.FraSlow.Name = "FraSlow"
        Me.FraSlow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraSlow.Size = New System.Drawing.Size(74, 60)
        Me.FraSlow.TabIndex = 70
        Me.FraSlow.TabStop = False
        Me.FraSlow.Text = "Slow"
        '
        'lblOut2Opt2
        '
        Me.lblOut2Opt2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblOut2Opt2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOut2Opt2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOut2Opt2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOut2Opt2.Location = New System.Drawing.Point(6, 34)
        Me.lblOut2Opt2.Name = "lblOut2Opt2"
        Me.lblOut2Opt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOut2Opt2.Size = New System.Drawing.Size(59, 17)
        Me.lblOut2Opt2.TabIndex = 73
        Me.lblOut2Opt2.Text = "Output2"
        Me.lblOut2Opt2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblOut2Opt1
        '
        Me.lblOut2Opt1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblOut2Opt1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOut2Opt1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOut2Opt1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOut2Opt1.Location = New System.Drawing.Point(6, 16)
        Me.lblOut2Opt1.Name = "lblOut2Opt1"
        Me.lblOut2Opt1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOut2Opt1.Size = New System.Drawing.Size(59, 15)
        Me.lblOut2Opt1.TabIndex = 72
        Me.lblOut2Opt1.Text = "Output2"
        Me.lblOut2Opt1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'FraWgt_time
        '
        Me.FraWgt_time.BackColor = System.Drawing.SystemColors.Control
        Me.FraWgt_time.Controls.Add(Me.txtSetpoint3)
        Me.FraWgt_time.Controls.Add(Me.txtSetpoint2)
        Me.FraWgt_time.Controls.Add(Me.txtSetpoint1)
        Me.FraWgt_time.Controls.Add(Me.cbxSetPointIndex)
        Me.FraWgt_time.Controls.Add(Me.Label2)
        Me.FraWgt_time.Controls.Add(Me.LbLTimeoutUnit)
        Me.FraWgt_time.Controls.Add(Me.LblTimeout)
        Me.FraWgt_time.Controls.Add(Me.txtFill_Timeout)
        Me.FraWgt_time.Controls.Add(Me.LbLUnitSlowAmount)
        Me.FraWgt_time.Controls.Add(Me.LbLUnitSetPoint)
        Me.FraWgt_time.Controls.Add(Me.txtSlowSpeedAmount)
        Me.FraWgt_time.Controls.Add(Me.ChkAutoCorrection)
        Me.FraWgt_time.Controls.Add(Me.txtBufferSize)
        Me.FraWgt_time.Controls.Add(Me.LbLSlowAmount)
        Me.FraWgt_time.Controls.Add(Me.LbLTargetAmount)
        Me.FraWgt_time.Controls.Add(Me.LbLCounterPar)
        Me.FraWgt_time.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraWgt_time.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraWgt_time.Location = New System.Drawing.Point(108, 20)
        Me.FraWgt_time.Name = "FraWgt_time"
        Me.FraWgt_time.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraWgt_time.Size = New System.Drawing.Size(176, 138)
        Me.FraWgt_time.TabIndex = 37
        Me.FraWgt_time.TabStop = False
        Me.FraWgt_time.Text = "Filling by Weight Parameters"
        '
        'txtSetpoint3
        '
        Me.txtSetpoint3.AcceptsReturn = True
        Me.txtSetpoint3.AutoSize = False
        Me.txtSetpoint3.BackColor = System.Drawing.SystemColors.Window
        Me.txtSetpoint3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSetpoint3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSetpoint3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSetpoint3.Location = New System.Drawing.Point(138, 89)
        Me.txtSetpoint3.MaxLength = 0
        Me.txtSetpoint3.Name = "txtSetpoint3"
        Me.txtSetpoint3.ReadOnly = True
        Me.txtSetpoint3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSetpoint3.Size = New System.Drawing.Size(46, 21)
        Me.txtSetpoint3.TabIndex = 78
        Me.txtSetpoint3.Text = "SP3"
        Me.txtSetpoint3.Visible = False
        '
        'txtSetpoint2
        '
        Me.txtSetpoint2.AcceptsReturn = True
        Me.txtSetpoint2.AutoSize = False
        Me.txtSetpoint2.BackColor = System.Drawing.SystemColors.Window
        Me.txtSetpoint2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSetpoint2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSetpoint2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSetpoint2.Location = New System.Drawing.Point(82, 88)
        Me.txtSetpoint2.MaxLength = 0
        Me.txtSetpoint2.Name = "txtSetpoint2"
        Me.txtSetpoint2.ReadOnly = True
        Me.txtSetpoint2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSetpoint2.Size = New System.Drawing.Size(46, 21)
        Me.txtSetpoint2.TabIndex = 77
        Me.txtSetpoint2.Text = "SP2"
        Me.txtSetpoint2.Visible = False
        '
        'txtSetpoint1
        '
        Me.txtSetpoint1.AcceptsReturn = True
        Me.txtSetpoint1.AutoSize = False
        Me.txtSetpoint1.BackColor = System.Drawing.SystemColors.Window
        Me.txtSetpoint1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSetpoint1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSetpoint1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSetpoint1.Location = New System.Drawing.Point(90, 16)
        Me.txtSetpoint1.MaxLength = 0
        Me.txtSetpoint1.Name = "txtSetpoint1"
        Me.txtSetpoint1.ReadOnly = True
        Me.txtSetpoint1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSetpoint1.Size = New System.Drawing.Size(46, 21)
        Me.txtSetpoint1.TabIndex = 76
        Me.txtSetpoint1.Text = "SP1"
        '
        'cbxSetPointIndex
        '
        Me.cbxSetPointIndex.Items.AddRange(New Object() {"1", "2", "3"})
        Me.cbxSetPointIndex.Location = New System.Drawing.Point(60, 16)
        Me.cbxSetPointIndex.Name = "cbxSetPointIndex"
        Me.cbxSetPointIndex.Size = New System.Drawing.Size(34, 22)
        Me.cbxSetPointIndex.TabIndex = 75
        Me.cbxSetPointIndex.Text = "1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(112, 116)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(55, 15)
        Me.Label2.TabIndex = 52
        Me.Label2.Text = "last fillings"
        '
        'LbLTimeoutUnit
        '
        Me.LbLTimeoutUnit.BackColor = System.Drawing.SystemColors.Control
        Me.LbLTimeoutUnit.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLTimeoutUnit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLTimeoutUnit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLTimeoutUnit.Location = New System.Drawing.Point(140, 68)
        Me.LbLTimeoutUnit.Name = "LbLTimeoutUnit"
        Me.LbLTimeoutUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLTimeoutUnit.Size = New System.Drawing.Size(26, 15)
        Me.LbLTimeoutUnit.TabIndex = 51
        Me.LbLTimeoutUnit.Text = "ms"
        '
        'LblTimeout
        '
        Me.LblTimeout.BackColor = System.Drawing.SystemColors.Control
        Me.LblTimeout.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblTimeout.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTimeout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblTimeout.Location = New System.Drawing.Point(5, 66)
        Me.LblTimeout.Name = "LblTimeout"
        Me.LblTimeout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblTimeout.Size = New System.Drawing.Size(75, 16)
        Me.LblTimeout.TabIndex = 50
        Me.LblTimeout.Text = "Filling Timeout"
        '
        'txtFill_Timeout
        '
        Me.txtFill_Timeout.AcceptsReturn = True
        Me.txtFill_Timeout.AutoSize = False
        Me.txtFill_Timeout.BackColor = System.Drawing.SystemColors.Window
        Me.txtFill_Timeout.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFill_Timeout.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFill_Timeout.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFill_Timeout.Location = New System.Drawing.Point(80, 64)
        Me.txtFill_Timeout.MaxLength = 10
        Me.txtFill_Timeout.Name = "txtFill_Timeout"
        Me.txtFill_Timeout.ReadOnly = True
        Me.txtFill_Timeout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFill_Timeout.Size = New System.Drawing.Size(56, 19)
        Me.txtFill_Timeout.TabIndex = 49
        Me.txtFill_Timeout.Text = "120"
        '
        'LbLUnitSlowAmount
        '
        Me.LbLUnitSlowAmount.BackColor = System.Drawing.SystemColors.Control
        Me.LbLUnitSlowAmount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLUnitSlowAmount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLUnitSlowAmount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLUnitSlowAmount.Location = New System.Drawing.Point(140, 43)
        Me.LbLUnitSlowAmount.Name = "LbLUnitSlowAmount"
        Me.LbLUnitSlowAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLUnitSlowAmount.Size = New System.Drawing.Size(26, 15)
        Me.LbLUnitSlowAmount.TabIndex = 48
        Me.LbLUnitSlowAmount.Text = "%"
        '
        'LbLUnitSetPoint
        '
        Me.LbLUnitSetPoint.BackColor = System.Drawing.SystemColors.Control
        Me.LbLUnitSetPoint.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLUnitSetPoint.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLUnitSetPoint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLUnitSetPoint.Location = New System.Drawing.Point(140, 20)
        Me.LbLUnitSetPoint.Name = "LbLUnitSetPoint"
        Me.LbLUnitSetPoint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLUnitSetPoint.Size = New System.Drawing.Size(26, 15)
        Me.LbLUnitSetPoint.TabIndex = 47
        Me.LbLUnitSetPoint.Text = "ton"
        '
        'txtSlowSpeedAmount
        '
        Me.txtSlowSpeedAmount.AcceptsReturn = True
        Me.txtSlowSpeedAmount.AutoSize = False
        Me.txtSlowSpeedAmount.BackColor = System.Drawing.SystemColors.Window
        Me.txtSlowSpeedAmount.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSlowSpeedAmount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSlowSpeedAmount.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSlowSpeedAmount.Location = New System.Drawing.Point(102, 40)
        Me.txtSlowSpeedAmount.MaxLength = 0
        Me.txtSlowSpeedAmount.Name = "txtSlowSpeedAmount"
        Me.txtSlowSpeedAmount.ReadOnly = True
        Me.txtSlowSpeedAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSlowSpeedAmount.Size = New System.Drawing.Size(34, 19)
        Me.txtSlowSpeedAmount.TabIndex = 44
        Me.txtSlowSpeedAmount.Text = "400"
        '
        'ChkAutoCorrection
        '
        Me.ChkAutoCorrection.BackColor = System.Drawing.SystemColors.Control
        Me.ChkAutoCorrection.Checked = True
        Me.ChkAutoCorrection.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ChkAutoCorrection.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAutoCorrection.Enabled = False
        Me.ChkAutoCorrection.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAutoCorrection.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkAutoCorrection.Location = New System.Drawing.Point(8, 88)
        Me.ChkAutoCorrection.Name = "ChkAutoCorrection"
        Me.ChkAutoCorrection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkAutoCorrection.Size = New System.Drawing.Size(105, 16)
        Me.ChkAutoCorrection.TabIndex = 42
        Me.ChkAutoCorrection.Text = "Auto Correction"
        '
        'txtBufferSize
        '
        Me.txtBufferSize.AcceptsReturn = True
        Me.txtBufferSize.AutoSize = False
        Me.txtBufferSize.BackColor = System.Drawing.SystemColors.Window
        Me.txtBufferSize.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBufferSize.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBufferSize.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBufferSize.Location = New System.Drawing.Point(76, 112)
        Me.txtBufferSize.MaxLength = 0
        Me.txtBufferSize.Name = "txtBufferSize"
        Me.txtBufferSize.ReadOnly = True
        Me.txtBufferSize.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBufferSize.Size = New System.Drawing.Size(32, 19)
        Me.txtBufferSize.TabIndex = 38
        Me.txtBufferSize.Text = "3"
        '
        'LbLSlowAmount
        '
        Me.LbLSlowAmount.BackColor = System.Drawing.SystemColors.Control
        Me.LbLSlowAmount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLSlowAmount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLSlowAmount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLSlowAmount.Location = New System.Drawing.Point(4, 44)
        Me.LbLSlowAmount.Name = "LbLSlowAmount"
        Me.LbLSlowAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLSlowAmount.Size = New System.Drawing.Size(72, 16)
        Me.LbLSlowAmount.TabIndex = 46
        Me.LbLSlowAmount.Text = "Slow Amount"
        '
        'LbLTargetAmount
        '
        Me.LbLTargetAmount.BackColor = System.Drawing.SystemColors.Control
        Me.LbLTargetAmount.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLTargetAmount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLTargetAmount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLTargetAmount.Location = New System.Drawing.Point(4, 20)
        Me.LbLTargetAmount.Name = "LbLTargetAmount"
        Me.LbLTargetAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLTargetAmount.Size = New System.Drawing.Size(62, 15)
        Me.LbLTargetAmount.TabIndex = 41
        Me.LbLTargetAmount.Text = "Setpoint #"
        '
        'LbLCounterPar
        '
        Me.LbLCounterPar.BackColor = System.Drawing.SystemColors.Control
        Me.LbLCounterPar.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLCounterPar.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLCounterPar.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLCounterPar.Location = New System.Drawing.Point(16, 116)
        Me.LbLCounterPar.Name = "LbLCounterPar"
        Me.LbLCounterPar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLCounterPar.Size = New System.Drawing.Size(56, 16)
        Me.LbLCounterPar.TabIndex = 39
        Me.LbLCounterPar.Text = "Averaging"
        '
        'FraValidationLimits
        '
        Me.FraValidationLimits.BackColor = System.Drawing.SystemColors.Control
        Me.FraValidationLimits.Controls.Add(Me.LbLUnitLoLim)
        Me.FraValidationLimits.Controls.Add(Me.LbLUnitHiLim)
        Me.FraValidationLimits.Controls.Add(Me.txtHiLimit)
        Me.FraValidationLimits.Controls.Add(Me.txtLoLimit)
        Me.FraValidationLimits.Controls.Add(Me.txtStartFromNumber)
        Me.FraValidationLimits.Controls.Add(Me.LbLHiLimit)
        Me.FraValidationLimits.Controls.Add(Me.LbLLoLimit)
        Me.FraValidationLimits.Controls.Add(Me.lbLStartFromNumber)
        Me.FraValidationLimits.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraValidationLimits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraValidationLimits.Location = New System.Drawing.Point(144, 160)
        Me.FraValidationLimits.Name = "FraValidationLimits"
        Me.FraValidationLimits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraValidationLimits.Size = New System.Drawing.Size(142, 88)
        Me.FraValidationLimits.TabIndex = 30
        Me.FraValidationLimits.TabStop = False
        Me.FraValidationLimits.Text = "Valid Result Limits"
        '
        'LbLUnitLoLim
        '
        Me.LbLUnitLoLim.BackColor = System.Drawing.SystemColors.Control
        Me.LbLUnitLoLim.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLUnitLoLim.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLUnitLoLim.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLUnitLoLim.Location = New System.Drawing.Point(124, 52)
        Me.LbLUnitLoLim.Name = "LbLUnitLoLim"
        Me.LbLUnitLoLim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLUnitLoLim.Size = New System.Drawing.Size(12, 15)
        Me.LbLUnitLoLim.TabIndex = 49
        Me.LbLUnitLoLim.Text = "ton"
        '
        'LbLUnitHiLim
        '
        Me.LbLUnitHiLim.BackColor = System.Drawing.SystemColors.Control
        Me.LbLUnitHiLim.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLUnitHiLim.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLUnitHiLim.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLUnitHiLim.Location = New System.Drawing.Point(104, 64)
        Me.LbLUnitHiLim.Name = "LbLUnitHiLim"
        Me.LbLUnitHiLim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLUnitHiLim.Size = New System.Drawing.Size(24, 15)
        Me.LbLUnitHiLim.TabIndex = 48
        Me.LbLUnitHiLim.Text = "ton"
        Me.LbLUnitHiLim.Visible = False
        '
        'txtHiLimit
        '
        Me.txtHiLimit.AcceptsReturn = True
        Me.txtHiLimit.AutoSize = False
        Me.txtHiLimit.BackColor = System.Drawing.SystemColors.Window
        Me.txtHiLimit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHiLimit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtHiLimit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHiLimit.Location = New System.Drawing.Point(92, 48)
        Me.txtHiLimit.MaxLength = 0
        Me.txtHiLimit.Name = "txtHiLimit"
        Me.txtHiLimit.ReadOnly = True
        Me.txtHiLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHiLimit.Size = New System.Drawing.Size(28, 19)
        Me.txtHiLimit.TabIndex = 33
        Me.txtHiLimit.Text = "1005"
        '
        'txtLoLimit
        '
        Me.txtLoLimit.AcceptsReturn = True
        Me.txtLoLimit.AutoSize = False
        Me.txtLoLimit.BackColor = System.Drawing.SystemColors.Window
        Me.txtLoLimit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtLoLimit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLoLimit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtLoLimit.Location = New System.Drawing.Point(52, 60)
        Me.txtLoLimit.MaxLength = 0
        Me.txtLoLimit.Name = "txtLoLimit"
        Me.txtLoLimit.ReadOnly = True
        Me.txtLoLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtLoLimit.Size = New System.Drawing.Size(48, 19)
        Me.txtLoLimit.TabIndex = 32
        Me.txtLoLimit.Text = "990"
        Me.txtLoLimit.Visible = False
        '
        'txtStartFromNumber
        '
        Me.txtStartFromNumber.AcceptsReturn = True
        Me.txtStartFromNumber.AutoSize = False
        Me.txtStartFromNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtStartFromNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStartFromNumber.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStartFromNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStartFromNumber.Location = New System.Drawing.Point(104, 16)
        Me.txtStartFromNumber.MaxLength = 0
        Me.txtStartFromNumber.Name = "txtStartFromNumber"
        Me.txtStartFromNumber.ReadOnly = True
        Me.txtStartFromNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStartFromNumber.Size = New System.Drawing.Size(24, 20)
        Me.txtStartFromNumber.TabIndex = 31
        Me.txtStartFromNumber.Text = "3"
        '
        'LbLHiLimit
        '
        Me.LbLHiLimit.BackColor = System.Drawing.SystemColors.Control
        Me.LbLHiLimit.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLHiLimit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLHiLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLHiLimit.Location = New System.Drawing.Point(8, 52)
        Me.LbLHiLimit.Name = "LbLHiLimit"
        Me.LbLHiLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLHiLimit.Size = New System.Drawing.Size(92, 12)
        Me.LbLHiLimit.TabIndex = 36
        Me.LbLHiLimit.Text = "Hi Limit"
        '
        'LbLLoLimit
        '
        Me.LbLLoLimit.BackColor = System.Drawing.SystemColors.Control
        Me.LbLLoLimit.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLLoLimit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLLoLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLLoLimit.Location = New System.Drawing.Point(12, 64)
        Me.LbLLoLimit.Name = "LbLLoLimit"
        Me.LbLLoLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLLoLimit.Size = New System.Drawing.Size(43, 12)
        Me.LbLLoLimit.TabIndex = 35
        Me.LbLLoLimit.Text = "Lo Limit"
        Me.LbLLoLimit.Visible = False
        '
        'lbLStartFromNumber
        '
        Me.lbLStartFromNumber.BackColor = System.Drawing.SystemColors.Control
        Me.lbLStartFromNumber.Cursor = System.Windows.Forms.Cursors.Default
        Me.lbLStartFromNumber.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbLStartFromNumber.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lbLStartFromNumber.Location = New System.Drawing.Point(4, 20)
        Me.lbLStartFromNumber.Name = "lbLStartFromNumber"
        Me.lbLStartFromNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lbLStartFromNumber.Size = New System.Drawing.Size(92, 15)
        Me.lbLStartFromNumber.TabIndex = 34
        Me.lbLStartFromNumber.Text = "Start from filling #"
        '
        'FraFillingBy
        '
        Me.FraFillingBy.BackColor = System.Drawing.SystemColors.Control
        Me.FraFillingBy.Controls.Add(Me._OptFillingBy_1)
        Me.FraFillingBy.Controls.Add(Me._OptFillingBy_2)
        Me.FraFillingBy.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraFillingBy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraFillingBy.Location = New System.Drawing.Point(6, 20)
        Me.FraFillingBy.Name = "FraFillingBy"
        Me.FraFillingBy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraFillingBy.Size = New System.Drawing.Size(94, 61)
        Me.FraFillingBy.TabIndex = 15
        Me.FraFillingBy.TabStop = False
        Me.FraFillingBy.Text = "Filling By"
        '
        '_OptFillingBy_1
        '
        Me._OptFillingBy_1.BackColor = System.Drawing.SystemColors.Control
        Me._OptFillingBy_1.Checked = True
        Me._OptFillingBy_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptFillingBy_1.Enabled = False
        Me._OptFillingBy_1.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptFillingBy_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptFillingBy_1.Location = New System.Drawing.Point(12, 16)
        Me._OptFillingBy_1.Name = "_OptFillingBy_1"
        Me._OptFillingBy_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptFillingBy_1.Size = New System.Drawing.Size(72, 20)
        Me._OptFillingBy_1.TabIndex = 17
        Me._OptFillingBy_1.TabStop = True
        Me._OptFillingBy_1.Text = "Weight"
        '
        '_OptFillingBy_2
        '
        Me._OptFillingBy_2.BackColor = System.Drawing.SystemColors.Control
        Me._OptFillingBy_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OptFillingBy_2.Enabled = False
        Me._OptFillingBy_2.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._OptFillingBy_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._OptFillingBy_2.Location = New System.Drawing.Point(12, 36)
        Me._OptFillingBy_2.Name = "_OptFillingBy_2"
        Me._OptFillingBy_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OptFillingBy_2.Size = New System.Drawing.Size(66, 20)
        Me._OptFillingBy_2.TabIndex = 16
        Me._OptFillingBy_2.TabStop = True
        Me._OptFillingBy_2.Text = "Time"
        '
        'FraAutoTare
        '
        Me.FraAutoTare.BackColor = System.Drawing.SystemColors.Control
        Me.FraAutoTare.Controls.Add(Me.LbLUnitTareLoLimit)
        Me.FraAutoTare.Controls.Add(Me.LbLUnitTareHiLimit)
        Me.FraAutoTare.Controls.Add(Me.ChkAutoTare)
        Me.FraAutoTare.Controls.Add(Me.txtTareHiLimit)
        Me.FraAutoTare.Controls.Add(Me.txtTareLoLimit)
        Me.FraAutoTare.Controls.Add(Me.LbLTareHiLimit)
        Me.FraAutoTare.Controls.Add(Me.LbLTareLoLimit)
        Me.FraAutoTare.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FraAutoTare.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FraAutoTare.Location = New System.Drawing.Point(6, 160)
        Me.FraAutoTare.Name = "FraAutoTare"
        Me.FraAutoTare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FraAutoTare.Size = New System.Drawing.Size(129, 88)
        Me.FraAutoTare.TabIndex = 9
        Me.FraAutoTare.TabStop = False
        Me.FraAutoTare.Text = "AutoTare"
        '
        'LbLUnitTareLoLimit
        '
        Me.LbLUnitTareLoLimit.BackColor = System.Drawing.SystemColors.Control
        Me.LbLUnitTareLoLimit.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLUnitTareLoLimit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLUnitTareLoLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLUnitTareLoLimit.Location = New System.Drawing.Point(100, 64)
        Me.LbLUnitTareLoLimit.Name = "LbLUnitTareLoLimit"
        Me.LbLUnitTareLoLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLUnitTareLoLimit.Size = New System.Drawing.Size(24, 15)
        Me.LbLUnitTareLoLimit.TabIndex = 51
        Me.LbLUnitTareLoLimit.Text = "ton"
        '
        'LbLUnitTareHiLimit
        '
        Me.LbLUnitTareHiLimit.BackColor = System.Drawing.SystemColors.Control
        Me.LbLUnitTareHiLimit.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLUnitTareHiLimit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLUnitTareHiLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLUnitTareHiLimit.Location = New System.Drawing.Point(100, 40)
        Me.LbLUnitTareHiLimit.Name = "LbLUnitTareHiLimit"
        Me.LbLUnitTareHiLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLUnitTareHiLimit.Size = New System.Drawing.Size(24, 15)
        Me.LbLUnitTareHiLimit.TabIndex = 50
        Me.LbLUnitTareHiLimit.Text = "ton"
        '
        'ChkAutoTare
        '
        Me.ChkAutoTare.BackColor = System.Drawing.SystemColors.Control
        Me.ChkAutoTare.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkAutoTare.Enabled = False
        Me.ChkAutoTare.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkAutoTare.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChkAutoTare.Location = New System.Drawing.Point(8, 20)
        Me.ChkAutoTare.Name = "ChkAutoTare"
        Me.ChkAutoTare.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkAutoTare.Size = New System.Drawing.Size(70, 12)
        Me.ChkAutoTare.TabIndex = 12
        Me.ChkAutoTare.Text = "Activate"
        '
        'txtTareHiLimit
        '
        Me.txtTareHiLimit.AcceptsReturn = True
        Me.txtTareHiLimit.AutoSize = False
        Me.txtTareHiLimit.BackColor = System.Drawing.SystemColors.Window
        Me.txtTareHiLimit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTareHiLimit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTareHiLimit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTareHiLimit.Location = New System.Drawing.Point(48, 36)
        Me.txtTareHiLimit.MaxLength = 0
        Me.txtTareHiLimit.Name = "txtTareHiLimit"
        Me.txtTareHiLimit.ReadOnly = True
        Me.txtTareHiLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTareHiLimit.Size = New System.Drawing.Size(48, 19)
        Me.txtTareHiLimit.TabIndex = 11
        Me.txtTareHiLimit.Text = "160"
        '
        'txtTareLoLimit
        '
        Me.txtTareLoLimit.AcceptsReturn = True
        Me.txtTareLoLimit.AutoSize = False
        Me.txtTareLoLimit.BackColor = System.Drawing.SystemColors.Window
        Me.txtTareLoLimit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTareLoLimit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTareLoLimit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTareLoLimit.Location = New System.Drawing.Point(48, 60)
        Me.txtTareLoLimit.MaxLength = 0
        Me.txtTareLoLimit.Name = "txtTareLoLimit"
        Me.txtTareLoLimit.ReadOnly = True
        Me.txtTareLoLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTareLoLimit.Size = New System.Drawing.Size(48, 19)
        Me.txtTareLoLimit.TabIndex = 10
        Me.txtTareLoLimit.Text = "140"
        '
        'LbLTareHiLimit
        '
        Me.LbLTareHiLimit.BackColor = System.Drawing.SystemColors.Control
        Me.LbLTareHiLimit.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLTareHiLimit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLTareHiLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLTareHiLimit.Location = New System.Drawing.Point(8, 40)
        Me.LbLTareHiLimit.Name = "LbLTareHiLimit"
        Me.LbLTareHiLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLTareHiLimit.Size = New System.Drawing.Size(42, 11)
        Me.LbLTareHiLimit.TabIndex = 14
        Me.LbLTareHiLimit.Text = "Hi Limit"
        '
        'LbLTareLoLimit
        '
        Me.LbLTareLoLimit.BackColor = System.Drawing.SystemColors.Control
        Me.LbLTareLoLimit.Cursor = System.Windows.Forms.Cursors.Default
        Me.LbLTareLoLimit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LbLTareLoLimit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LbLTareLoLimit.Location = New System.Drawing.Point(8, 64)
        Me.LbLTareLoLimit.Name = "LbLTareLoLimit"
        Me.LbLTareLoLimit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LbLTareLoLimit.Size = New System.Drawing.Size(44, 12)
        Me.LbLTareLoLimit.TabIndex = 13
        Me.LbLTareLoLimit.Text = "Lo Limit"
        '
        'txtFill_Timeout_sec
        '
        Me.txtFill_Timeout_sec.AcceptsReturn = True
        Me.txtFill_Timeout_sec.AutoSize = False
        Me.txtFill_Timeout_sec.BackColor = System.Drawing.SystemColors.Window
        Me.txtFill_Timeout_sec.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFill_Timeout_sec.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFill_Timeout_sec.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFill_Timeout_sec.Location = New System.Drawing.Point(335, 130)
        Me.txtFill_Timeout_sec.MaxLength = 10
        Me.txtFill_Timeout_sec.Name = "txtFill_Timeout_sec"
        Me.txtFill_Timeout_sec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFill_Timeout_sec.Size = New System.Drawing.Size(32, 19)
        Me.txtFill_Timeout_sec.TabIndex = 53
        Me.txtFill_Timeout_sec.Text = "120"
        Me.txtFill_Timeout_sec.Visible = False
        '
        'Lib_Settings
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(635, 486)
        Me.Controls.Add(Me.GrBoxLibraryParameters)
        Me.Controls.Add(Me.txtLibraryCheckSum)
        Me.Controls.Add(Me.GrLibraryFiles)
        Me.Controls.Add(Me.txtFill_Timeout_sec)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Lib_Settings"
        Me.Text = "SETTINGS LIBRARY"
        Me.GrLibraryFiles.ResumeLayout(False)
        Me.GrBoxLibraryParameters.ResumeLayout(False)
        Me.GrLibrary.ResumeLayout(False)
        Me.GrLazyFilling.ResumeLayout(False)
        Me.fraStabilizationCriterion.ResumeLayout(False)
        Me.fraFastSpeedConfig.ResumeLayout(False)
        Me.FraFast.ResumeLayout(False)
        Me.FraSlow.ResumeLayout(False)
        Me.FraWgt_time.ResumeLayout(False)
        Me.FraValidationLimits.ResumeLayout(False)
        Me.FraFillingBy.ResumeLayout(False)
        Me.FraAutoTare.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
