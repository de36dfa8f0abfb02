''' <summary>
''' The RS485 multi-card port: the address scan and its window, choosing and switching cards, and
''' the bus addressing (ActivateNewAddress, Command_n_) they rest on. The board stand-in plays the
''' bus on COM3 of the test's working folder.
''' </summary>
Public Class RS485Tests

    ''' <summary>The board stand-in on COM3 of a new working folder with these cards, and the
    ''' forms and port object on it; the board is ended when the forms cannot be made.</summary>
    Private Function StartBus(ByVal sCards As String) As BoardLink
        NewWorkDir()
        Dim board As New BoardLink(3, "--cards " & sCards)
        ' Should NewStation throw, the board is disposed before the exception goes on, so it does
        ' not stay on COM3 for the next test.
        Try
            NewStation(3)
        Catch
            board.Dispose()
            Throw
        End Try
        SerialPortAddr0_FLag = False
        Return board
    End Function

    <Fact>
    Public Sub ScanListsTheCardsAndTheMenuSwitchesToAnother()
        Dim board As BoardLink = StartBus("1,5")
        Try
            ' These module-level values are shared by every test, so they are set here and put
            ' back in the Finally block.
            F_SEL_RS485Address = Nothing
            iFirstRS485Address = 0
            iAutoContinuationLimit = 0
            Using answer As New DialogAnswerer
                ' With the reply *1*5 the scan returns 1 and lists both cards, and address 1 is
                ' shown as the current one.
                Assert.Equal(1, F_SEL_PRT.Scan_RS_485_Address())
                Dim lstAuto As ListBox = GetPrivate(F_SEL_RS485Address, "_LstbxRS485AddressAuto")
                Assert.Equal({"1", "5"}, lstAuto.Items.Cast(Of String)())
                Dim grCurWeight As GroupBox = GetPrivate(MasterForm, "_GrCurWeight")
                Dim menuItem64() As MenuItem = GetPrivate(MasterForm, "MenuItem64")
                Assert.Equal("Current Reading (RS485 address = 1)", grCurWeight.Text)
                Assert.Equal({"RS485->1", "RS485->5"}, grCurWeight.ContextMenu.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text))

                ' MenuItem64 is indexed by address minus one, so item 4 belongs to address 5;
                ' clicking it makes card 5 current and moves the tick.
                CallPrivate(MasterForm, "SelectRS485address_Click", menuItem64(4), EventArgs.Empty)
                Assert.Equal("Current Reading (RS485 address = 5)", grCurWeight.Text)
                Assert.Equal("5", GetPrivate(MasterForm, "_txtRS485address").Text)
                Assert.True(menuItem64(4).Checked)
                Assert.False(menuItem64(0).Checked)
                Assert.Empty(answer.Texts)
            End Using
        Finally
            iAutoContinuationLimit = 10000
            iFirstRS485Address = 0
            m_CommPort.Close()
            board.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub ScanReplyMarksExactlyTheAddressesItNames()
        Dim frm As New FrmRS485Address
        iFirstRS485Address = 0
        ' Of the four addresses, 65 lies past the 64 boxes and is not marked. 5, 12 and 64 are
        ' checked at indices 4, 11 and 63, and the total is 3. The first address is the lowest, 5,
        ' not the first named, 12.
        frm.AddressesScanning("*12*5*64*65")
        Dim chkAddressList() As CheckBox = GetPrivate(frm, "chkAddressList")
        Dim chkLst As CheckedListBox = GetPrivate(frm, "_ChkLstbxRS485Address")
        Assert.Equal({4, 11, 63}, chkLst.CheckedIndices.Cast(Of Integer)())
        Assert.Equal({5, 12, 64}, Enumerable.Range(1, 64).Where(Function(i) chkAddressList(i).BackColor = ColChecked_And_Detected))
        Assert.Equal(3, TotalAddressNumber)
        Assert.Equal(5, iFirstRS485Address)
    End Sub

    <Fact>
    Public Sub MenuGivesTheCurrentAddressItsItemWhenItIsNotTicked()
        NewWorkDir()
        NewStation(3)
        F_SEL_RS485Address = New FrmRS485Address
        iFirstRS485Address = 0
        F_SEL_RS485Address.AddressesScanning("*5*12")
        ' The current address, 3, is set after the scan and is not among the cards found.
        iFirstRS485Address = 3
        Try
            MasterForm.CreateItemsForConMenu()
            Dim menuItem64() As MenuItem = GetPrivate(MasterForm, "MenuItem64")
            Dim menu As ContextMenu = GetPrivate(MasterForm, "_ContextMenuSelectAddress")
            ' Address 3 gets its own item ahead of the found ones, ticked and disabled, and
            ' becomes the previous address.
            Assert.Equal({"RS485->3", "RS485->5", "RS485->12"}, menu.MenuItems.Cast(Of MenuItem).Select(Function(m) m.Text))
            Assert.True(menuItem64(2).Checked)
            Assert.False(menuItem64(2).Enabled)
            Assert.Equal(3, iPrev_RS485Address)
        Finally
            iFirstRS485Address = 0
        End Try
    End Sub

    <Fact>
    Public Sub ActivateNewAddressTakesOnlyACardThatAnswers()
        Dim board As BoardLink = StartBus("1,5")
        Try
            Dim frm As FrmELRELIO_WIM_AXLES = MasterForm
            m_CommPort.Open(3, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            Assert.True(frm.ActivateNewAddress(5))
            Assert.False(frm.ActivateNewAddress(3))
        Finally
            m_CommPort.Close()
            board.Dispose()
        End Try
    End Sub

    <Fact>
    Public Sub CommandNTellsTheActiveCardsName()
        Dim board As BoardLink = StartBus("1,12")
        Try
            Dim frm As FrmELRELIO_WIM_AXLES = MasterForm
            m_CommPort.Open(3, iBaudRateCur, 8, COMport_DirectUSB.DataParity.Parity_None, COMport_DirectUSB.DataStopBit.StopBit_1, 4096)
            Assert.Equal(0, frm.Command_n_(1))
            Assert.Equal(1, frm.Command_n_(5))
            Assert.True(frm.ActivateNewAddress(12))
            Assert.Equal(2, frm.Command_n_(1))
            m_CommPort.Close()
            Assert.Equal(3, frm.Command_n_(1))
        Finally
            m_CommPort.Close()
            board.Dispose()
        End Try
    End Sub

End Class
