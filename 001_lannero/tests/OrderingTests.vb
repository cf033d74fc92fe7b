''' <summary>
''' Taking the order on frmLanneRo: company, store, order type and delivery zone, the menu and its
''' tool bars, items, modifiers and their minimum and maximum, half and half, forced questions,
''' combos and feature codes, offers, coupons, discounts, service charge and tip, changing and
''' removing lines, and notes, kitchen and custom comments. The menu is the one of
''' db/40_ordering.sql.
''' </summary>
Public Class OrderingTests

    ''' <summary>
    ''' The form past the start with a caller on the line, the first order type and the main store
    ''' picked; the message boxes of the start are forgotten.
    ''' </summary>
    Private Shared Function NewOrder() As frmLanneRo
        ' Every test starts from this form. The phone is filled first because items are refused
        ' while it is empty, as the test for a missing caller shows. The first order type and the
        ' first store are then picked.
        Dim frm As frmLanneRo = LanneroForm.Create()
        frm.txtPhoneClient.Text = "5550100001"
        frm.cmbOrderType.SelectedIndex = 0
        frm.cmbStores.SelectedIndex = 0
        ' Setting SelectedIndex in code does not raise SelectionChangeCommitted in WinForms, which
        ' fires only on a user's choice. The store handler is therefore called by name so the
        ' store's settings and zones are loaded as they would be after a real pick.
        CallPrivate(frm, "cmbStores_SelectionChangeCommitted", frm.cmbStores, EventArgs.Empty)
        ' Boxes shown while the form started are cleared, so each test's checks on Told see only
        ' the messages caused by its own steps. The list is locked the same way Told locks it.
        SyncLock MessageBoxes.Shown
            MessageBoxes.Shown.Clear()
        End SyncLock
        Return frm
    End Function

    ''' <summary>
    ''' What the message boxes told the agent since the order was started.
    ''' </summary>
    Private Shared Function Told() As String()
        SyncLock MessageBoxes.Shown
            ' ToArray copies the list inside the lock. Messages recorded later do not change the
            ' array a test is checking.
            Return MessageBoxes.Shown.ToArray
        End SyncLock
    End Function

    Private Shared Sub Category(ByVal frm As frmLanneRo, ByVal pKeyOpt As String)
        ' Categories are matched on the tool bar item's Tag, not its caption, so "PIZZAS" here is
        ' the category key. First throws when no item carries that key, which fails the test at
        ' this step rather than later.
        frm.ctToolBarTelephony.Items.Cast(Of ToolStripItem).First(Function(btn) CStr(btn.Tag) = pKeyOpt).PerformClick()
    End Sub

    ''' <summary>
    ''' Clicks the product button that shows item pItemCode.
    ''' </summary>
    Private Shared Sub Product(ByVal frm As frmLanneRo, ByVal pItemCode As String)
        ' The 61 product buttons btnPrd01 to btnPrd61 are searched by name through nested
        ' containers. Controls.Find(...)(0) throws if a button is absent, and First throws if no
        ' button's Tag equals the item code, so a product missing from the current page fails
        ' here.
        RaiseClick(Enumerable.Range(1, 61).Select(Function(i) CType(frm.Controls.Find("btnPrd" & i.ToString("00"), True)(0), Button)).First(Function(btn) CStr(btn.Tag) = pItemCode))
    End Sub

    Private Shared Function Cell(ByVal frm As frmLanneRo, ByVal pRow As Integer, ByVal pCell As Integer) As String
        ' InvariantCulture keeps decimal cells such as 1.25 with a dot whatever the machine's
        ' culture. Trim drops any padding, and an empty cell reads as "". Column numbers follow
        ' the grid's layout: 0 is the quantity, 4 the price, 6 the parent item code, 8 the store
        ' code, 16 the line level, 19 the half or sub-group mark, and 20 the line's own code.
        Return Convert.ToString(frm.grdShoppingCar.Rows(pRow).Cells(pCell).Value, Globalization.CultureInfo.InvariantCulture).Trim
    End Function

    Private Shared Function Lines(ByVal frm As frmLanneRo) As String()
        ' Column 2 holds the description shown to the agent. Lines therefore returns the order as
        ' the agent reads it, in grid order, with modifiers right after their parent.
        Return frm.grdShoppingCar.Rows.Cast(Of DataGridViewRow).Select(Function(r) Convert.ToString(r.Cells(2).Value).Trim).ToArray
    End Function

    Private Shared Sub SelectLine(ByVal frm As frmLanneRo, ByVal pRow As Integer)
        ' Making a cell of the row current is what selects the line for the handlers that act on
        ' the chosen line, such as double-click, Cut, Change and Product note.
        frm.grdShoppingCar.CurrentCell = frm.grdShoppingCar.Rows(pRow).Cells(2)
    End Sub

    ''' <summary>
    ''' A pizza with a meat: the minimum of its meat group is met.
    ''' </summary>
    Private Shared Sub PizzaWithPepperoni(ByVal frm As frmLanneRo)
        ' With the default interface, clicking the pizza opens its meat group on the product
        ' buttons. Clicking T10 adds Pepperoni, which meets the group's minimum, so later items
        ' are not held back.
        Category(frm, "PIZZAS")
        Product(frm, "P100")
        Product(frm, "T10")
    End Sub

