' Declares the state of a Windows Forms window for weighing the axles of trains and trucks. It
' holds declarations only, so every value is either a type default or a compile-time constant. The
' WithEvents control fields let handlers attach to designer controls through Handles clauses. Many
' board settings follow one pattern: a read command string and a write command string that share a
' number and end in a carriage return, a default value, sometimes a minimum and maximum, and a
' field for the current value. Plain fields start at their type defaults: zero, False, Nothing or
' DateTime.MinValue.
Imports System.IO
Imports System.Threading
Imports System.Data.OleDb
Imports SDMan
Imports NineRays.Win


Partial Public Class FrmELRELIO_WIM_AXLES
    Inherits System.Windows.Forms.Form



#Region " Windows Form Designer generated code "

#Region "  Keep  === DESIGNER ===  in comments"

    ''' <summary>
    ''' Fields declared Friend WithEvents can be named in Handles clauses. Assigning a new instance
    ''' to one of them moves its handlers from the old control to the new one.
    ''' </summary>
    Friend WithEvents BtnCabR As NineRays.Win.Widgets.MultimediaButton
    Friend WithEvents GrVehicleType As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Both menus use the legacy ContextMenu type, whose entries are MenuItem objects rather than
    ''' ToolStrip items, so any entries added to them must also be MenuItem instances.
    ''' </summary>
    Friend WithEvents ContextMenuSelectAddress As System.Windows.Forms.ContextMenu
    Friend WithEvents CtMenuCorrFactorTable As System.Windows.Forms.ContextMenu
    Friend WithEvents CmnuShowCorrFactorTable As System.Windows.Forms.MenuItem
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    ''' <summary>
    ''' Timer1 and TimerCurWgt are Windows Forms timers, so their Tick events are raised on the UI
    ''' thread and can update controls without marshaling.
    ''' </summary>
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CMenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents GrCurWeight As System.Windows.Forms.GroupBox
    Friend WithEvents LbLUnit As System.Windows.Forms.Label
    Friend WithEvents LbLStabilityComments As System.Windows.Forms.Label
    Friend WithEvents LbLStability As System.Windows.Forms.Label
    Friend WithEvents LbLWeight As System.Windows.Forms.Label
    Friend WithEvents LbLA2DPoints As System.Windows.Forms.Label
    Friend WithEvents GrCommunication As System.Windows.Forms.GroupBox
    Friend WithEvents ChkWithPC As System.Windows.Forms.CheckBox
    Friend WithEvents txtRS485address As System.Windows.Forms.TextBox
    Friend WithEvents ChkRS485address As System.Windows.Forms.CheckBox
    Friend WithEvents GrBaudrate As System.Windows.Forms.GroupBox
    Friend WithEvents GrPortName As System.Windows.Forms.GroupBox
    Friend WithEvents ChkGetResultsimmediately As System.Windows.Forms.CheckBox
    Friend WithEvents btnSaveToBord As NineRays.Win.Widgets.MultimediaButton
    Friend WithEvents Cbx_Unit As System.Windows.Forms.ComboBox
    Friend WithEvents LBLWork As System.Windows.Forms.Label
    Friend WithEvents TxtGetText As System.Windows.Forms.TextBox
    Friend WithEvents chkAutoZeroAct As System.Windows.Forms.CheckBox
    Friend WithEvents GrFiltering As System.Windows.Forms.GroupBox
    Friend WithEvents GrAutoZero As System.Windows.Forms.GroupBox
    Friend WithEvents txtFilter1 As System.Windows.Forms.TextBox
    Friend WithEvents LBLAutoStopUnit As System.Windows.Forms.Label
    Friend WithEvents txtFilter2 As System.Windows.Forms.TextBox
    Friend WithEvents LbLDecimator As System.Windows.Forms.Label
    Friend WithEvents txtDecimator As System.Windows.Forms.TextBox
    Friend WithEvents LBLAutoStop As System.Windows.Forms.Label
    Friend WithEvents LbLOperatorName As System.Windows.Forms.Label
    Friend WithEvents LbLNumberOfAxlesPerWagon As System.Windows.Forms.Label
    Friend WithEvents LbLLocomotiveNumberOfAxles As System.Windows.Forms.Label
    Friend WithEvents LbLLastWagonNumberOfAxles As System.Windows.Forms.Label

    Friend WithEvents txtAutoStop As System.Windows.Forms.TextBox
    Friend WithEvents TimerCurWgt As System.Windows.Forms.Timer
    ''' <summary>
    ''' DigitalLED and MultimediaButton come from the NineRays.Win.Widgets namespace imported above,
    ''' not from System.Windows.Forms.
    ''' </summary>
    Friend WithEvents DLED_CurWGT As NineRays.Win.Widgets.DigitalLED
    Friend WithEvents btnStartEnd_Train As NineRays.Win.Widgets.MultimediaButton
    Friend WithEvents txtTrainID As System.Windows.Forms.TextBox
    Friend WithEvents LbLTrainID As System.Windows.Forms.Label
    Friend WithEvents cbxOperatorName As System.Windows.Forms.ComboBox
    Friend WithEvents cbxNumberOfAxlesPerWagon As System.Windows.Forms.ComboBox
    Friend WithEvents cbxLastWagonNumberOfAxles As System.Windows.Forms.ComboBox
    Friend WithEvents cbxLocomotiveNumberOfAxles As System.Windows.Forms.ComboBox

