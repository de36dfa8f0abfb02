' Holds the state shared by the partial form class: port and address settings, calibration and
' direction factors, Min/Max bound pairs for each editable parameter, wagon report strings,
' input/output status strings and tooltips, plus the constructor and Dispose. Class-level Dim
' fields are Private, so only the Friend and Public ones are reachable outside the class. All
' field initializers run in declaration order before the constructor body, and that body then
' builds the designer controls. VB namespaces are case-insensitive, so System.io names the same
' namespace as System.IO.
Imports System.io
Imports System.IO.Ports
Imports System.Threading


Partial Public Class FrmELRELIO_WIM_AXLES
  Inherits System.Windows.Forms.Form


#Region " Declarations - Variables "



#Region " Common Declarations Variables"


    ''' <summary>
    ''' In VB the number in parentheses is the upper bound, so this array has 65 slots, indices 0 to
    ''' 64.
    ''' </summary>
    Friend MenuItem64(64) As MenuItem

    Friend m_ELRELIOPort As Integer = 0
    Dim iAxlePointer As Integer = 0



#End Region

#Region " For TRAIN Declarations - WAS in AXLes "


    ''' <summary>
    ''' Declaring a Boolean with no initializer would also start it at False.
    ''' </summary>
    Dim Start_by_Input_Flag As Boolean = False
    Dim RS485address_Flag As Boolean = False
    Dim CurrRS485Address As Integer = 1
    Dim iCalibZero As Integer = 0
    Dim fCalibGain As Single = 0.1234
    '-----------------------
    Dim cLastTrainParameters_txt As String = "LastTrainParameters.txt"
    ''' <summary>
    ''' The initial folders are copied from constants once, when the form is constructed, and can
    ''' then change independently of those constants.
    ''' </summary>
    Friend sLastPathREPORTS As String = csREPORTS
    Dim sLastPathAXLES As String = csAXLES
    Dim cAutoCorrectionFileResult As Integer = 1
    Public gfTotalWeight As Single = 0
    Public giTotalAxles As Integer = 0


    Dim sFileNameLog As String = "Train.Log"
    Dim sFileNameErrLog As String = "TrainErr.Log"

    Dim Confirm_Flag As Boolean = False

#Region " BACK COLOR"


#End Region ' BACK COLOR

    Dim csTRAIN_REPORT As String = "TRAIN REPORT"
    Dim csTRUCK_REPORT As String = "       TRUCK REPORT"
    ''' <summary>
    ''' The prefix is joined to the report title once, when the field is initialized, so changing
    ''' csTRAIN_REPORT later at run time does not update this string.
    ''' </summary>
    Dim sTRAIN_REPORT As String = csSPACE_PRFX & csTRAIN_REPORT

    Dim sRawELRELIO_WIM_TRXXX_report As String = csRawFENMETIX_report
    Dim CaptionAfterCorrection As String = ""


    Dim Real_Time_Flag As Boolean = False
    Dim User_clcked_ConfirmParameters_Flag As Boolean = False
    Dim User_clcked_CancelReport_Flag As Boolean = False

#End Region ' For TRAIN Declarations - WAS in AXLes


#End Region


#Region " Declarations - Constants"

    Dim cVELLENO_Signature As String = "All Copyrights belong to VELLENO ltd."

    Dim iAutoStopTimeOut As Integer = 30000

    Public miAxle As Integer = 0

#Region " Auto Stop "

    Dim f_AutoStop_Min As Single = 0
    Dim f_AutoStop_Max As Single = 99999
    ''' <summary>
    ''' The starting value of 30 lies inside the 0 to 99999 range held by the two fields above.
    ''' </summary>
    Dim f_AutoStop As Single = 30

#End Region


#Region " Train wagons "

    Dim iStartWagonIndex As Integer = 1
    Dim CurWagonCounter_flag As Boolean = False

    Dim TotalWagonString As String = ""
    Dim sLastWagonString As String = ""
    ''' <summary>
    ''' This starts as a single quote while TotalWagonString starts empty, so the two strings differ
    ''' before any wagon is recorded.
    ''' </summary>
    Dim PrevTotalWagonString As String = "'"

    Dim fLastWagonWgt As Single = 0

#End Region

    Dim fZeroPC As Single = 0
    Dim sCurrWeightIsGRThreshold As String = ""
    ''' <summary>
    ''' The current factor starts at 1.0, the same as both the left-to-right and right-to-left
    ''' factors, and the bounds below allow any value from 0.01 to 100.
    ''' </summary>
    Dim fCurrDirectionFactor As Single = 1.0
    Dim fLTR_DirectionFactor As Single = 1.0
    Dim fRTL_DirectionFactor As Single = 1.0
    Dim fDirectionFactor_Min As Single = 0.01
    Dim fDirectionFactor_Max As Single = 100
    Dim ShowDirection_Flag As Boolean = False

    Dim fResolution_factor As Single = 0.012345
    Dim fResolution As Single = 0.01

    Dim sWarning As String = "Attention!!!: Perhaps, you forgot to click 'Start'"

    Dim sWimGeneralString_N_W_S_d As String = ""