#Region "Company, store, order type and delivery zone"

    <Fact>
    Public Sub ChoosingADeliveryZoneSendsTheOrderToTheStoreThatServesIt()
        Using frm As frmLanneRo = NewOrder()
            ' Zones are loaded only when the refresh handler runs. Both zones are listed because
            ' the first store's selection has not yet narrowed the list.
            CallPrivate(frm, "btnRefreshZones_Click", frm.btnRefreshZones, EventArgs.Empty)
            Assert.Equal({"Downtown", "Hillside"}, frm.ctCmbDeliveryZone.Items.Cast(Of String).ToArray)
            frm.ctCmbDeliveryZone.SelectedIndex = 1
            ' Choosing Hillside switches the store to North Store with code 002, the store that
            ' serves that zone. The zone stays selected after the switch.
            CallPrivate(frm, "ctCmbDeliveryZone_SelectionChangeCommitted", frm.ctCmbDeliveryZone, EventArgs.Empty)
            Assert.Equal("North Store", frm.cmbStores.Text)
            Assert.Equal("002", frm.cmbStoresId.Text)
            Assert.Equal("Hillside", frm.ctCmbDeliveryZone.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingAStoreKeepsItsCodeForTheOrderAndListsOnlyItsZones()
        Using frm As frmLanneRo = NewOrder()
            ' After the second store is committed, only its zone is listed and both order types
            ' stay available. Lines added afterwards carry the store code "002" in column 8.
            frm.cmbStores.SelectedIndex = 1
            CallPrivate(frm, "cmbStores_SelectionChangeCommitted", frm.cmbStores, EventArgs.Empty)
            Assert.Equal("002", frm.cmbStoresId.Text)
            Assert.Equal({"Hillside"}, frm.ctCmbDeliveryZone.Items.Cast(Of String).ToArray)
            Assert.Equal({"Delivery", "Pick Up"}, frm.cmbOrderType.Items.Cast(Of String).ToArray)
            Category(frm, "DRINKS")
            Product(frm, "D200")
            Assert.Equal("002", Cell(frm, 0, 8))
        End Using
    End Sub

    <Fact>
    Public Sub ChoosingACompanyLoadsItsSettings()
        Using frm As frmLanneRo = NewOrder()
            ' The company panel is opened and closed through its handlers. Closing it is what
            ' applies the chosen company, so its name and welcome message land in the shared
            ' EvviTixVariables settings.
            CallPrivate(frm, "btnSelCompany_Click", frm.btnSelCompanyOrd, EventArgs.Empty)
            ' IndexOf gives -1 when the company is not listed, which clears the selection and
            ' makes the later assertions fail.
            frm.cmbCompanySelected.SelectedIndex = frm.cmbCompanySelected.Items.IndexOf("Second Company")
            CallPrivate(frm, "btnCloseCompanySel_Click", frm.btnCloseCompanySel, EventArgs.Empty)
            Assert.Equal("Second Company", EvviTixVariables.m_gvstrCompanyDefaultCompanyName)
            Assert.Equal("Welcome to Second", EvviTixVariables.m_gvstrCompanyDefaultWelcomeMsg)
        End Using
    End Sub

#End Region

#Region "Browse the menu"

    <Fact>
    Public Sub TheCategoryChosenShowsItsProductsOnTheButtons()
        Using frm As frmLanneRo = NewOrder()
            ' The three category buttons appear in menu order, which is why Category looks them up
            ' by Tag rather than by position.
            Assert.Equal({"PIZZAS", "DRINKS", "OFFERS"}, frm.ctToolBarTelephony.Items.Cast(Of ToolStripItem).Select(Function(btn) btn.Text).ToArray)
            Category(frm, "DRINKS")
            Assert.Equal("Soda", frm.btnPrd01.Text)
            Assert.Equal("D200", CStr(frm.btnPrd01.Tag))
            ' Buttons beyond the category's products are left with empty text. DRINKS has only one
            ' product, so the second button is blank.
            Assert.Equal("", frm.btnPrd02.Text)
        End Using
    End Sub

    <Fact>
    Public Sub GoBackReturnsFromTheMeatsOfAPizzaToThePizzas()
        Using frm As frmLanneRo = NewOrder()
            Category(frm, "PIZZAS")
            Product(frm, "P100")
            ' Clicking a pizza replaces the product buttons with its meats. Pepperoni on the first
            ' button shows that the meat group has opened.
            Assert.Equal("Pepperoni", frm.btnPrd01.Text)
            ' Go Back from the meats restores the pizza category with both of its products. Told
            ' stays empty, so going back while the pizza's minimum is unmet raises no warning.
            CallPrivate(frm, "btnMenu16GoBack_Click", frm.btnMenu16GoBack, EventArgs.Empty)
            Assert.Equal("Cheese Pizza", frm.btnPrd01.Text)
            Assert.Equal("Pasta", frm.btnPrd02.Text)
            Assert.Empty(Told())
        End Using
    End Sub

    <Fact>
    Public Sub GoBackReturnsFromOneCategoryToTheOneBefore()
        Using frm As frmLanneRo = NewOrder()
            Category(frm, "PIZZAS")
            Category(frm, "DRINKS")
            ' Go Back follows the order in which categories were visited, so after DRINKS it
            ' returns to PIZZAS.
            CallPrivate(frm, "btnMenu16GoBack_Click", frm.btnMenu16GoBack, EventArgs.Empty)
            Assert.Equal("Cheese Pizza", frm.btnPrd01.Text)
            Assert.Empty(Told())
        End Using
    End Sub

    <Fact>
    Public Sub TheAllowedCondimentsOfAMicrosItemAreChosenFromToolBars4And5()
        ' The interface setting is shared and static. Value 1 switches to the Micros path, and the
        ' Finally block restores 0 so later tests start from the default interface.
        EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 1
        Try
            Using frm As frmLanneRo = NewOrder()
                Category(frm, "PIZZAS")
                Product(frm, "U800")
                ' For the Micros item U800, tool bar 4 lists the condiment menus. Clicking a menu
                ' fills tool bar 5 with its groups, and clicking a group puts its condiments on
                ' the product buttons.
                Assert.Equal({"SAUCES MENU"}, frm.ctToolBarGral4.Items.Cast(Of ToolStripItem).Select(Function(btn) btn.Text).ToArray)
                frm.ctToolBarGral4.Items(0).PerformClick()
                Assert.Equal({"SAUCES"}, frm.ctToolBarGral5.Items.Cast(Of ToolStripItem).Select(Function(btn) btn.Text).ToArray)
                ' A quantity mistyped in the box adds no sauce, and the agent is told why.
                frm.txtQtyPizza.Controls.OfType(Of TextBox).First.Text = "1..5"
                frm.ctToolBarGral5.Items(0).PerformClick()
                Product(frm, "S910")
                Assert.Equal({"Sub sandwich"}, Lines(frm))
                ' Clicking the group and clicking the sauce each raise one message quoting "1..5",
                ' which makes two. No sauce line is added.
                Assert.Equal(2, Told().Count(Function(t) t.Contains("1..5")))
                ' This time the quantity is set on txtQtyPizza itself, and the clicks that follow
                ' no longer raise messages. Told is still 2 at the end.
                frm.txtQtyPizza.Text = "1"
                frm.ctToolBarGral5.Items(0).PerformClick()
                Assert.Equal({"BBQ sauce", "Hot sauce"}, {frm.btnPrd01.Text, frm.btnPrd02.Text})
                Product(frm, "S910")
                ' Each click on S910 adds a sauce under the sandwich. Both sauce lines carry U800
                ' in column 6 and level 2 in column 16, the same parent and level used for pizza
                ' meats.
                Assert.Equal({"Sub sandwich", "BBQ sauce", "Hot sauce"}, Lines(frm))
                Assert.Equal("U800", Cell(frm, 2, 6))
                Assert.Equal("2", Cell(frm, 2, 16))
                Assert.Equal("7.50", frm.txtOrderGranTotal.Text)
                Assert.Equal(2, Told().Length)
            End Using
        Finally
            EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 0
        End Try
    End Sub

#End Region

#Region "Add an item"

    <Fact>
    Public Sub AProductClickedGoesToTheOrderWithItsPriceAndTax()
        Using frm As frmLanneRo = NewOrder()
            Category(frm, "PIZZAS")
            Product(frm, "P100")
            Assert.Equal({"Cheese Pizza"}, Lines(frm))
            Assert.Equal("1", Cell(frm, 0, 0))
            ' P100 goes in at a price of 10 with a quantity of 1. A tax of 10% gives a subtotal of
            ' 10.00, tax of 1.00 and a total of 11.00.
            Assert.Equal("10", Cell(frm, 0, 4))
            Assert.Equal("1", Cell(frm, 0, 5))
            Assert.Equal("001", Cell(frm, 0, 8))
            Assert.Equal("10.00", frm.txtOrderGranSubTotal.Text)
            Assert.Equal("1.00", frm.txtOrderGranTotalTax.Text)
            Assert.Equal("11.00", frm.txtOrderGranTotal.Text)
            Assert.Empty(Told())
        End Using
    End Sub

    <Fact>
    Public Sub NoItemGoesInBeforeTheCallerIsKnown()
        Using frm As frmLanneRo = NewOrder()
            ' Clearing the phone after the start is enough to block items. The product click shows
            ' the customer message and leaves the grid empty.
            frm.txtPhoneClient.Text = ""
            Category(frm, "DRINKS")
            Product(frm, "D200")
            Assert.Empty(Lines(frm))
            Assert.Contains(Told(), Function(t) t.Contains("Please select a valid customer prior to add items."))
        End Using
    End Sub

#End Region

#Region "Modifiers, minimum and maximum"

    <Fact>
    Public Sub AMeatChosenForThePizzaGoesUnderItAtItsPrice()
        Using frm As frmLanneRo = NewOrder()
            Category(frm, "PIZZAS")
            Product(frm, "P100")
            Category(frm, "PIZZAS")
            SelectLine(frm, 0)
            ' Double-clicking the selected pizza line reopens its modifier groups on
            ' ctToolBarModifiers. The handler is called by name here, while other tests raise the
            ' grid's DoubleClick through Control.OnDoubleClick.
            CallPrivate(frm, "grdShoppingCar_DoubleClick", frm.grdShoppingCar, EventArgs.Empty)
            Assert.Equal({"Meats"}, frm.ctToolBarModifiers.Items.Cast(Of ToolStripItem).Select(Function(btn) btn.Text).ToArray)
            frm.ctToolBarModifiers.Items(0).PerformClick()
            Product(frm, "T20")
            Assert.Equal({"Cheese Pizza", "Ham"}, Lines(frm))
            ' A modifier line has level 2 in column 16, its pizza's code in column 6 and its own
            ' code in column 20. For the total, (10 + 1.25) with 10% tax gives 12.375, and the
            ' expected 12.37 is what the form shows.
            Assert.Equal("2", Cell(frm, 1, 16))
            Assert.Equal("P100", Cell(frm, 1, 6))
            Assert.Equal("T20", Cell(frm, 1, 20))
            Assert.Equal("1.25", Cell(frm, 1, 4))
            Assert.Equal("12.37", frm.txtOrderGranTotal.Text)
            Assert.Empty(Told())
        End Using
    End Sub

    <Fact>
    Public Sub APizzaWithoutItsMinimumMeatHoldsBackTheNextItem()
        Using frm As frmLanneRo = NewOrder()
            Category(frm, "PIZZAS")
            Product(frm, "P100")
            Category(frm, "DRINKS")
            ' The drink click is refused because the pizza has no meat yet. The message names the
            ' item code P100, and the grid keeps only the pizza.
            Product(frm, "D200")
            Assert.Equal({"Cheese Pizza"}, Lines(frm))
            Assert.Contains(Told(), Function(t) t.Contains("Modifier requirements not met ITEM: P100"))
            ' The pizza's meat group stays on the modifiers tool bar after the refusal. Clicking
            ' it and a meat meets the minimum, after which the drink goes in.
            frm.ctToolBarModifiers.Items(0).PerformClick()
            Product(frm, "T10")
            Category(frm, "DRINKS")
            Product(frm, "D200")
            Assert.Equal({"Cheese Pizza", "Pepperoni", "Soda"}, Lines(frm))
        End Using
    End Sub

    <Fact>
    Public Sub AMeatGroupWhoseNameHasAnAmpersandStillOffersItsMeats()
        ' The group name is changed in the database for this test only, and the Finally block puts
        ' back 'Meats' so later tests see the usual menu.
        Rows("UPDATE dtRtModL75106 SET mdshnm = 'Meats & Cheese' WHERE MdId = 'M1'")
        Try
            Using frm As frmLanneRo = NewOrder()
                Category(frm, "PIZZAS")
                Product(frm, "P100")
                ' The ampersand shows as typed on the tool bar, and clicking the group still
                ' brings up its meats without a message.
                Assert.Equal({"Meats & Cheese"}, frm.ctToolBarModifiers.Items.Cast(Of ToolStripItem).Select(Function(btn) btn.Text).ToArray)
                frm.ctToolBarModifiers.Items(0).PerformClick()
                Product(frm, "T10")
                Assert.Equal({"Cheese Pizza", "Pepperoni"}, Lines(frm))
                Assert.Empty(Told())
            End Using
        Finally
            Rows("UPDATE dtRtModL75106 SET mdshnm = 'Meats' WHERE MdId = 'M1'")
        End Try
    End Sub

    <Fact>
    Public Sub APizzaTakesNoMoreMeatsThanItsMaximum()
        Using frm As frmLanneRo = NewOrder()
            PizzaWithPepperoni(frm)
            Product(frm, "T20")
            ' The pizza already has Pepperoni and Ham. The third meat, T30, is refused with the
            ' maximum message, which shows the meat group's maximum is two.
            Product(frm, "T30")
            Assert.Equal({"Cheese Pizza", "Pepperoni", "Ham"}, Lines(frm))
            Assert.Contains(Told(), Function(t) t.Contains("Exceeds maximum requeriments"))
        End Using
    End Sub

    <Fact>
    Public Sub TheModifierGroupOfAReportCategoryIsShownByItsWholeName()
        EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2
        ' D200 is moved into report category R1, and R1 is given group M1 as a modifier group.
        ' With interface 2, the drink then offers Meats through its report category. Both changes
        ' are undone in the Finally block.
        Sql("UPDATE dtRtLitm75101 SET UseItmCat = 1, rprtno = 'R1' WHERE itmcd = 'D200'")
        Sql("INSERT INTO dtRtPxCt75801 (rprtno, mdfsc1, CpnyID) VALUES ('R1', 'M1', 1)")
        Try
            Using frm As frmLanneRo = NewOrder()
                Category(frm, "DRINKS")
                Product(frm, "D200")
                SelectLine(frm, 0)
                ' Control.OnDoubleClick is invoked by reflection so the grid raises its real
                ' DoubleClick event, running whatever handlers the form attached.
                GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.grdShoppingCar, {EventArgs.Empty})
                Assert.Equal({"Meats"}, frm.ctToolBarModifiers.Items.Cast(Of ToolStripItem).Select(Function(btn) btn.Text).ToArray)
                frm.ctToolBarModifiers.Items(0).PerformClick()
                ' The breadcrumb label joins selections with "»". It must end with the group's
                ' whole name, Meats.
                Assert.EndsWith("»Meats", frm.lblHInfo14MenuSelections.Text)
            End Using
        Finally
            Sql("DELETE FROM dtRtPxCt75801 WHERE rprtno = 'R1'")
            Sql("UPDATE dtRtLitm75101 SET UseItmCat = NULL, rprtno = NULL WHERE itmcd = 'D200'")
            EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 0
        End Try
    End Sub

    <Theory>
    <InlineData(2)>
    <InlineData(4)>
    Public Sub AnItemTakesTheLeadingNumberOfAQuantityTypedWithALetterAfterIt(ByVal vintInterface As Integer)
        EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = vintInterface
        Try
            Using frm As frmLanneRo = NewOrder()
                ' With interfaces 2 and 4, a quantity typed as "2x" is read as its leading number,
                ' so the soda line gets a quantity of 2.
                frm.txtQtyPizza.Controls.OfType(Of TextBox).First.Text = "2x"
                Category(frm, "DRINKS")
                Product(frm, "D200")
                Assert.Equal({"Soda"}, Lines(frm))
                Assert.Equal("2", Cell(frm, 0, 0))
            End Using
        Finally
            EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 0
        End Try
    End Sub

    <Fact>
    Public Sub TheMeatOfAnOrderEditedAgainComesBackUnderItsPizzaWhenItsAnswerFlagsAreEmpty()
        Using bx As New AnsweredBoxes, frm As frmLanneRo = NewOrder()
            frm.txtPhoneClient.Text = "8095550130"
            frm.txtClientName.Text = "Ana Perez"
            PizzaWithPepperoni(frm)
            ' Sending stores the order. Its number is then read back by the caller's phone from
            ' the header table, taking the first row found.
            frm.tstbtnSend.PerformClick()
            Dim vstrOrderNo As String = Rows("SELECT IdOrd FROM dtSoRtOh20109 WHERE Ph = ?", "8095550130").Rows(0)(0).ToString
            ' The stored modifier rows of this order lose their answer price, forced answer and
            ' combo flags. Editing must still put the meat back under its pizza.
            Sql("UPDATE dtSoRtMd20116 SET answprc = NULL, frcdansw = NULL, cbitmid = NULL WHERE SOPNUMBR = ?", vstrOrderNo)
            ' The meat has a sub-modifier of a group of its own, and the address a second part after a tab.
            Sql("INSERT INTO dtSoRtMd20117 (SOPNUMBR, ITEMNUMBR, ITEMID, QTY, MODGRPID, ITEMMODNAME, ModModId, prc) SELECT SOPNUMBR, ITEMID, 'X1', 1, 'G7-2', 'Extra cheese', ModModId, 0 FROM dtSoRtMd20116 WHERE SOPNUMBR = ?", vstrOrderNo)
            Sql("UPDATE dtCtAddr10105 SET addr = ?, addr2 = '' WHERE ph = ?", "12 Main St" & vbTab & "Apt 4", "8095550130")
            ' An order paid by eCheck comes back as eCheck, not as cash on delivery.
            Sql("UPDATE dtSoRtOh20109 SET PymtTp = 2 WHERE IdOrd = ?", vstrOrderNo)
            RaiseClick(frm.cmdFilterCallsQV)
            ' The order is found in the My Orders grid by its IdOrd cell and made current, which
            ' is the order Edit opens.
            frm.dgrdMyOrders.CurrentCell = frm.dgrdMyOrders.Rows.Cast(Of DataGridViewRow).First(Function(r) Convert.ToString(r.Cells("IdOrd").Value) = vstrOrderNo).Cells("IdOrd")
            RaiseClick(frm.btnEditOrder)
            Assert.Equal({"Cheese Pizza", "Pepperoni", "Extra cheese"}, Lines(frm))
            ' The sub-modifier comes back as a third line. Column 19 holds "G7", the part of the
            ' stored group 'G7-2' before the hyphen.
            Assert.Equal("G7", Cell(frm, 2, 19))
            ' The address was stored with a tab and an empty addr2. On edit, the part after the
            ' tab fills the second address box.
            Assert.Equal("Apt 4", frm.txtAddressClient2.Text)
            Assert.Equal({False, True}, {frm.tsbCash.Checked, frm.tsbeCheck.Checked})
            ' bx answered the boxes shown during edit, and none of their texts may contain that
            ' code.
            Assert.DoesNotContain(bx.Texts, Function(t) t.Contains("6050302"))
        End Using
    End Sub