#End Region

#End Region

    ''' <summary>
    ''' This is a String constant, so comparisons against it are textual. Under the default binary
    ''' string comparison, "-1.797693E+308" with an upper-case E would not match it.
    ''' </summary>
    Private Const csBoardDefaultValue As String = "-1.797693e+308"
    Private TotalString As String
    Private StartInputPARAM As String
    ''' <summary>
    ''' The three folder names contain no path separators, so a path built from them needs
    ''' separators added, for example with Path.Combine from the imported System.IO namespace.
    ''' </summary>
    Private Const csTRAIN_DATA_dir As String = "WIM-DATA"
    Private Const csAXLES As String = "AXLES"
    Private Const csREPORTS As String = "REPORTS"
    ''' <summary>
    ''' The vbCrLf puts the instruction on a second line when the text is shown.
    ''' </summary>
    Private Const sToChangeParameters As String = "To Change Board Parameters" & vbCrLf & "exit this application and run the Settings utility."
    ''' <summary>
    ''' Only the fact that these two selector values differ matters when they are compared.
    ''' </summary>
    Private Const cAutoCorrectionFileEndAppl As Integer = 0
    Private Const cAutoCorrectionFileDefault As Integer = 1
    ''' <summary>
    ''' Both caption tails start with a space, so they read correctly when appended directly after a
    ''' file name.
    ''' </summary>
    Private Const csCapLastPart_Is_corrupt As String = " is corrupt... "
    Private Const csCapLastPart_does_not_exist As String = " does not exist "
    ''' <summary>
    ''' These selectors use 1 and 2, which leaves 0, the value of an Integer that was never
    ''' assigned, with no meaning here.
    ''' </summary>
    Private Const ciDo_Default_LastTrainParameters As Integer = 1
    Private Const ciDo_cbxFile As Integer = 2
    Private Const csTruckID As String = "TruckID"
    Private Const csTrainID As String = "TrainID"
    Private TruckFile_Flag As Boolean
    Private Application_Counter As Integer
    Private Total_Truck_String As String
    Public iFnumLog As Integer
    Private sAxlesCaption As String
    Private sOperatorNameBeforeCorrection As String
    Private sLocomotiveNumberOfAxlesBeforeCorrection As String
    Private sNumberOfAxlesPerWagonBeforeCorrection As String
    Private sLastWagonNumberOfAxlesBeforeCorrection As String
    Private sTrainIDBeforeCorrection As String
    Private AxleNumberForOneWagon As Integer
    Private LocomotiveNumberOfAxles As Integer
    Private NumberOfAxlesAfterWagons As Integer
    Private TotalNumberOfAxles As Integer
    Private Const csAverageTrainSpeed As String = "Average train speed: "
    Private Const csAverageTruckSpeed As String = "Average speed:   "
    Private Const csTotalTruckWeight As String = "Total Weight: "
    Private Const csRawFENMETIX_report As String = "RAW ELRELIO-WIM-TRAIN REPORT"
    Private Const csSPACE_PRFX As String = "       "
    Private Const csRawELRELIO_WIM_TRUCK_report As String = "RAW ELRELIO-WIM-TRUCK REPORT"
    Private StartDateAfterCorrection As String
    Private StartTimeAfterCorrection As String
    Private EndDateAfterCorrection As String
    Private EndTimeAfterCorrection As String
    Private TxtResults_Text As String
    ''' <summary>
    ''' Holds a reference to a second form type and is Nothing until an instance is created and
    ''' assigned.
    ''' </summary>
    Private FrmPrint_Report As FrmPrintReport
    Private dx1 As Integer
    Private dx2 As Integer
    Private dx3 As Integer
    Private dx4 As Integer
    Private dx5 As Integer
    ''' <summary>
    ''' The combined prompt two lines below repeats these two sentences as literal text rather than
    ''' concatenating these constants, so rewording either sentence means editing both places.
    ''' </summary>
    Private Const csToRestoreFile As String = "Click 'Yes' if you want to restore this file with default parameters."
    Private Const csToTerminateApplication As String = "Click 'No' If you want to terminate the application."
    Private Const csYesToRestoreFileNoToTerminate As String = "Click 'Yes' if you want to restore this file with default parameters." & vbCrLf & "Click 'No' If you want to terminate the application."
    ''' <summary>
    ''' cParameters_are_N_A refers to values marked with this placeholder, so the two texts should
    ''' be kept consistent.
    ''' </summary>
    Private Const cN_A As String = "N/A"
    Private Const cParameters_are_N_A As String = "Please first specify the parameter(s) that are N/A"
    Friend LastPath As String
    Private Const cReportLine As String = "-----------------------------"
    Public NewFileDefined As Boolean
    ''' <summary>
    ''' The value starts with a backslash, so it can be appended directly to a directory path that
    ''' has no trailing separator. Appending it to a path that already ends in a separator gives a
    ''' doubled separator.
    ''' </summary>
    Public Const cELRELIO_Readings As String = "\ELRELIO_Readings"
    Friend AutoFileName As String
    Private iAutoStopStart As Integer
    Friend cIMS_Signature As String
    ''' <summary>
    ''' Because this is a constant True, any If statement testing it is fixed at compile time.
    ''' Changing that behavior requires editing this value and rebuilding.
    ''' </summary>
    Private Const ApplGoes2GenModeAutomatically As Boolean = True
    ''' <summary>
    ''' Until they are assigned, both DateTime fields hold DateTime.MinValue, so subtracting one
    ''' from the other gives TimeSpan.Zero.
    ''' </summary>
    Private DT_TrainStart As System.DateTime
    Private DT_TrainEnd As System.DateTime
    Private s_Direction As String
    Private s_DateStart As String
    Private s_DateEnd As String
    Private s_TimeStart As String
    Private s_TimeEnd As String
    Private iHeadLastIndex As Integer
    Private iWagonType As Integer
    Private iLastWagonType As Integer
    Private iEndWagonIndex As Integer
    Private iCurWagonCounter As Integer
    ''' <summary>
    ''' cTrainIsRunning and cTruckIsRunning are complete literals that do not reference cIsRunning
    ''' or cSpaceIsRunning, so editing those shorter constants leaves the longer texts unchanged.
    ''' </summary>
    Private Const cSpaceIsRunning As String = "                "
    Private Const cIsRunning As String = " Is Runnig... "
    Private Const cTrainIsRunning As String = "Train  Is Runnig...                  Is Runnig... "
    Private Const cTruckIsRunning As String = "Truck  Is Runnig...                  Is Runnig... "
    Private sTrXXXIsRunning As String
    Private Const cWIM_waiting As String = "WIM Wait..."
    ''' <summary>
    ''' cWIM_READY begins with a line break while cWIM_waiting does not, so appending READY to
    ''' existing text starts it on a new line.
    ''' </summary>
    Private Const cWIM_READY As String = vbCrLf & "WIM READY"
    Private GlobalAxleString As String
    Private mGlobalAxleString As String
    Private mmGlobalAxleString As String
    Private iCurrentAxle As Integer
    Private iCurrentAxleTmp As Integer
    Private Zero_On_Flag As Boolean
    Private Const csZeroPC_On As String = "On"
    Private Const csZeroPC_is As String = "Zero is "
    Private Const csZeroPC_Off As String = "Off"
    Private cSTGSR As Integer
    Private iLoadedCount As Integer
    Private iUnloadedCount As Integer
    Private sDirection As String
    Private sTranstortType As String
    Private TrainName As Left_RightControls
    Private OperatorName As Left_RightControls
    ''' <summary>
    ''' These arrays are declared without bounds, so each is Nothing until it is assigned or sized
    ''' with ReDim. Reading Length or indexing one before then throws a NullReferenceException.
    ''' </summary>
    Private sWimAxleArray() As String
    Private STRU_axle() As TrainAxle
    Private STRU_axleRT() As TrainAxle
    ''' <summary>
    ''' csYellow matches the colour word used in csDefaultValueMessage, so keep the two consistent
    ''' if either changes.
    ''' </summary>
    Private Const csYellow As String = "Yellow"
    Private Const csDefaultValueMessage As String = "Value(s) with yellow background are set to default, as they were invalid"
    ''' <summary>
    ''' The "R" and "W" commands for each setting share the same number and both end in vbCr. The
    ''' cD_ constant is the default, and the cMin_ and cMax_ constants bound the value where they
    ''' exist. For example, the start timeout default of 10 lies within its range of 0.01 to 1000.
    ''' </summary>
    Private Const cR_Start_WgtAuto_Timeout_ms As String = "R1201" & vbCr
    Private Const cW_Start_WgtAuto_Timeout_ms As String = "W1201" & vbCr
    Private Const cD_Start_WgtAuto_Timeout_ms As Integer = 10
    Private Const cMin_Start_WgtAuto_Timeout_ms As Single = 0.01F
    Private Const cMax_Start_WgtAuto_Timeout_ms As Single = 1000.0F
    ''' <summary>
    ''' Unlike the other timeout fields, this one is a Single, so it can hold fractional values down
    ''' to the 0.01 minimum. Its Integer default of 10 widens to 10.0 without loss.
    ''' </summary>
    Private fStart_WgtAuto_Timeout_ms As Single
    Private Const cR_End_WgtAuto_Timeout_ms As String = "R1202" & vbCr
    Private Const cW_End_WgtAuto_Timeout_ms As String = "W1202" & vbCr
    Private Const cD_End_WgtAuto_Timeout_ms As Integer = 10
    Private iEnd_WgtAuto_Timeout_ms As Integer
    Private Const cR_Start_WgtThre_Timeout_ms As String = "R1204" & vbCr
    Private Const cW_Start_WgtThre_Timeout_ms As String = "W1204" & vbCr
    Private Const cD_Start_WgtThre_Timeout_ms As Integer = 10
    Private iStart_WgtThre_Timeout_ms As Integer
    Private Const cR_Threshold_TimeoutLo_ms As String = "R1205" & vbCr
    Private Const cW_Threshold_TimeoutLo_ms As String = "W1205" & vbCr
    Private Const cD_Threshold_TimeoutLo_ms As Integer = 10
    Private iThreshold_TimeoutLo_ms As Integer
    Private Const cR_Threshold_TimeoutUp_ms As String = "R1206" & vbCr
    Private Const cW_Threshold_TimeoutUp_ms As String = "W1206" & vbCr
    Private Const cD_Threshold_TimeoutUp_ms As Integer = 10
    Private iThreshold_TimeoutUp_ms As Integer
    Private Const cR_Threshold_TimeoutLoUp_ms As String = "R1207" & vbCr
    Private Const cW_Threshold_TimeoutLoUp_ms As String = "W1207" & vbCr
    Private Const cD_Threshold_TimeoutLoUp_ms As Integer = 10
    Private iThreshold_TimeoutLoUp_ms As Integer
    Private Const cR_Interval_perc As String = "R1208" & vbCr
    Private Const cW_Interval_perc As String = "W1208" & vbCr
    ''' <summary>
    ''' Both percentage defaults lie within their bounds: 30 falls inside 1 to 50 here, and 5 falls
    ''' inside the same 1 to 50 range for the start percentage.
    ''' </summary>
    Private Const cD_Interval_perc As Single = 30.0F
    Private fInterval_perc As Single
    Private Const cMin_Interval_perc As Single = 1.0F
    Private Const cMax_Interval_perc As Single = 50.0F
    Private Const cR_StartInterval_perc As String = "R1209" & vbCr
    Private Const cW_StartInterval_perc As String = "W1209" & vbCr
    Private Const cD_StartInterval_perc As Single = 5.0F
    Private fStartInterval_perc As Single
    Private Const cMin_StartInterval_perc As Single = 1.0F
    Private Const cMax_StartInterval_perc As Single = 50.0F
    Private Const cSampling_rate_sec As Double = 0.0000948155
    Private Const MAX_LOCAL_MAX As Integer = 500
    Private Const cR_AccumulatedDelta As String = "R1210" & vbCr
    Private Const cW_AccumulatedDelta As String = "W1210" & vbCr
    Private Const cD_AccumulatedDelta As Integer = 1
    Private iAccumulatedDelta As Integer
    ''' <summary>
    ''' f_MaxSpeed has the same 0.1 to 999.9 limits as the expected speed but no read or write
    ''' command of its own. The expected-speed default of 30 lies inside that range.
    ''' </summary>
    Private f_MaxSpeed As Single
    Private Const cf_MaxSpeed_Min As Single = 0.1F
    Private Const cf_MaxSpeed_Max As Single = 999.9F
    Private Const cR_ExpectedSpeed As String = "R1211" & vbCr
    Private Const cW_ExpectedSpeed As String = "W1211" & vbCr
    Private Const cD_ExpectedSpeed As Single = 30.0F
    Private fExpectedSpeed As Single
    Private Const cMin_ExpectedSpeed As Single = 0.1F
    Private Const cMax_ExpectedSpeed As Single = 999.9F
    Private Const cAppVersion As String = "V1.15, Card-Version "
    ''' <summary>
    ''' A Visual Basic Collection indexes from 1 rather than 0, and this field is Nothing until it
    ''' is created with New.
    ''' </summary>
    Private Coll As Collection
    Private SaveToBoardCounter As Integer
    Private LbLFilter1_Text As String
    Private LbLFilter2_Text As String
    Private lblDecimator_Text As String
    Private LbLFilter1D_Text As String
    Private LbLFilter2D_Text As String
    Private lblDecimatorD_Text As String
    Private MouseDown_True__Up_False_Flag As Boolean
    Private Control_B As Boolean
    Private Const Show_frequency As Integer = 5
    Private fCard_version As Single
    Private contr As System.Windows.Forms.Control
    Private fResponse As Single
    Private Timer_counter As Integer
    Private Cursor_X As Integer
    Private Cursor_Y As Integer
    Private Cursor_Xb As Integer
    Private Cursor_Yb As Integer
    Private User_Clicked_on_Form_Flag As Boolean
    ''' <summary>
    ''' Save_Board_Flag and the data-change flags below all start False, so nothing counts as saved
    ''' or changed until code sets them.
    ''' </summary>
    Private Save_Board_Flag As Boolean
    Private Data1_are_changed_Flag As Boolean
    Private Data2_are_changed_Flag As Boolean
    Private DataD_are_changed_Flag As Boolean
    Private Data_are_changed_Flag As Boolean
    Private Stability_Flag As Boolean
    Private iFilter1 As Integer
    Private iFilter2 As Integer
    Private iDecimator As Integer
    ''' <summary>
    ''' The decimator allows 1 to 1000 and the filters allow 2 to 256, and both use a default of
    ''' 100, which lies inside each range.
    ''' </summary>
    Private Const ciDecimatorMin As Integer = 1
    Private Const ciDecimatorMax As Integer = 1000
    Private Const ciDecimator_default As Integer = 100
    Private Const ciFilter_Min As Integer = 2
    Private Const ciFilter_Max As Integer = 256
    Private Const ciFilter_default As Integer = 100
    ''' <summary>
    ''' The start-mode codes are 0, 1, 3 and 4. No constant is named for 2, so a mode value of 2
    ''' matches none of these names in a comparison.
    ''' </summary>
    Private Const Start_by_PC_only As Integer = 0
    Private Const StartEnd_by_Input1_on_off As Integer = 1
    Private Const Start_by_Input1_on__End_By_input2_on As Integer = 3
    Private Const SendResultImmediatelly As Integer = 4
    ''' <summary>
    ''' Byte fields hold 0 to 255, and converting a negative index such as -1 into one raises an
    ''' OverflowException under Visual Basic's default overflow checking.
    ''' </summary>
    Private PrevRadioButtonIndex As Byte
    Private CurrRadioButtonIndex As Byte
    ''' <summary>
    ''' Long is 64-bit, so values outside the Integer range fit here without overflow.
    ''' </summary>
    Private Cur_A2D As Long
    Private sCard_version As String
    Private Detected_Driver As String
    Private NumDevs As Integer
    ''' <summary>
    ''' The left text has no trailing space and the right text starts with vbCr. Whatever is placed
    ''' between them must therefore supply its own leading space, and the parenthetical ends up on a
    ''' new line.
    ''' </summary>
    Private Const cNewBaudRate_WarningLeft As String = "Are you sure you want to change the Baud Rate to"
    Private Const cNewBaudRate_WarningRight As String = vbCr & "(this will cause a card reset)?"
    Private iNewBaudRate As Integer
    ''' <summary>
    ''' This uses the same read/write command pattern as the board settings, but its default is the
    ''' String "0" rather than a number.
    ''' </summary>
    Private Const cR_RS485_address As String = "R301" & vbCr
    Private Const cW_RS485_address As String = "W301" & vbCr
    Private Const cD_RS485_adress As String = "0"
    Private i_RS485_address As Integer
    Private Filling_By As Integer
    ''' <summary>
    ''' Filling_By is compared against these two codes. Its own starting value of 0 matches neither
    ''' until it is set.
    ''' </summary>
    Private Const Filling_By_Weight As Integer = 1
    Private Const Filling_By_Time As Integer = 2
    Private gsCurResolutionFormat As String
    Public f_BufferSize As Single
    Public f_Setpoint1 As Single
    Public f_Setpoint2 As Single
    Public f_Setpoint3 As Single
    Public i_Setpoint_Index As Single
    Public f_SlowSpeedAmount As Single
    Public f_StartFromNumber As Single
    Public f_TareHiLimit As Single
    Public f_TareLoLimit As Single
    Public f_DeltaTime As Single
    Public f_StabilizationTimeout As Single
    Public f_Limit_in_procent As Single
    Public f_WeightInterval As Single
    Public f_Fill_Timeout As Single
    Private f_Fill_Timeout_sec As Single
    Public i_AutoTareAct_Fill As Integer
    Private txt_AutoTareAct_Fill As Integer
    Public i_LazyAct_Fill As Integer
    Private txt_LazyTareAct_Fill As Integer
    Public i_AutoCorrection As Integer
    Private txt_AutoCorrection As Integer
    Private f_Threshold As Single
    Private f_ScaleWidth As Single
    Private i_Wim_Timeout As Integer
    Private f_WIM_KOEF As Single
    Private i_SpeedFilter As Integer
    Private i_ZeroFilter As Integer
    Private i_WIM_WITH_PC_D As Integer
    Private i_WIM_PARAM40_D As Integer
    Private i_AutoTareAct As Integer
    Private txt_AutoTareAct As Integer
    Private i_AutoZero_TimeLimit As Integer
    Private i_AutoZeroAct As Integer
    Private txt_AutoZeroAct As Integer
    Private f_AutoZeroMin As Single
    Private f_AutoZeroMax As Single
    ''' <summary>
    ''' The cow-mode defaults are Strings, while the matching f_ fields are Single, so each default
    ''' must be parsed as a number before it can be stored in its field.
    ''' </summary>
    Private Const cR_CowThreshold_In As String = "R1071" & vbCr
    Private Const cW_CowThreshold_In As String = "W1071" & vbCr
    Private Const cD_CowThreshold_In As String = "350"
    Private Const cR_CowThreshold_Out As String = "R1072" & vbCr
    Private Const cW_CowThreshold_Out As String = "W1072" & vbCr
    Private Const cD_CowThreshold_Out As String = "250"
    Private Const cR_CowSamplingRate As String = "R1073" & vbCr
    Private Const cW_CowSamplingRate As String = "W1073" & vbCr
    Private Const cD_CowSamplingRate As String = "50"
    Private Const cR_CowModeStartsByReset As String = "R1074" & vbCr
    Private Const cW_CowModeStartsByReset As String = "W1074" & vbCr
    Private Const cD_CowModeStartsByReset As String = "1"
    Private f_CowThreshold_In As Single
    Private f_CowThreshold_Out As Single
    Private f_CowSamplingRate As Single
    Private f_CowModeStartsByReset As Single
    Private txt_With_PC As Integer
    Private i_With_PC As Integer
    Private txt_Resultsimmediatelly As Integer
    Private i_Resultsimmediatelly As Integer
    Private txt_Acttivate_Auto_Tare As Integer
    Private i_Acttivate_Auto_Tare As Integer
    Private txt_CowStartByReSet As Integer
    Private i_CowStartByReSet As Integer
    Private txt_RS485_address As Integer
    Private i_RS485_address1 As Integer
    Private txt_RS485_address1 As Integer
    Private Frequency_Start As Integer
    Public Frequency_A_O_ms As Integer
    Private NewResolution_Index As Integer
    Private Const cR_With_Optic_Sensor As String = "R1111" & vbCr
    Private Wgt_Lo_Limit As Single
    Private Wgt_Hi_Limit As Single
    Private Const cStart_Train As String = "Start"
    Private Const cEnd_Train As String = "Stop"
    Private Const cLess As Integer = 0
    Private Const cLess_and_EQ As Integer = 1
    Private GrWim_Parameters_Flag As Boolean
    Private oldtxtWeigh As String
    Private A2D_WGT_Flag As Boolean
    Private WGT_Flag As Boolean
    Private Activated_form_End_Flag As Boolean
    Private Overflow_Flag As Boolean
    Private Overflow_Zero_Flag As Boolean
    Private Overflow_Sample_Weight_Flag As Boolean
    Private Const csOverflow As String = "Overflow"
    Private Const csUnderflow As String = "Underflow"
    ''' <summary>
    ''' Unlike the control fields, components is Private and not WithEvents, so no Handles clause
    ''' can refer to it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

End Class