#Region " Smart Display "

    Dim Weight_width_M As Single = 0.5

    Dim f_WIM_MAX_SPEED As Single = 10

#End Region ' Smart Display

#End Region

#Region " WIM Parameters "

#Region " Individual "

    Dim Min_Ind_Limit As Integer = 1

    Dim AccumulatedDelta As Integer = 222
    Dim AccumulatedDelta2 As Integer = 222
    Dim cMin_AccumulatedDelta As Integer = 0
    Dim cMax_AccumulatedDelta As Integer = 1000

    Dim f_ExpectedSpeed As Single = 1
    Dim fAppVersion As Single = 1.0

    Dim TimeoutCounter As Integer = 0


    Dim Is_Default_Value As Boolean = False
    ''' <summary>
    ''' The extremes start inverted, with the maximum very low and the minimum very high, so the
    ''' first reading inside that span is above the maximum seed and below the minimum seed.
    ''' </summary>
    Dim Max_A2D As Long = -99999999
    Dim Min_A2D As Long = 99999999

#Region "Min-Mix"
#Region "Filter and Decimator"
    Dim iFilter1Min As Integer = ciFilter_Min
    Dim iFilter2Min As Integer = ciFilter_Min
    Dim iDecimatorMin As Integer = 2

    Dim iFilter1Max As Integer = ciFilter_Max
    Dim iFilter2Max As Integer = ciFilter_Max
    Dim iDecimatorMax As Integer = ciDecimatorMax


    Dim ProgressBar_max As Integer = 0


    ''' <summary>
    ''' The Card and PC groups start from the same four mode constants but are separate copies, so
    ''' changing one group leaves the other unchanged.
    ''' </summary>
    Dim iStart_by_PC_only_Card As Integer = Start_by_PC_only

    Dim iStartEnd_by_Input1_on_off_Card As Integer = StartEnd_by_Input1_on_off
    Dim iStartByInp1on_EndByInp2onCard As Integer = Start_by_Input1_on__End_By_input2_on
    Dim iSendResultImmediatelly_Card As Integer = SendResultImmediatelly

    Dim iStart_by_PC_only_PC As Integer = Start_by_PC_only
    Dim iStartEnd_by_Input1_on_off_PC As Integer = StartEnd_by_Input1_on_off
    Dim iStartByInp1on_EndByInp2on_PC As Integer = Start_by_Input1_on__End_By_input2_on
    Dim iSendResultImmediatelly_PC As Integer = SendResultImmediatelly

#End Region
#End Region
#End Region

#Region "Initialization"
    Dim Activated_form_Flag As Boolean = False


#Region "OLD DEVICE"
    Dim m_IsELRELIOFound As Boolean = False
#End Region


    Dim cMaxNumberOfPorts As Integer = 255
    ''' <summary>
    ''' Both port limits start at 255, which matches the top index of Serial_Number.
    ''' </summary>
    Dim RealMaxNumberOfPorts As Integer = 255

    ''' <summary>
    ''' Holds exactly 256 entries, indexed 0 to 255.
    ''' </summary>
    Dim Serial_Number(255) As String
    Dim PortType As String = "COM"
    Dim CommunicationStatus As Boolean = False
    Dim NotNumberCounter As Integer = 0

    Dim New_baudRate_Flag As Boolean = False

#End Region

#Region "Communication"
    Dim i_RS485_address_Min As Integer = 1  '' for 485
    Dim i_RS485_address_Max As Integer = 64