#End Region

#Region "Forced questions and combos"

    <Fact>
    Public Sub TheAnswerToTheForcedQuestionGoesUnderTheItemAtItsPrice()
        EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2
        Try
            Using frm As frmLanneRo = NewOrder()
                Category(frm, "PIZZAS")
                Product(frm, "P300")
                ' P300 under interface 2 raises its forced question on the FC panel, with one
                ' answer on each FC button.
                Assert.Equal({"Tomato sauce", "Cream sauce"}, {frm.btnPrdFC01.Text, frm.btnPrdFC02.Text})
                RaiseClick(frm.btnPrdFC02)
                Assert.Equal({"Pasta", "Cream sauce"}, Lines(frm))
                Assert.False(VisibleSet(frm.grpCtFrame24FC))
                Assert.Equal("S2", Cell(frm, 1, 20))
                ' The answer goes under Pasta as its own line. Column 20 holds the answer code S2
                ' and column 33 holds 1. With the pasta at 9 and the cream sauce at 0.50, the
                ' total is 9.50, with no tax on either.
                Assert.Equal("1", Cell(frm, 1, 33))
                Assert.Equal("9.50", frm.txtOrderGranTotal.Text)

                ' A question of two choices takes two answers, then closes.
                Sql("UPDATE dtRtQstn75209 SET NmbrChc = 2 WHERE QstnId = 'Q1'")
                Product(frm, "P300")
                RaiseClick(frm.btnPrdFC01)
                Assert.EndsWith("Choice ( 1 From 2 )", frm.lblLabe268FCQuestionHdr.Text)
                Assert.True(VisibleSet(frm.grpCtFrame24FC))
                RaiseClick(frm.btnPrdFC02)
                ' Skip(2) passes over the first pasta and its sauce, so only the second pasta and
                ' its two answers are compared.
                Assert.Equal({"Pasta", "Tomato sauce", "Cream sauce"}, Lines(frm).Skip(2).ToArray)
                Assert.False(VisibleSet(frm.grpCtFrame24FC))
                Assert.Empty(Told())
            End Using
        Finally
            Sql("UPDATE dtRtQstn75209 SET NmbrChc = 1 WHERE QstnId = 'Q1'")
            EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 0
        End Try
    End Sub

    <Fact>
    Public Sub TheDrinkChosenForAComboGoesUnderItAtTheComboPrice()
        EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2
        Try
            Using frm As frmLanneRo = NewOrder()
                Category(frm, "PIZZAS")
                Product(frm, "C500")
                Assert.StartsWith("Combo:", frm.lblLabe268FCQuestionHdr.Text)
                Assert.Equal("D200", CStr(frm.btnPrdFC01.Tag))
                ' The FC handler is called by name with the first FC button as sender. The handler
                ' uses that sender to know which choice was made.
                CallPrivate(frm, "btnPrdFC_Click", frm.btnPrdFC01, EventArgs.Empty)
                Assert.Equal({"Pizza and drink", "Soda"}, Lines(frm))
                ' The combo's drink goes under it at price 0, which keeps the total at 12.00.
                ' Column 34 of the drink holds "500".
                Assert.Equal("0", Cell(frm, 1, 4))
                Assert.Equal("500", Cell(frm, 1, 34))
                Assert.Equal("12.00", frm.txtOrderGranTotal.Text)
                Assert.Empty(Told())
            End Using
        Finally
            EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 0
        End Try
    End Sub

