' Edits a five-row table of speed and correction-factor pairs plus an activation check box, all
' kept in shared arrays and a flag in GlobalConsts. On load, Init_ArrCorrFactorTable builds the
' text boxes under the designer's txtSpeed and txtCorrectionFactor, and Fill_CorrFactorTable_File
' then copies the shared values into them. Each edit goes through Do_ChageData, which range-checks
' it and marks a box whose value differs from the stored one with ChangeDataColor.
' Are_data_changed enables Save while any marked control remains in coll. Saving checks that
' speeds do not fall, stores the boxes back into the shared arrays and writes
' CorrectionFactorTable.txt with a trailing checksum.
Imports System.ComponentModel
Imports System.Drawing

Public Class frmCorrFactorTable
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Number of table rows; every loop here runs 1 to ciMax, and row i also indexes the shared
    ''' CFT_ arrays.
    ''' </summary>
    Private Const ciMax As Integer = 5
    ''' <summary>
    ''' One dynamic speed box per row; each box's Tag holds its row number, so the shared
    ''' TextChanged handler can find its stored value.
    ''' </summary>
    Private txt_ArrSpeed() As TextBox
    Private txt_ArrCorrFactor() As TextBox
    ''' <summary>
    ''' While False, Do_ChageData, txtCorrectionFactor_TextChanged and ChkActivate_Click return at
    ''' once, so text or check changes made by code are not treated as user edits.
    ''' </summary>
    Dim Flag_Ready As Boolean

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region


    ''' <summary>
    ''' Builds the rows, then shows the stored values with Save disabled. Flag_Ready is False around
    ''' Fill_CorrFactorTable_File, so the TextChanged events raised by the refill leave the boxes
    ''' unmarked.
    ''' </summary>
    Public Sub Init_ArrCorrFactorTable()
        Try

            Dim i As Integer, iManiWidth As Integer
            Dim deltaH As Integer, deltaL As Integer
            Dim iTxtHeight As Integer, iTxtLeft As Integer, iTxtTop As Integer
            Dim iTxt2Left As Integer, iTxt2Width As Integer, iTxt2Height As Integer
            Dim iTxtWidth As Integer
            Flag_Ready = False

            iManiWidth = txtSpeed.Width

            iTxtHeight = txtSpeed.Height
            iTxtLeft = txtSpeed.Left
            iTxtTop = txtSpeed.Top

            iTxt2Left = txtCorrectionFactor.Left
            iTxtWidth = 104
            ' Each row sits deltaH + deltaL = 32 pixels below the previous one; for example, with
            ' txtSpeed.Top at 40, row 1 lands at 72 and row 5 at 200.
            deltaH = 26
            deltaL = 6

            iTxt2Width = 135
            iTxt2Height = 26

            coll = New Collection
            ' Index 0 is unused; rows are 1 to ciMax, and the pair loop below hard-codes 4, so it
            ' must change with ciMax.
            ReDim Preserve txt_ArrSpeed(ciMax)
            ReDim Preserve txt_ArrCorrFactor(ciMax)

            For i = 1 To ciMax
                txt_ArrSpeed(i) = New TextBox
                txt_ArrSpeed(i).Font = txtSpeed.Font
                txt_ArrSpeed(i).Location = New Point(iTxtLeft, iTxtTop + i * (deltaH + deltaL))
                txt_ArrSpeed(i).Size = New Size(iTxtWidth, deltaH)
                txt_ArrSpeed(i).TabIndex = 2 + i

                ' Placeholder values (0, 5, 10, 15, 20 and 1 to 5) that Fill_CorrFactorTable_File
                ' overwrites; the handler is attached only after this, so setting Text here runs
                ' no change logic.
                txt_ArrSpeed(i).Text = (i - 1) * 5
                txt_ArrSpeed(i).Visible = True
                txt_ArrSpeed(i).Tag = i
                Me.Controls.Add(txt_ArrSpeed(i))
                AddHandler txt_ArrSpeed(i).TextChanged, AddressOf txtSpeed_TextChanged

                ' coll gathers every box and, later, ChkActivate; Are_data_changed scans it for
                ' the change color.
                coll.Add(txt_ArrSpeed(i))

                txt_ArrCorrFactor(i) = New TextBox
                txt_ArrCorrFactor(i).Font = txtSpeed.Font
                txt_ArrCorrFactor(i).Location = New Point(iTxt2Left, iTxtTop + i * (iTxt2Height + deltaL))
                txt_ArrCorrFactor(i).Size = New Size(iTxt2Width, iTxt2Height)

                txt_ArrCorrFactor(i).TabIndex = 2 + i
                txt_ArrCorrFactor(i).Text = i
                txt_ArrCorrFactor(i).Tag = i

                txt_ArrCorrFactor(i).Visible = True
                Me.Controls.Add(txt_ArrCorrFactor(i))
                AddHandler txt_ArrCorrFactor(i).TextChanged, AddressOf txtCorrectionFactor_TextChanged
                coll.Add(txt_ArrCorrFactor(i))

            Next i

            ' Places Save just under the last row and the error label two button heights lower,
            ' then sizes the form to leave three label heights below the label.
            btnSave.Top = txt_ArrCorrFactor(ciMax).Top + txt_ArrCorrFactor(ciMax).Height
            LbLErrMessage.Top = btnSave.Top + 2 * btnSave.Height

            LbLErrMessage.Text = ""
            Me.Height = LbLErrMessage.Top + (3 * LbLErrMessage.Height)
            coll.Add(ChkActivate)
            Flag_Ready = True
            ' Setting Checked raises ChkActivate_CheckedChanged, which colors the check box by
            ' comparing it with the stored flag.
            ChkActivate.Checked = GlobalConsts.Flag_ChkActivate
            Do_Table_Enabled(GlobalConsts.Flag_ChkActivate)

            Flag_Ready = False
            Fill_CorrFactorTable_File()
            Flag_Ready = True

            ' The refill adds no marks, so nothing is unsaved yet.
            btnSave.Enabled = False

        Catch ex As Exception
            Stop
        End Try
    End Sub

    Private Sub frmCorrFactorTable_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init_ArrCorrFactorTable()
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Do_CorrFactorTable_File()
    End Sub
    ''' <summary>
    ''' Saves only if the speeds pass Do_Validation_test. The file holds two header lines, the flag
    ''' line, one "speed  factor" line per row, "End", and then the sum of GetLocalCheckSum over
    ''' each of those exact strings, so the checksum is built from the same text that is printed.
    ''' </summary>
    Public Sub Do_CorrFactorTable_File()
        Dim i As Integer, FileNo As Integer
        Dim sCheckSumFile As String
        If Do_Validation_test() > 0 Then Exit Sub

        btnSave.Enabled = False
        btnSave.BackColor = Color.Red

        sCheckSumFile = "SaveCheckSum.txt"
        FileNo = FreeFile()
        ' Opening SaveCheckSum.txt for Output and closing it at once leaves an empty file before
        ' it is handed to GetLocalCheckSum.
        FileOpen(FileNo, sCheckSumFile, OpenMode.Output)
        FileClose(FileNo)

        Dim lCheckSum As Integer

        lCheckSum = 0
        ' iTotalCheckSum is shared state; it is reset to zero before the GetLocalCheckSum calls
        ' below.
        iTotalCheckSum = 0

        FileNo = FreeFile()

        FileOpen(FileNo, "CorrectionFactorTable.txt", OpenMode.Output)
        PrintLine(FileNo, "csCorrFactorTable_FileName()")
        PrintLine(FileNo, "Speed CorrFactor")
        PrintLine(FileNo, "Flag_ChkActivate, " & ChkActivate.Checked)

        lCheckSum = lCheckSum + GetLocalCheckSum(sCheckSumFile, "csCorrFactorTable_FileName()")
        lCheckSum = lCheckSum + GetLocalCheckSum(sCheckSumFile, "Speed CorrFactor")
        lCheckSum = lCheckSum + GetLocalCheckSum(sCheckSumFile, "Flag_ChkActivate, " & ChkActivate.Checked)

        ' Copies the boxes into the shared arrays and flag, so later edits are compared with the
        ' saved values and an undo restores them.
        For i = 1 To ciMax
            CFT_fSpeed_CorFacTab(i) = CSng(txt_ArrSpeed(i).Text)
            CFT_fCorrFact_CorFacTab(i) = CSng(txt_ArrCorrFactor(i).Text)
        Next i
        Flag_ChkActivate = ChkActivate.Checked
        For i = 1 To ciMax
            PrintLine(FileNo, txt_ArrSpeed(i).Text & "  " & txt_ArrCorrFactor(i).Text)
            lCheckSum = lCheckSum + GetLocalCheckSum(sCheckSumFile, txt_ArrSpeed(i).Text & "  " & txt_ArrCorrFactor(i).Text)

        Next i
        PrintLine(FileNo, "End")
        lCheckSum = lCheckSum + GetLocalCheckSum(sCheckSumFile, "End")
        ' The checksum is the last line, after "End".
        PrintLine(FileNo, lCheckSum)
        FileClose(FileNo)
        LbLErrMessage.Refresh()
        ' Resetting to plain white clears every change mark, so Are_data_changed finds none until
        ' the next edit.
        For i = 1 To ciMax
            txt_ArrSpeed(i).BackColor = Color.White
            txt_ArrSpeed(i).ForeColor = Color.Black
            txt_ArrCorrFactor(i).BackColor = Color.White
            txt_ArrCorrFactor(i).ForeColor = Color.Black

        Next i

        ChkActivate.BackColor = BackColor
        ' Keeps the red Save button visible for Delay(1111) before clearing the message and
        ' restoring the button's color.
        Delay(1111)
        LbLErrMessage.Text = ""
        btnSave.BackColor = BackColor
    End Sub

    ''' <summary>
    ''' Copies the shared arrays and flag into the form. Do_Table_Enabled_with runs after the loop,
    ''' so its enabled state and background colors override whatever the TextChanged handlers set
    ''' while the texts were replaced.
    ''' </summary>
    Public Sub Fill_CorrFactorTable_File()
        Dim i As Integer

        For i = 1 To ciMax
            txt_ArrSpeed(i).Text = CFT_fSpeed_CorFacTab(i)
            txt_ArrCorrFactor(i).Text = CFT_fCorrFact_CorFacTab(i)

        Next i
        ChkActivate.Checked = Flag_ChkActivate
        Do_Table_Enabled_with(Flag_ChkActivate)
    End Sub
    ''' <summary>
    ''' Enables the main form's menu entry for this table again when the form closes.
    ''' </summary>
    Private Sub frmCorrFactorTable_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
        MasterForm.CmnuShowCorrFactorTable.Enabled = True
    End Sub

    ''' <summary>
    ''' On a user toggle, enables or disables the rows and marks the check box when it differs from
    ''' the stored Flag_ChkActivate, then recomputes Save's state.
    ''' </summary>
    Private Sub ChkActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkActivate.Click
        If Flag_Ready = False Then Exit Sub
        If ChkActivate.Checked = True Then
            Do_Table_Enabled(True)
            If Flag_ChkActivate = False Then
                ChkActivate.BackColor = ChangeDataColor
            Else
                ChkActivate.BackColor = BackColor
            End If
        Else
            If Flag_ChkActivate = True Then
                ChkActivate.BackColor = ChangeDataColor
            Else
                ChkActivate.BackColor = BackColor
            End If
            Do_Table_Enabled(False)
        End If
        Are_data_changed()
    End Sub

    ''' <summary>
    ''' Only switches Enabled; unlike Do_Table_Enabled_with it keeps the colors, so change and error
    ''' marks survive.
    ''' </summary>
    Public Sub Do_Table_Enabled(ByVal FT As Boolean)
        Dim i As Integer

        For i = 1 To ciMax
            txt_ArrSpeed(i).Enabled = FT
            txt_ArrCorrFactor(i).Enabled = FT
        Next i
    End Sub

    ''' <summary>
    ''' Also resets backgrounds: the form color when disabled, the window color when enabled, which
    ''' removes any change mark.
    ''' </summary>
    Public Sub Do_Table_Enabled_with(ByVal FT As Boolean)
        Dim i As Integer

        For i = 1 To ciMax
            txt_ArrSpeed(i).Enabled = FT
            txt_ArrCorrFactor(i).Enabled = FT
            If Not (FT) Then
                txt_ArrSpeed(i).BackColor = Me.BackColor
                txt_ArrCorrFactor(i).BackColor = Me.BackColor


            Else
                txt_ArrSpeed(i).BackColor = SystemColors.Window
                txt_ArrCorrFactor(i).BackColor = SystemColors.Window

            End If
        Next i

    End Sub

    Private Sub txtSpeed_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSpeed.TextChanged
        Dim iTag As Integer
        ' Tag is the row number, so an edit in row 3 is compared with CFT_fSpeed_CorFacTab(3) and
        ' allowed from 0 to 100.
        iTag = sender.tag
        Do_ChageData(sender, GlobalConsts.CFT_fSpeed_CorFacTab(iTag), 0, 100)
    End Sub

    Private Sub txtCorrectionFactor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCorrectionFactor.TextChanged
        Dim iTag As Integer
        If Flag_Ready = False Then Exit Sub
        iTag = sender.tag
        ' Correction factors are allowed from 0.9 to 20.
        Do_ChageData(sender, GlobalConsts.CFT_fCorrFact_CorFacTab(iTag), 0.9, 20)
    End Sub
    ''' <summary>
    ''' Save ends up enabled exactly when some control in coll has ChangeDataColor; the return value
    ''' is always 0.
    ''' </summary>
    Private Function Are_data_changed() As Integer
        Dim ctrObj As Control
        Dim ctrCol As System.Drawing.Color


        btnSave.Enabled = False
        For Each ctrObj In coll

            ctrCol = ctrObj.BackColor
            If ctrCol.Equals(ChangeDataColor) Then
                btnSave.Enabled = True
                Exit For
            End If
        Next ctrObj
        Are_data_changed = 0

    End Function

    ''' <summary>
    ''' Validates one edited box against inclusive bounds. An in-range value is marked if it differs
    ''' from fOldValue and unmarked if it equals it, so typing the stored value back clears the
    ''' mark. Out-of-range or non-numeric text disables Save and every row except the sender, turns
    ''' the sender yellow and keeps focus on it; a factor of 0.85, for example, shows "Value out of
    ''' range: [0.9, 20]".
    ''' </summary>
    Public Sub Do_ChageData(ByVal sender As Object, ByVal fOldValue As Single, ByVal fMinValue As Single, ByVal fMaxValue As Single)

        If Flag_Ready = False Then Exit Sub

        Dim fVal As Single, iTag As Integer

        Dim txtStr As String
        iTag = CInt(sender.tag)
        txtStr = sender.Text
        Try

            LbLErrMessage.Text = ""

            If IsNumeric2(txtStr) = True Then
                ' CDbl: a value beyond the Single range becomes infinite and fails the range check
                ' below instead of throwing.
                fVal = CDbl(txtStr)
                If fVal <= fMaxValue And fMinValue <= fVal Then

                    If fVal <> fOldValue Then
                        sender.BackColor = Me.ChangeDataColor
                    Else
                        If sender.Enabled = True Then
                            sender.BackColor = SystemColors.Window
                        Else
                            sender.BackColor = Me.BackColor
                        End If
                    End If
                    Are_data_changed()
                    ' A valid value re-enables all rows that an earlier error disabled.
                    Do_Table_Enabled(True)
                Else
                    btnSave.Enabled = False
                    LbLErrMessage.Text = "Value out of range: [" & fMinValue & ", " & fMaxValue & "]"
                    Do_Table_Enabled(False)
                    sender.backcolor = Color.Yellow
                    sender.Enabled = True
                    sender.Focus()
                End If
            Else
                btnSave.Enabled = False
                LbLErrMessage.Text = "Invalid Data"
                Do_Table_Enabled(False)
                sender.backcolor = Color.Yellow
                sender.Enabled = True
                sender.Focus()
            End If
            ' The timer shakes the label only while a message is showing.
            Timer1.Enabled = LbLErrMessage.Text <> ""

        Catch ex As Exception
            Stop
        End Try

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Alternates between two positions 3 pixels apart: a Left of 100 goes to 103 and back to
        ' 100, while an odd start such as 101 goes to 98 and back.
        If LbLErrMessage.Left Mod 2 = 0 Then
            LbLErrMessage.Left += 3
        Else
            LbLErrMessage.Left -= 3
        End If
    End Sub

    ''' <summary>
    ''' Returns 1 and highlights the first adjacent pair where the speed falls, such as 20 then 15
    ''' showing "20 &gt; 15"; otherwise it returns 0. Equal neighbours pass. Only pairs 1-2 through
    ''' 4-5 are checked.
    ''' </summary>
    Public Function Do_Validation_test() As Integer
        Dim i As Integer, fOldVal As Single, fVal As Single
        Dim iFailed As Integer
        iFailed = 0
        LbLErrMessage.Text = ""
        For i = 1 To ciMax
            ' An edited box keeps its highlight, so Are_data_changed still counts it after a
            ' failed check.
            If Not txt_ArrSpeed(i).BackColor.Equals(ChangeDataColor) Then txt_ArrSpeed(i).BackColor = Color.White
            txt_ArrSpeed(i).ForeColor = Color.Black
        Next i

        For i = 1 To 4
            fOldVal = CSng(txt_ArrSpeed(i).Text)
            fVal = CSng(txt_ArrSpeed(i + 1).Text)

            If fOldVal > fVal Then
                btnSave.Enabled = False
                LbLErrMessage.Text = txt_ArrSpeed(i).Text & " > " & txt_ArrSpeed(i + 1).Text
                txt_ArrSpeed(i).BackColor = Color.Yellow
                txt_ArrSpeed(i + 1).BackColor = Color.Yellow
                txt_ArrSpeed(i).ForeColor = Color.Red
                txt_ArrSpeed(i + 1).ForeColor = Color.Red
                iFailed = 1
                Exit For
            End If
        Next i
        Timer1.Enabled = LbLErrMessage.Text <> ""
        Do_Validation_test = iFailed

    End Function

    ''' <summary>
    ''' Colors the check box by comparing it with the stored flag; it ignores Flag_Ready, so it also
    ''' runs when code sets Checked.
    ''' </summary>
    Private Sub ChkActivate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkActivate.CheckedChanged
        If ChkActivate.Checked <> GlobalConsts.Flag_ChkActivate Then
            sender.BackColor = ChangeDataColor
        Else
            sender.BackColor = BackColor
        End If
    End Sub
    ''' <summary>
    ''' Background that marks an unsaved change; Are_data_changed tests for exactly this color.
    ''' </summary>
    Dim ChangeDataColor As Color = Color.LightBlue
    Dim coll As Collection
    ''' <summary>
    ''' Discards edits by refilling from the shared values with Flag_Ready True, so each replaced
    ''' text runs Do_ChageData, which finds it equal to the stored value and clears its mark.
    ''' </summary>
    Public Sub UnDo_CorrFactorTable_File()
        Flag_Ready = True
        Fill_CorrFactorTable_File()
    End Sub
End Class