#Region "CONSTANT  BUT CHANGED"
    Dim i_FiLL_by As Integer = 0
    Dim i_FiLL_by_Start As Integer = 0
    Dim i_Option1 As Integer = 0
    Dim i_Option1_Start As Integer = 0


    Dim f_BufferSize_Min As Single = 1

    Dim f_BufferSize_Max As Single = 20
    Dim f_Setpoint1_Min As Single = 0.0001
    Dim f_Setpoint1_Max As Single = 150000
    Dim f_Setpoint2_Min As Single = 0.0001
    Dim f_Setpoint2_Max As Single = 150000
    Dim f_Setpoint3_Min As Single = 0.0001
    Dim f_Setpoint3_Max As Single = 150000

    ''' <summary>
    ''' Although the names say index, these bounds are Single and allow setpoints 1 to 3.
    ''' </summary>
    Dim i_Setpoint_Index_Min As Single = 1
    Dim i_Setpoint_Index_Max As Single = 3

    Dim f_SlowSpeedAmount_Min As Single = 0
    Dim f_SlowSpeedAmount_Max As Single = 100


    Dim f_StartFromNumber_Min As Single = 1
    Dim f_StartFromNumber_Max As Single = 16000


    Dim f_TareHiLimit_Min As Single = -50000
    Dim f_TareHiLimit_Max As Single = 150000
    Dim f_TareLoLimit_Min As Single = -50000
    Dim f_TareLoLimit_Max As Single = 150000
    Dim f_TareTime_Min As Single = 1
    Dim f_TareTime_Max As Single = 100000


    Dim f_TareTimeout_Min As Single = 2
    Dim f_TareTimeout_Max As Single = 100000

    Dim f_Limit_in_procent_Min As Single = 0
    Dim f_Limit_in_procent_Max As Single = 100000

    Dim f_WeightInterval_Min As Single = 0
    Dim f_WeightInterval_Max As Single = 99


    Dim f_Fill_Timeout_Min As Single = 1
    Dim f_Fill_Timeout_Max As Single = 10000000

#End Region

#Region "Needlesly Change"

    Dim Library_File_name As String = "Library_File_name.Lbr"

    Dim f_Threshold_Min As Single = 0
    Dim f_Threshold_Max As Single = 50000
    Dim f_ScaleWidth_Min As Single = 0.01
    Dim f_ScaleWidth_Max As Single = 1000
    Dim i_Wim_Timeout_Min As Integer = 0
    Dim i_Wim_Timeout_Max As Integer = 1000000

    Dim f_WIM_KOEF_Min As Single = 1.1
    Dim f_WIM_KOEF_Max As Single = 2

    Dim i_SpeedFilter_Min As Integer = 10
    Dim i_SpeedFilter_Max As Integer = 700


    Dim i_ZeroFilter_Min As Integer = 10
    Dim i_ZeroFilter_Max As Integer = 1500
    Dim f_MaxSpeed_Min As Single = 10
    Dim f_MaxSpeed_Max As Single = 50


    Dim i_AutoZero_TimeLimit_Min As Integer = 2
    Dim i_Autozero_TimeLimit_Max As Integer = 1000
    Dim f_AutoZeroMin_Min As Single = -1000
    Dim f_AutoZeroMin_Max As Single = 1000
    ''' <summary>
    ''' The max-side bounds copy the min-side bounds, -1000 and 1000. Instance fields are
    ''' initialized in textual order, so moving these lines above the fields they read would copy 0
    ''' instead.
    ''' </summary>
    Dim f_AutoZeroMax_Min As Single = f_AutoZeroMin_Min
    Dim f_AutoZeroMax_Max As Single = f_AutoZeroMin_Max

    Dim f_CowThreshold_In_Min As Single = 0
    Dim f_CowThreshold_In_Max As Single = 2000
    Dim f_CowThreshold_Out_Min As Single = 0
    Dim f_CowThreshold_Out_Max As Single = 2000
    Dim f_CowSamplingRate_Min As Single = 2
    Dim f_CowSamplingRate_Max As Single = 5000
    Dim f_CowModeStartsByReset_Min As Single = 0
    Dim f_CowModeStartsByReset_Max As Single = 1
#End Region

#End Region

#Region "Output Status"

    ''' <summary>
    ''' Each current string starts different from its previous counterpart ("3333" vs "4444", "0000"
    ''' vs "4444"), so the first current-versus-previous comparison finds them unequal.
    ''' </summary>
    Dim Cur__Output_Status_String As String = "3333"
    Dim Prev_Output_Status_String As String = "4444"
    Dim Cur__Input_Status_String As String = "0000"
    Dim Prev_input_Status_String As String = "4444"

    Dim Wgt_is_Hi_counter As Integer = 0
    Dim Wgt_is_Normal_counter As Integer = 0
    Dim Wgt_is_Lower_counter As Integer = 0

    Dim DefaultParamFlag As Boolean = False

#End Region

#Region " ToolTip - Variables "

    ''' <summary>
    ''' Each form instance creates its own two ToolTip objects when it is constructed.
    ''' </summary>
    Dim toolTip1 As New ToolTip()
    Dim toolTip_Big As New ToolTip()


#End Region ' ToolTip


#End Region

#Region " Controls "

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls automatically whenever a control is
    ''' assigned to the field.
    ''' </summary>
    Public WithEvents LbLBaudRate As System.Windows.Forms.Label
    Public WithEvents LbLShortPortName As System.Windows.Forms.Label
    Public WithEvents GrParameters As System.Windows.Forms.GroupBox

#End Region

    ''' <summary>
    ''' InitializeComponent creates and places the designer controls, so code that uses those
    ''' controls must not run before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True only when Dispose is called explicitly, not from the finalizer, and
        ' only then is the designer's component container released.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base Form call runs on both the explicit and the finalizer path, so the window
        ' handle and base resources are released either way.
        MyBase.Dispose(disposing)
    End Sub

End Class