#End Region

#Region "Half and half, feature codes"

    <Fact>
    Public Sub AHalfChosenForAHalfAndHalfPizzaGoesUnderItAtItsPrice()
        EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2
        Try
            Using frm As frmLanneRo = NewOrder()
                Category(frm, "PIZZAS")
                Product(frm, "H100")
                ' The half-and-half pizza opens a two-page split. Forward and Back move between
                ' the left and right pages without adding lines.
                Assert.Equal("Half & Half:  Split ( 1 of 2 )", frm.lblLabe268FCQuestionHdr.Text)
                Assert.Equal({"HPE", "HHA"}, {CStr(frm.btnPrdFC01.Tag), CStr(frm.btnPrdFC02.Tag)})
                RaiseClick(frm.btnMenu22ForwardFC)
                Assert.Equal("Half & Half:  Split ( 2 of 2 )", frm.lblLabe268FCQuestionHdr.Text)
                RaiseClick(frm.btnMenu21BackFC)
                Assert.Equal("Half & Half:  Split ( 1 of 2 )", frm.lblLabe268FCQuestionHdr.Text)
                CallPrivate(frm, "btnPrdFC_Click", frm.btnPrdFC01, EventArgs.Empty)
                Assert.Equal({"Pizza half and half", "Pepperoni half"}, Lines(frm))
                Assert.Equal("H100", Cell(frm, 1, 6))
                ' A half goes under the pizza with H100 as its parent and "HL" for the left page.
                ' The half's column 30 equals the pizza's column 29, and that pair is what links a
                ' half to its pizza.
                Assert.Equal("HL", Cell(frm, 1, 19))
                Assert.Equal(Cell(frm, 0, 29), Cell(frm, 1, 30))
                Assert.Equal("11.75", frm.txtOrderGranTotal.Text)

                ' The right half is chosen on the next page; Cancel then closes the panel.
                RaiseClick(frm.btnMenu22ForwardFC)
                CallPrivate(frm, "btnPrdFC_Click", frm.btnPrdFC01, EventArgs.Empty)
                Assert.Equal("HR", Cell(frm, 2, 19))
                ' The right half is marked "HR". The total goes from 11.75 to 12.50, so this half
                ' adds 0.75 with tax. The panel stays open after both halves until Cancel closes
                ' it, and Cancel adds no line.
                Assert.Equal("12.50", frm.txtOrderGranTotal.Text)
                Assert.True(VisibleSet(frm.grpCtFrame24FC))
                RaiseClick(frm.btnMenu32CancelFC)
                Assert.False(VisibleSet(frm.grpCtFrame24FC))
                Assert.Equal(3, frm.grdShoppingCar.Rows.Count)
                Assert.Empty(Told())
            End Using
        Finally
            EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 0
        End Try
    End Sub

    <Fact>
    Public Sub TheAnswerToTheForcedQuestionOfAHalfGoesUnderThatHalf()
        EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2
        Try
            Using frm As frmLanneRo = NewOrder()
                Category(frm, "PIZZAS")
                Product(frm, "H100")
                RaiseClick(frm.btnPrdFC02)
                ' Choosing Ham half, whose choice has its own question, replaces the split with
                ' that question on the panel.
                Assert.StartsWith("Question:", frm.lblLabe268FCQuestionHdr.Text)
                Assert.Equal("XC", CStr(frm.btnPrdFC01.Tag))
                RaiseClick(frm.btnPrdFC01)
                Assert.Equal({"Pizza half and half", "Ham half", "Extra cheese"}, Lines(frm))
                ' The answer's column 30 equals the half's column 29, not the pizza's, so Extra
                ' cheese belongs to Ham half.
                Assert.Equal(Cell(frm, 1, 29), Cell(frm, 2, 30))
                Assert.Equal("1", Cell(frm, 2, 33))
                Assert.Equal("11.75", frm.txtOrderGranTotal.Text)

                ' The question answered, the halves are back and the right half is chosen next.
                Assert.Equal("Half & Half:  Split ( 1 of 2 )", frm.lblLabe268FCQuestionHdr.Text)
                RaiseClick(frm.btnMenu22ForwardFC)
                RaiseClick(frm.btnPrdFC01)
                Assert.Equal("Pepperoni half", Lines(frm)(3))
                Assert.Equal("HR", Cell(frm, 3, 19))
                Assert.Empty(Told())
            End Using
        Finally
            EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 0
        End Try
    End Sub

