' A Windows form that lists the *.Lbr files in the library directory and, when one is picked,
' reads a fixed sequence of name/value parameters from it into its controls. Load fills the list
' and narrows the form to show only the file list. Selecting an item opens the file with a legacy
' VB file number, Read_file_from_library pulls each expected key in order through
' ReadLibraryString, and then the form widens again and the unit labels are refreshed. A key that
' does not match, or an early end of file, goes to Invalid_Library_File_structure, which asks
' whether to close the form.
Imports System.IO
Imports SDMan
Imports System.Math

Public Class Lib_Settings

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    ''' <summary>
    ''' Rebuilds the list from scratch and hides the parameter group, because the Clear leaves no
    ''' file selected. Errors such as a missing directory appear in a message box instead of
    ''' propagating.
    ''' </summary>
    Private Sub AddLibraryFiles()
        Try
            Lst_bx_LibraryFiles.Items.Clear()
            Dim Flnm() As String
            Dim s As String
            Flnm = Directory.GetFiles(GlobalConsts.Full_Library_Dir_name, "*.Lbr")
            For Each s In Flnm
                ' Only the file name is shown. The selection handler rebuilds the full path with
                ' the same directory and separator, so both places must stay in step.
                Lst_bx_LibraryFiles.Items.Add(s.Replace(GlobalConsts.Full_Library_Dir_name & Path.DirectorySeparatorChar, ""))
            Next
            GrBoxLibraryParameters.Visible = False
        Catch ex As Exception
            MessageBox.Show(ex.Message, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Names the parameter that failed, closes the file number, and closes the form if the user
    ''' answers Yes. No is the default button. It returns the answer so the caller can choose what
    ''' to do next.
    ''' </summary>
    Private Function Invalid_Library_File_structure( _
    ByVal i__FL As Integer, ByVal ErrorString As String) As DialogResult

        Dim msgResult As DialogResult

        msgResult = MessageBox.Show( _
        "Invalid Library File Structure " & ErrorString & _
        ControlChars.Cr & "Do you want to Exit from the Library?", _
        "Attention!!!", MessageBoxButtons.YesNo, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2)

        GrBoxLibraryParameters.Visible = False

        FileClose(i__FL)

        Select Case msgResult
            Case Windows.Forms.DialogResult.Yes
                FileClose(i__FL)
                Me.Close()
            Case Windows.Forms.DialogResult.No
        End Select

        Invalid_Library_File_structure = msgResult

    End Function

    ''' <summary>
    ''' Input reads the next comma-delimited field and LineInput reads the rest of that line. For
    ''' example, the line "SetPoint1,250" gives ReadString "SetPoint1" and then Param_Value "250". A
    ''' key that matches returns True. Keys must be read in exactly the order the file stores them.
    ''' </summary>
    Private Function ReadLibraryString( _
    ByVal i_FL As Integer, ByVal Param_Name As String, _
    ByRef Param_Value As String) As Boolean
        Dim ReadString As String
        Try
            Input(i_FL, ReadString)
            If ReadString = Param_Name Then


                ' IMS is treated as the end marker. Its value is never read, the file is closed,
                ' and Param_Value is left as it was.
                If Param_Name = "IMS" Then
                    FileClose(i_FL)
                    Return True
                End If

                Param_Value = Trim$(LineInput(i_FL))
            Else
                ' Mismatch path: every route through this branch returns False, so the caller
                ' stops reading.
                FileClose(i_FL)
                GrBoxLibraryParameters.Visible = False
                If Invalid_Library_File_structure(i_FL, Param_Name) = System.Windows.Forms.DialogResult.Yes Then
                    Me.Close()
                    Return False
                End If

                ' If the user stayed on a form that holds more than one file, and the current and
                ' previous selections are both index 0, the previous index is moved to 1. With one
                ' file or fewer, the form closes.
                If Lst_bx_LibraryFiles.Items.Count > 1 Then
                    If PrevSelectedIndex = CurSelectedIndex _
                    Then
                        If PrevSelectedIndex = 0 Then
                            PrevSelectedIndex = 1

                        End If
                    End If
                Else
                    Me.Close()
                End If

                Return False

            End If

            Return True


        Catch ex As Exception

            ' Every exception closes the file number. Only the exact English end-of-file message
            ' gets further handling. Any path that reaches End Function without a Return yields
            ' False.
            FileClose(i_FL)
            Select Case ex.Message
                Case "Input past end of file."

                    If Invalid_Library_File_structure(i_FL, Param_Name) = System.Windows.Forms.DialogResult.Cancel Then

                        Me.Close()
                        Return False
                    End If
                Case Else
            End Select

        End Try

    End Function

    ''' <summary>
    ''' All three setpoint boxes are stacked at one position, so ShowCurrentSetpoint can show just
    ''' one. The designer width is saved before the form shrinks to the file-list group plus equal
    ''' margins, for example Left 8 and Width 200 give 216.
    ''' </summary>
    Private Sub Lib_Settings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LbLUnitLoLim.Text = "%"
        LbLUnitHiLim.Text = "%"

        txtSetpoint2.Top = txtSetpoint1.Top
        txtSetpoint2.Left = txtSetpoint1.Left

        txtSetpoint3.Top = txtSetpoint1.Top
        txtSetpoint3.Left = txtSetpoint1.Left

        LbLHiLimit.Text = "Valid Limits (±)"

        btnSaveToBoard.Text = "&Confirm"

        LibForm_Width = Me.Width

        Me.Width = GrLibraryFiles.Width + 2 * GrLibraryFiles.Left

        Call Do_Units()

        Call AddLibraryFiles()


    End Sub

    Private Sub Lst_bx_LibraryFiles_SelectedIndexChanged( _
    ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles Lst_bx_LibraryFiles.SelectedIndexChanged

        Dim F_Handle As Integer

        Try

            F_Handle = FreeFile()

            btnDelete.Enabled = True

            btnSaveToBoard.Enabled = True


            ' The previous index is recorded before the current one is overwritten, and
            ' ReadLibraryString consults the pair.
            PrevSelectedIndex = CurSelectedIndex

            CurSelectedIndex = Lst_bx_LibraryFiles.SelectedIndex
            ' SelectedIndex is -1 when the list is cleared or has no selection, so there is no
            ' file to open.
            If (CurSelectedIndex < 0) Then Exit Sub

            Dim Filepath As String
            Filepath = GlobalConsts.Full_Library_Dir_name + Path.DirectorySeparatorChar + Lst_bx_LibraryFiles.SelectedItem.ToString

            FileClose(F_Handle)
            FileOpen(F_Handle, Filepath, _
            OpenMode.Input, OpenAccess.Read, OpenShare.Default)
            Call Read_file_from_library(F_Handle)
            Me.Width = LibForm_Width
            FileClose(F_Handle)
            Call Do_Units()
        Catch ex As Exception
            FileClose(F_Handle)
            ' Exceptions are sorted by the first 23 characters of their message. End of file is
            ' ignored silently, and anything else hides the parameters and shows the message. On
            ' any exception the form keeps its narrow width.
            Select Case Strings.Left(ex.Message, 23)
                Case "Input past end of file."
                Case "The process cannot acce"

                    FileClose(F_Handle)
                    GrBoxLibraryParameters.Visible = False
                    MessageBox.Show(ex.Message, Me.Text)

                Case Else
                    GrBoxLibraryParameters.Visible = False
                    MessageBox.Show(ex.Message, Me.Text)
            End Select
        End Try

    End Sub

    ''' <summary>
    ''' Shows the parameter group, then fills text boxes directly. VB copies a property passed ByRef
    ''' back to it after the call. Any failed key exits early, so later fields keep the values from
    ''' the previous file.
    ''' </summary>
    Sub Read_file_from_library(ByVal iFL As Integer)
        Dim sAutoTare, sFillingBy, sAutoCorrection As String
        Dim sLazyFilling As String
        Dim sOption As String
        Dim sIMS As String


        GrBoxLibraryParameters.Visible = True

        If Not ReadLibraryString(iFL, "Fill_Name", txtLibName.Text) Then Exit Sub

        If Not ReadLibraryString(iFL, "FillingBy", sFillingBy) Then Exit Sub

        If Not ReadLibraryString(iFL, "SetPoint_index", cbxSetPointIndex.Text) Then Exit Sub

        If Not ReadLibraryString(iFL, "SetPoint1", txtSetpoint1.Text) Then Exit Sub

        If Not ReadLibraryString(iFL, "SetPoint2", txtSetpoint2.Text) Then Exit Sub

        If Not ReadLibraryString(iFL, "SetPoint3", txtSetpoint3.Text) Then Exit Sub

        If Not ReadLibraryString(iFL, "SlowValue(%)", txtSlowSpeedAmount.Text) Then Exit Sub

        If Not ReadLibraryString(iFL, "Filling_Timeout_ms", txtFill_Timeout.Text) Then Exit Sub

        If Not ReadLibraryString(iFL, "AutoCorrection", sAutoCorrection) Then Exit Sub

        If Not ReadLibraryString(iFL, "Averaging", txtBufferSize.Text) Then Exit Sub

        If Not ReadLibraryString(iFL, "A_T_Activate", sAutoTare) Then Exit Sub

        If Not ReadLibraryString(iFL, "A_T_Lo", txtTareLoLimit.Text) Then Exit Sub

        If Not ReadLibraryString(iFL, "A_T_Hi", txtTareHiLimit.Text) Then Exit Sub

        If Not ReadLibraryString(iFL, "StartFromNumber", txtStartFromNumber.Text) Then Exit Sub

        If Not ReadLibraryString(iFL, "txtHiLimit(%)", txtHiLimit.Text) Then Exit Sub

        If Not ReadLibraryString(iFL, "DeltaWeight(%)", txtWeightInterval.Text) Then Exit Sub

        If Not ReadLibraryString(iFL, "DeltaTime_ms", txtDeltaTime_ms.Text) Then Exit Sub

        If Not ReadLibraryString(iFL, "StabilizationTimeout_ms", txtStabilizationTimeout.Text) Then Exit Sub

        If Not ReadLibraryString(iFL, "LazyFilling", sLazyFilling) Then Exit Sub
        If Not ReadLibraryString(iFL, "iOption", sOption) Then Exit Sub

        '----- Id Board
        If Not ReadLibraryString(iFL, "IMS", sIMS) Then Exit Sub

        ' Only the exact text "1" selects the first filling option. Any other value, including an
        ' empty one, selects the second.
        If sFillingBy = "1" Then
            _OptFillingBy_1.Checked = True
        Else
            _OptFillingBy_2.Checked = True
        End If

        ' CBool accepts "True", "False" or a number. Other text throws, and the selection
        ' handler's Catch hides the parameters and shows the error.
        ChkAutoCorrection.Checked = CBool(sAutoCorrection)

        ChkAutoTare.Checked = CBool(sAutoTare)

        ChkLazyFillingActive.Checked = CBool(sLazyFilling)

        ' CDbl accepts any numeric text, so "1" and "1.0" both pick the first option. Non-numeric
        ' text throws to the selection handler.
        If CDbl(sOption) = 1 Then
            _Option1_1.Checked = True
        Else
            _Option1_2.Checked = True
        End If

        FileClose(iFL)

    End Sub


    Private Sub cbxSetPointIndex_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxSetPointIndex.SelectedIndexChanged
        ' CInt turns combo text such as "2" into 2.
        Call ShowCurrentSetpoint(CInt(cbxSetPointIndex.Text))
    End Sub

    ''' <summary>
    ''' Every box is hidden first, so an index outside 1 to 3 leaves none visible.
    ''' </summary>
    Private Sub ShowCurrentSetpoint(ByVal iSetpointIndex As Integer)

        txtSetpoint1.Visible = False

        txtSetpoint2.Visible = False

        txtSetpoint3.Visible = False

        Select Case iSetpointIndex
            Case 1
                txtSetpoint1.Visible = True

            Case 2
                txtSetpoint2.Visible = True

            Case 3
                txtSetpoint3.Visible = True

        End Select

    End Sub


    ''' <summary>
    ''' When the second filling option is selected the setpoint is in milliseconds, otherwise it
    ''' uses the global unit text. This runs after each file read because the filling option may
    ''' have changed.
    ''' </summary>
    Private Sub Do_Units()

        Dim sSetPointUnit As String

        If _OptFillingBy_2.Checked Then
            sSetPointUnit = "ms"
        Else
            sSetPointUnit = GlobalConsts.Unit_Text
        End If

        LbLUnitSetPoint.Text = sSetPointUnit

        LbLUnitSlowAmount.Text = "%"
        LbLUnitLoLim.Text = "%"
        LbLUnitHiLim.Text = "%"

        LbLUnitTareHiLimit.Text = GlobalConsts.Unit_Text
        LbLUnitTareLoLimit.Text = GlobalConsts.Unit_Text

        LbLUnitDeltaWeight.Text = "%"

    End Sub


    ''' <summary>
    ''' Tracks the last two list selections for ReadLibraryString's recovery logic.
    ''' </summary>
    Dim CurSelectedIndex As Integer
    Dim PrevGrBoxLibraryParameters As Boolean
    Dim PrevSelectedIndex As Integer

    ''' <summary>
    ''' Designer width saved in Load and restored after a successful file read.
    ''' </summary>
    Dim LibForm_Width As Integer

End Class
