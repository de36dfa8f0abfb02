Option Strict Off
Option Explicit On

''' <summary>
''' The RS485 address window. frmInitELRELIOPort.Scan_RS_485_Address and AddressScan drive it:
''' the 64 address boxes show the scan (ColUnchecked, ColChecked_And_Not_Detected,
''' ColChecked_And_Detected), ChkLstbxRS485Address ticks the addresses found (item n - 1 stands
''' for address n, and CreateItemsForConMenu reads it), LstbxRS485AddressAuto lists them. The
''' operator chooses the address to be accessed first (iFirstRS485Address) with its box or in the
''' list, and Continue sets SelectAddress_Flag to end the caller's wait. Closing the window during
''' the wait sets iFirstRS485Address to 999.
''' </summary>
Public Class FrmRS485Address

    ' Index 0 is unused; box n stands for address n. Only a ticked (listed) address can be chosen.
    Friend chkAddressList(64) As System.Windows.Forms.CheckBox

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        ' The boxes stand in 8 rows of 8, 32 pixels apart, left of the lists.
        Dim iAddr As Integer
        Me.SuspendLayout()
        For iAddr = 1 To 64
            chkAddressList(iAddr) = New System.Windows.Forms.CheckBox
            chkAddressList(iAddr).Appearance = Appearance.Button
            chkAddressList(iAddr).AutoCheck = False
            chkAddressList(iAddr).BackColor = ColUnchecked
            chkAddressList(iAddr).Text = iAddr.ToString()
            chkAddressList(iAddr).TextAlign = ContentAlignment.MiddleCenter
            chkAddressList(iAddr).Location = New Point(8 + ((iAddr - 1) Mod 8) * 32, 36 + ((iAddr - 1) \ 8) * 26)
            chkAddressList(iAddr).Size = New Size(30, 24)
            chkAddressList(iAddr).TabStop = False
            AddHandler chkAddressList(iAddr).Click, AddressOf chkAddressList_Click
            Me.Controls.Add(chkAddressList(iAddr))
            ChkLstbxRS485Address.Items.Add(iAddr.ToString())
        Next
        Me.ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' Marks the addresses of a scan reply, where each card answers "*&lt;address&gt;": its box
    ''' turns ColChecked_And_Detected and its item is ticked. TotalAddressNumber counts the
    ''' addresses of this reply and TotalAddressNumberMax keeps the highest count. When the
    ''' chosen address is not among the ticked ones, the lowest ticked address is chosen.
    ''' </summary>
    Public Sub AddressesScanning(ByVal sScan As String)
        Dim sParts() As String
        Dim bFound(64) As Boolean
        Dim i, j, iAddr As Integer

        Try
            sParts = sScan.Split("*"c)
            TotalAddressNumber = 0
            For i = 1 To sParts.Length - 1
                j = 0
                While j < sParts(i).Length AndAlso Char.IsDigit(sParts(i).Chars(j))
                    j += 1
                End While
                If j > 0 And j <= 3 Then
                    iAddr = CInt(sParts(i).Substring(0, j))
                    If iAddr >= 1 And iAddr <= 64 Then
                        chkAddressList(iAddr).BackColor = ColChecked_And_Detected
                        ChkLstbxRS485Address.SetItemChecked(iAddr - 1, True)
                        If Not bFound(iAddr) Then
                            bFound(iAddr) = True
                            TotalAddressNumber += 1
                        End If
                    End If
                End If
            Next
            If TotalAddressNumber > TotalAddressNumberMax Then TotalAddressNumberMax = TotalAddressNumber

            If iFirstRS485Address < 1 OrElse iFirstRS485Address > 64 OrElse Not chkAddressList(iFirstRS485Address).Checked Then
                For iAddr = 1 To 64
                    If chkAddressList(iAddr).Checked Then
                        iFirstRS485Address = iAddr
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, Me.Text)
        End Try
    End Sub

    ''' <summary>
    ''' Shows (True) or hides the list of the 64 addresses, where the operator can also tick
    ''' addresses by hand after Stop.
    ''' </summary>
    Public Sub Show_Address_List(ByVal bShow As Boolean)
        ChkLstbxRS485Address.Visible = bShow
    End Sub

    ''' <summary>
    ''' Paints every address box with col. ColUnchecked starts the scan again, so it also unticks
    ''' every address.
    ''' </summary>
    Public Sub Do_BackColorAddress(ByVal col As Color)
        Dim iAddr As Integer
        For iAddr = 1 To 64
            chkAddressList(iAddr).BackColor = col
            If col.Equals(ColUnchecked) Then
                ChkLstbxRS485Address.SetItemChecked(iAddr - 1, False)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Lists the ticked addresses in LstbxRS485AddressAuto, with the chosen one selected.
    ''' </summary>
    Public Sub Do_ChkLstbxRS485AddressAuto()
        Dim iAddr As Integer
        LstbxRS485AddressAuto.Items.Clear()
        For iAddr = 1 To 64
            If chkAddressList(iAddr).Checked Then
                LstbxRS485AddressAuto.Items.Add(iAddr.ToString())
            End If
        Next
        LstbxRS485AddressAuto.SelectedIndex = LstbxRS485AddressAuto.Items.IndexOf(iFirstRS485Address.ToString())
    End Sub

    ''' <summary>
    ''' Stops the scan: the caller's scan loop ends when btnStop is disabled.
    ''' </summary>
    Public Sub btnStop__Click()
        btnStop.Enabled = False
        LbLMsg.Text = "Tick the card addresses in the list if needed, click the address to be accessed first, then click 'Continue'."
    End Sub

    ''' <summary>
    ''' Starts the time after which the caller's wait ends by itself (iAutoContinuationLimit ms).
    ''' With no address listed the operator must tick one by hand, so the start is put a day ahead.
    ''' </summary>
    Public Sub Do_AutoContinuationStart()
        If LstbxRS485AddressAuto.Items.Count > 0 Then
            iAutoContinuationStart = GetTickCount()
        Else
            iAutoContinuationStart = Math.Min(CLng(GetTickCount()) + 86400000, Integer.MaxValue)
        End If
    End Sub

    ''' <summary>
    ''' Chooses the address of chk as the address to be accessed first. Nothing, or a box whose
    ''' address is not ticked, changes nothing.
    ''' </summary>
    Public Sub Do_Active_Address(ByVal chk As System.Windows.Forms.CheckBox)
        Dim iAddr As Integer = Array.IndexOf(chkAddressList, chk)
        If iAddr < 1 OrElse Not chk.Checked Then Exit Sub

        iFirstRS485Address = iAddr
        LbLAddressToBeAccessedFirstNumber.Text = iAddr.ToString()
        LbLAddressToBeAccessedFirstNumber.Visible = True
        LbLAddressToBeAccessedFirst.Visible = True
        LstbxRS485AddressAuto.SelectedIndex = LstbxRS485AddressAuto.Items.IndexOf(iAddr.ToString())
    End Sub

    Private Sub chkAddressList_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Do_Active_Address(sender)
    End Sub

    Private Sub LstbxRS485AddressAuto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstbxRS485AddressAuto.Click
        If LstbxRS485AddressAuto.SelectedIndex >= 0 Then
            Do_Active_Address(chkAddressList(CInt(LstbxRS485AddressAuto.SelectedItem)))
        End If
    End Sub

    ' A tick, by the scan or by hand, shows on the address box and in the list.
    Private Sub ChkLstbxRS485Address_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ChkLstbxRS485Address.ItemCheck
        chkAddressList(e.Index + 1).Checked = (e.NewValue = CheckState.Checked)
        Do_ChkLstbxRS485AddressAuto()
        LbLTotalAddressNumber.Text = LstbxRS485AddressAuto.Items.Count.ToString()
    End Sub

    Private Sub btnStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStop.Click
        btnStop__Click()
    End Sub

    Private Sub btnContinue_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        If iFirstRS485Address < 1 OrElse iFirstRS485Address > 64 OrElse Not chkAddressList(iFirstRS485Address).Checked Then
            MsgBox("Please, select the address to be accessed first.", MsgBoxStyle.OkOnly, Me.Text)
            Exit Sub
        End If
        SelectAddress_Flag = True
    End Sub

    ''' <summary>
    ''' The window is kept for later calls, so closing hides it. During the scan closing stops
    ''' the scan; afterwards it ends the wait with iFirstRS485Address 999 (no address).
    ''' </summary>
    Private Sub FrmRS485Address_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        If btnStop.Enabled Then
            btnStop__Click()
        Else
            iFirstRS485Address = 999
            SelectAddress_Flag = True
            Me.Hide()
        End If
    End Sub

End Class