#End Region

#Region "Offers"

    <Fact>
    Public Sub AnOfferShownWithItsItemsGoesInAtOfferPrices()
        Using frm As frmLanneRo = NewOrder()
            ' The form is shown before the offer panel is opened. Control.Visible reads false
            ' while any parent is hidden, and the panel's bounds are checked against the client
            ' area.
            ShowPastLoad(frm)
            Category(frm, "OFFERS")
            Assert.Equal({"FAMILY"}, frm.ctToolBarOfertas.Items.Cast(Of ToolStripItem).Select(Function(btn) btn.Text).ToArray)
            frm.ctToolBarOfertas.Items(0).PerformClick()
            ' Clicking the FAMILY offer lists its two items in the grid and adds nothing to the
            ' order until OK is pressed.
            Assert.Equal(2, frm.grdItemsMod0.Rows.Count)
            Assert.True(frm.tlpFN6ModifiersGrid.Visible)
            Assert.True(frm.ClientRectangle.Contains(frm.tlpFN6ModifiersGrid.Bounds))
            Assert.Empty(Lines(frm))
            RaiseClick(frm.btnMenu19OkModifierGrids)
            Assert.Equal({"Cheese Pizza (family)", "Soda (family)"}, Lines(frm))
            Assert.Equal("2", Cell(frm, 0, 0))
            ' After OK, both offer items go in at offer prices, the first with a quantity of 2,
            ' for a subtotal of 20.00.
            Assert.Equal("20.00", frm.txtOrderGranSubTotal.Text)
            Assert.Empty(Told())
        End Using
    End Sub

    <Fact>
    Public Sub AnOfferOfTheCompanyAddedSinceTheStartIsShownByTheHour()
        Using frm As frmLanneRo = NewOrder()
            Sql("INSERT INTO dtRtLitm75101 (itmcd, ItmDs, ItmDsSH, KeyOpt, grp, sze, prc, CpnyID, shincld) VALUES ('O900', 'Wings offer', 'Wings offer', 'OFFERS', 'MAIN', '', 5, 1, 1)")
            Try
                ' The offer O900 is inserted after the form started. Asking for the hour's
                ' promotions with these arguments must still pick it up as the first offer to
                ' show, without a message.
                frm.AddDisplayHourPromoScreenItems(True, 1)
                Assert.Empty(Told())
                Assert.Equal("O900", ModuloVariables.vstrNextOffersProductIDToShow(0))
            Finally
                Sql("DELETE FROM dtRtLitm75101 WHERE itmcd = 'O900'")
            End Try
        End Using
    End Sub

#End Region

#Region "Coupons, discounts, service charge and tip"

    <Fact>
    Public Sub ACouponFromTheDiscountListComesOffTheTotal()
        Using frm As frmLanneRo = NewOrder()
            Category(frm, "PIZZAS")
            Product(frm, "P300")
            CallPrivate(frm, "btnDiscountList_Click", frm.btnDiscountList, EventArgs.Empty)
            ' IndexOf gives -1 when the coupon is missing, which clears the selection.
            frm.lstPaymentMethodPixel5.SelectedIndex = frm.lstPaymentMethodPixel5.Items.IndexOf("Coupon 3 off")
            CallPrivate(frm, "btnApplyDiscountList44_Click", frm.btnApplyDiscountList44, EventArgs.Empty)
            Assert.Equal({"Pasta", "Coupon 3 off"}, Lines(frm))
            ' The coupon goes in as a line of -3. The subtotal is the pasta's 9.00, the 3.00 sits
            ' in other charges 1, and the total is 9.00 - 3.00 = 6.00.
            Assert.Equal("-3", Cell(frm, 1, 4))
            Assert.Equal("9.00", frm.txtOrderGranSubTotal.Text)
            Assert.Equal("3.00", frm.txtOtherCharges1.Text)
            Assert.Equal("6.00", frm.txtOrderGranTotal.Text)
            Assert.Empty(Told())
        End Using
    End Sub

    <Fact>
    Public Sub TheTotalTakesThePercentDiscountOffAndAddsTaxServiceChargeAndTip()
        Using frm As frmLanneRo = NewOrder()
            PizzaWithPepperoni(frm)
            CallPrivate(frm, "btnDiscountList_Click", frm.btnDiscountList, EventArgs.Empty)
            frm.lstPaymentMethodPixel5.SelectedIndex = frm.lstPaymentMethodPixel5.Items.IndexOf("Ten percent")
            ' The percent box makes the chosen discount a rate of the subtotal rather than a fixed
            ' amount.
            frm.chkCPInfEnbldDiscountPercent.Checked = True
            CallPrivate(frm, "btnApplyDiscountList44_Click", frm.btnApplyDiscountList44, EventArgs.Empty)
            frm.txtOtherCharges2.Text = "2.00"
            frm.txtPropinaVoluntaria.Text = "1"
            Assert.Equal("11.50", frm.txtOrderGranSubTotal.Text)
            Assert.Equal("1.15", frm.txtOtherCharges1.Text)
            Assert.Equal("1.15", frm.txtOrderGranTotalTax.Text)
            ' The subtotal is 10 + 1.50 = 11.50. Ten percent off is 1.15, and tax of 1.15 is
            ' figured on the undiscounted 11.50. Adding service charge 2.00 and tip 1 gives 11.50
            ' - 1.15 + 1.15 + 2.00 + 1 = 14.50.
            Assert.Equal("14.50", frm.txtOrderGranTotal.Text)
            CallPrivate(frm, "btnDeleteDiscount_Click", frm.btnDeleteDiscount, EventArgs.Empty)
            Assert.Equal({"Cheese Pizza", "Pepperoni"}, Lines(frm))
            ' Deleting the discount removes its line and its 1.15, giving 11.50 + 1.15 + 2.00 + 1
            ' = 15.65.
            Assert.Equal("15.65", frm.txtOrderGranTotal.Text)
        End Using
    End Sub

#End Region

#Region "Change price or quantity, remove a line"

    <Fact>
    Public Sub ANewQuantityAndPriceForALineRecalculateTheOrder()
        Using frm As frmLanneRo = NewOrder()
            Category(frm, "PIZZAS")
            Product(frm, "P300")
            SelectLine(frm, 0)
            RaiseClick(frm.btnChangeFor)
            Assert.True(VisibleSet(frm.tlpFN12ChangeProductPrice))
            ' The change panel shows the chosen line's description in the box named for the new
            ' price.
            Assert.Equal("Pasta", frm.txtCPInf62SelProdNewPrice.Text)
            frm.txtCPInf87QtyProdNewQty.Text = "2"
            frm.txtCPInf88PriceProdNewPrice.Text = "8"
            RaiseClick(frm.btnMenu55OkChangePrd)
            Assert.Equal("2", Cell(frm, 0, 0))
            ' The new quantity and unit price are applied together, so the line value is 2 × 8 =
            ' 16. The pasta has no tax, so the total is also 16.00.
            Assert.Equal("16", Cell(frm, 0, 4))
            Assert.Equal("16.00", frm.txtOrderGranTotal.Text)
            Assert.Empty(Told())
        End Using
    End Sub

    <Fact>
    Public Sub CutRemovesAnItemTogetherWithItsModifiers()
        Using frm As frmLanneRo = NewOrder()
            PizzaWithPepperoni(frm)
            Category(frm, "DRINKS")
            Product(frm, "D200")
            SelectLine(frm, 0)
            ' Cut on the pizza removes its Pepperoni line with it. Only the soda is left, and the
            ' total is 2.50.
            CallPrivate(frm, "tstbtnCut_Click", frm.tstbtnCut, EventArgs.Empty)
            Assert.Equal({"Soda"}, Lines(frm))
            Assert.Equal("2.50", frm.txtOrderGranTotal.Text)
        End Using
    End Sub

#End Region

#Region "Notes, kitchen and custom comments"

    <Fact>
    Public Sub AProductNoteStaysWithTheLineChosen()
        Using frm As frmLanneRo = NewOrder()
            Category(frm, "PIZZAS")
            Product(frm, "P300")
            SelectLine(frm, 0)
            frm.tsbtnProductNote.PerformClick()
            frm.txtOrderNote0Products.Text = "no cheese"
            CallPrivate(frm, "btnMenu6ProductNote_Click", frm.btnMenu6ProductNote, EventArgs.Empty)
            Assert.Equal("no cheese", Cell(frm, 0, 15))
            frm.tsbtnProductNote.PerformClick()
            frm.txtOrderNote0Products.Text = "a very long product note"
            CallPrivate(frm, "btnMenu6ProductNote_Click", frm.btnMenu6ProductNote, EventArgs.Empty)
            ' A note over the length limit is refused with a message, and the line keeps its
            ' earlier note.
            Assert.Equal("no cheese", Cell(frm, 0, 15))
            Assert.Contains(Told(), Function(t) t.Contains("The note exceed the maximum length available."))
        End Using
    End Sub

    <Fact>
    Public Sub AKitchenCommentGoesInAsALineOfTheOrderNotAsAMeatOfThePizza()
        ' The kitchen comment code is a shared setting. It is saved here and put back in Finally.
        Dim vstrKitchenCode As String = m_gvstrPixelCustomKitchenCommentCode
        m_gvstrPixelCustomKitchenCommentCode = "K1"
        Try
            Using frm As frmLanneRo = NewOrder()
                PizzaWithPepperoni(frm)
                frm.tsbtnCustomNote.PerformClick()
                RaiseClick(frm.btnKitchenComment)
                frm.txtPixelCustomNote.Text = "well done"
                RaiseClick(frm.btnClosePixelCustomNote)
                Assert.Equal({"Cheese Pizza", "Pepperoni", "well done"}, Lines(frm))
                ' The comment goes in as its own line with code K1 at level 1. Meats are at level
                ' 2, so the comment does not count against the pizza's meats.
                Assert.Equal({"K1", "1"}, {Cell(frm, 2, 6), Cell(frm, 2, 16)})
                Assert.Equal("well done", Cell(frm, 2, 15))
                ' The meat that follows still goes under the pizza, within its maximum.
                Product(frm, "T20")
                ' A meat clicked after the comment still goes under P100 at level 2. As the
                ' pizza's second meat, it stays within the maximum of two.
                Assert.Equal({"P100", "2"}, {Cell(frm, 3, 6), Cell(frm, 3, 16)})
                Assert.Empty(Told())
            End Using
        Finally
            m_gvstrPixelCustomKitchenCommentCode = vstrKitchenCode
        End Try
    End Sub

    ''' <summary>
    ''' Custom comment button 5 labelled as MainForm_Load labels it from a payment comment setting
    ''' (N1), clicked with the amount request policy pRequestAmount.
    ''' </summary>
    Private Shared Sub CustomComment5(ByVal frm As frmLanneRo, ByVal pRequestAmount As Integer)
        ' The button is labelled from FindItemNameInfo2, which yields "Call on arrival" for N1,
        ' and tagged with N1, since the click handler reads both.
        frm.btnCustomComments5.Text = frm.FindItemNameInfo2("N1")
        frm.btnCustomComments5.Tag = "N1"
        ' With policy 0 the click adds the comment as a line coded N1. With 1 it fills the amount
        ' panel with the code, the text and 0.00, and adds no line.
        m_vintPolicyEnabledRequestTypeCustomAmount5 = pRequestAmount
        CallPrivate(frm, "btnCustomComments5_Click", frm.btnCustomComments5, EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub ACustomCommentButtonPutsItsCommentInTheOrder()
        Try
            Using frm As frmLanneRo = NewOrder()
                Category(frm, "PIZZAS")
                Product(frm, "P300")
                CustomComment5(frm, 0)
                Assert.Equal({"Pasta", "Call on arrival"}, Lines(frm))
                Assert.Equal("N1", Cell(frm, 1, 6))
                Assert.Equal("Call on arrival", Cell(frm, 1, 15))
                Assert.Empty(Told())
            End Using
        Finally
            m_vintPolicyEnabledRequestTypeCustomAmount5 = 0
        End Try
    End Sub

    <Fact>
    Public Sub ACustomCommentThatAsksForAnAmountOpensTheAmountPanelInstead()
        Try
            Using frm As frmLanneRo = NewOrder()
                CustomComment5(frm, 1)
                Assert.Empty(Lines(frm))
                Assert.Equal({"N1", "Call on arrival", "0.00"}, {frm.txtCustomAmountItemCode.Text, frm.txtCustomAmountDescript.Text, frm.txtCustomAmountValue.Text})
            End Using
        Finally
            m_vintPolicyEnabledRequestTypeCustomAmount5 = 0
        End Try
    End Sub

#End Region

    <Fact>
    Public Sub TheQuestionOfAnAnswerComesNextAndTheItemsOwnNextQuestionAfterIt()
        EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2
        ' The pasta asks for its sauce, then for cheese; the cream sauce asks for cheese too.
        Sql("INSERT INTO dtRtItCh75207 (itmcd, ItmDs, QstnId, PrcMd, CpnyID) VALUES ('P300', 'Pasta', 'Q2', 1, 1), ('S2', 'Cream sauce', 'Q2', 1, 1)")
        Try
            Using frm As frmLanneRo = NewOrder()
                Category(frm, "PIZZAS")
                Product(frm, "P300")
                RaiseClick(frm.btnPrdFC02)
                Assert.Equal("Cheese", frm.lblHInfo18ForceQuestion.Text)
                RaiseClick(frm.btnPrdFC01)
                Assert.True(VisibleSet(frm.grpCtFrame24FC))
                Assert.Equal("Cheese", frm.lblHInfo18ForceQuestion.Text)
                RaiseClick(frm.btnPrdFC01)
                Assert.Equal({"Pasta", "Cream sauce", "Extra cheese", "Extra cheese"}, Lines(frm))
                Assert.False(VisibleSet(frm.grpCtFrame24FC))
                Assert.Empty(Told())
            End Using
        Finally
            Sql("DELETE FROM dtRtItCh75207 WHERE QstnId = 'Q2' AND itmcd IN ('P300', 'S2')")
            EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 0
        End Try
    End Sub

    <Fact>
    Public Sub AProductNoteWithNoItemInTheOrderAsksForTheItem()
        Using frm As frmLanneRo = NewOrder()
            frm.tsbtnProductNote.PerformClick()
            frm.txtOrderNote0Products.Text = "No onions"
            RaiseClick(frm.btnMenu6ProductNote)
            Assert.Contains(Told(), Function(t) t.Contains("Please, select the item prior to add the note."))
        End Using
    End Sub

    <Fact>
    Public Sub GoBackFromTheMeatsOfAPizzaChosenAgainReturnsToTheCategoryBefore()
        Using frm As frmLanneRo = NewOrder()
            PizzaWithPepperoni(frm)
            Category(frm, "DRINKS")
            SelectLine(frm, 0)
            ' Reopening the pizza by double-click after moving to DRINKS means Go Back from its
            ' meats returns to DRINKS, the category in view before.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.grdShoppingCar, {EventArgs.Empty})
            frm.ctToolBarModifiers.Items(0).PerformClick()
            RaiseClick(frm.btnMenu16GoBack)
            Assert.Equal("Soda", frm.btnPrd01.Text)
        End Using
    End Sub

    <Fact>
    Public Sub AMeatOfAGroupWhoseNameHoldsNoInsideAWordIsAddedAndCharged()
        ' With interface 4, a group name containing "no" inside a word must not stop the meat.
        ' Pepperoni is added, and the total is (10 + 1.50) with 10% tax = 12.65.
        EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 4
        Rows("UPDATE dtRtModL75106 SET mdshnm = 'Meats and jalapenos' WHERE MdId = 'M1'")
        Try
            Using frm As frmLanneRo = NewOrder()
                Category(frm, "PIZZAS")
                Product(frm, "P100")
                frm.ctToolBarModifiers.Items(0).PerformClick()
                Product(frm, "T10")
                Assert.Equal({"Cheese Pizza", "Pepperoni"}, Lines(frm))
                Assert.Equal("12.65", frm.txtOrderGranTotal.Text)
            End Using
        Finally
            Rows("UPDATE dtRtModL75106 SET mdshnm = 'Meats' WHERE MdId = 'M1'")
            EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 0
        End Try
    End Sub

    <Fact>
    Public Sub OnTheNewPOSTheQuestionOfAnAnswerComesNext()
        ' The product buttons are filled as for Pixel; the item and its answer go in through the
        ' NewPOS entry.
        EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2
        ' The pasta asks for its sauce, then for cheese; the cream sauce asks for cheese too.
        Sql("INSERT INTO dtRtItCh75207 (itmcd, ItmDs, QstnId, PrcMd, CpnyID) VALUES ('P300', 'Pasta', 'Q2', 1, 1), ('S2', 'Cream sauce', 'Q2', 1, 1)")
        Try
            Using frm As frmLanneRo = NewOrder()
                Category(frm, "PIZZAS")
                ' Interface 3 is set only after the category is shown, so the click on P300 goes
                ' through the NewPOS entry. The Sauce question comes up at once.
                EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 3
                Product(frm, "P300")
                Assert.Equal("Sauce", frm.lblHInfo18ForceQuestion.Text)
                RaiseClick(frm.btnPrdFC02)
                Assert.Equal({"Pasta", "Cream sauce"}, Lines(frm))
                Assert.True(VisibleSet(frm.grpCtFrame24FC))
                Assert.Equal("Cheese", frm.lblHInfo18ForceQuestion.Text)
                Assert.Empty(Told())
            End Using
        Finally
            Sql("DELETE FROM dtRtItCh75207 WHERE QstnId = 'Q2' AND itmcd IN ('P300', 'S2')")
            EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 0
        End Try
    End Sub

    <Fact>
    Public Sub AMeatOfAGroupWhoseNameHoldsNoInsideAWordIsChargedOnTheDefaultInterface()
        ' The same group name on the default interface must also charge the meat, giving 12.65 as
        ' with interface 4.
        Rows("UPDATE dtRtModL75106 SET mdshnm = 'Meats and jalapenos' WHERE MdId = 'M1'")
        Try
            Using frm As frmLanneRo = NewOrder()
                PizzaWithPepperoni(frm)
                Assert.Equal({"Cheese Pizza", "Pepperoni"}, Lines(frm))
                Assert.Equal("12.65", frm.txtOrderGranTotal.Text)
            End Using
        Finally
            Rows("UPDATE dtRtModL75106 SET mdshnm = 'Meats' WHERE MdId = 'M1'")
        End Try
    End Sub

    <Fact>
    Public Sub EachModifierGroupGoesToTheModifierFileWithItsOwnLimits()
        Sql("INSERT INTO dtRtModL75106 (MdId, mdshnm, mdlngnm, grp, IdMnu, mdvsbld, minimum, maximum, free, pages, CpnyID) VALUES ('M2', 'Ice', 'Drink ice', 'MAIN', 0, 1, NULL, 1, NULL, 0, 1)")
        Sql("INSERT INTO dtRtItMd75107 (itmcd, MdId, mdshnm, CpnyID) VALUES ('D200', 'M2', 'Ice', 1)")
        ' Limits reads the file from the current directory and joins max, min and free of its
        ' first Modifier1 node. A missing node gives Nothing, and reading InnerText then throws.
        Dim Limits = Function(pFile As String)
                         Dim xmlMods As New Xml.XmlDocument
                         xmlMods.Load(Path.Combine(Directory.GetCurrentDirectory, pFile))
                         Return String.Join(" ", {"max", "min", "free"}.Select(Function(n) xmlMods.SelectSingleNode("//Modifier1/" & n).InnerText))
                     End Function
        Try
            Using frm As frmLanneRo = NewOrder()
                PizzaWithPepperoni(frm)
                Category(frm, "DRINKS")
                Product(frm, "D200")
                ' Ice was inserted with a maximum of 1 and a NULL minimum and free, so it is
                ' written as "1 0 0".
                Assert.Equal("1 0 0", Limits("modifier.xml"))
                SelectLine(frm, 0)
                GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm.grdShoppingCar, {EventArgs.Empty})
                ' Reopening the pizza rewrites the file with the meat group's limits, a maximum of
                ' 2 and a minimum of 1.
                Assert.Equal("2 1 0", Limits("modifier.xml"))
                ' The allowed condiments of a Micros item have no limits of their own.
                EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 1
                Category(frm, "PIZZAS")
                Product(frm, "U800")
                ' The Micros condiments go to modallow.xml with zero limits. Interface 1 is set
                ' before U800 is clicked, and the Finally block resets it before removing the M2
                ' rows.
                Assert.Equal("0 0 0", Limits("modallow.xml"))
            End Using
        Finally
            EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 0
            Sql("DELETE FROM dtRtItMd75107 WHERE MdId = 'M2'")
            Sql("DELETE FROM dtRtModL75106 WHERE MdId = 'M2'")
        End Try
    End Sub

End Class
