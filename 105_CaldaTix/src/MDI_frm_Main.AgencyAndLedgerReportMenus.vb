' Fills report submenus on the main MDI form and routes ledger menu clicks to the matching ledger
' or report form. The submenu builders walk a parent menu's items and pick out those whose Tag is
' a known positive number. For each one they pass that number to service_fetch.GetRPTs with the
' caller's open MySQL connection, then add one child item per returned row. Every child item is
' wired to Rep_PendingLst_DropDown and carries the row's TrnasID in its Tag. Rep_Ledger_DropDown
' chooses its target by the clicked item's Tag, and every branch draws on the shared gblCompanyID,
' gblACYear and gblUserID values plus the connected database name.
Imports GARRETRA.Masters.Misc
Imports GARRETRA.Masters.Items
Imports GARRETRA.Users.Manager
Imports GARRETRA.Inventories.Main
Imports GARRETRA.Inventories.Handworkinward
Imports GARRETRA.Inventories.TakaChalan
Imports GARRETRA.Logistics
Imports GARRETRA.Purchases.Main
Imports GARRETRA.Retail.SalesMain
Imports GARRETRA.Corporate.Main
Imports GARRETRA.Accounts.Reports
Imports GARRETRA.Listers.Product
Imports GARRETRA.Data.Manager
Imports GARRETRA.Transactions.Journal
Imports GARRETRA.Transactions.Receipts
Imports GARRETRA.Accounts.Ledger
Imports GARRETRA.Transactions.Payments
Imports GARRETRA.LiveUpdate.Main
Imports GARRETRA.Retail.SaleReturn
Imports GARRETRA.Retail.PurchaseReturn
Imports GARRETRA.Orders
Imports GARRETRA.Core.Confg
Imports GARRETRA.Users
Imports GARRETRA.GST
Imports CaldaTix.InitializeApp
Imports CaldaTix.My
Imports CaldaTix.MDI_frm_Main
Imports GARRETRA.Masters.Menus
Imports GARRETRA.Options.Statics
Imports GARRETRA.Miscellaneous
Imports GARRETRA.License
Imports sales
Imports MySql.Data.MySqlClient
Imports GARRETRA.Cache.Rep
Imports GARRETRA.Options.Interface.Printer
Imports GARRETRA.Accounts
Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the report lists under the Agency menu from the database, using the menu items
    ''' tagged 4040, 4022, 4013, 4036 and 4035. The connection must already be open and usable by
    ''' GetRPTs, and errors are reported rather than rethrown.
    ''' </summary>
    Public Sub AddAgencyRepSubMenus(ByVal mysqlconn As MySqlConnection)
        Try
            ' The wait cursor is restored in the Finally block, so it returns to normal even when
            ' a fetch or parse throws partway through.
            Me.Cursor = Cursors.WaitCursor

            Dim itm As System.Windows.Forms.ToolStripMenuItem

            With mnu_Agency
                For i = 0 To .DropDownItems.Count - 1
                    ' Only items with a positive numeric Tag are considered, so untagged entries
                    ' such as separators are skipped before the DirectCast below could fail on a
                    ' non-menu item.
                    If Val(.DropDownItems(i).Tag) > 0 Then

                        itm = DirectCast(.DropDownItems(i), System.Windows.Forms.ToolStripMenuItem)
                        ' A positive tag not listed among these cases is left untouched, and that
                        ' item keeps whatever submenu it already had.
                        Select Case Val(itm.Tag)
                            Case Is = 4040
                                ' Clearing first lets this method run again without duplicating
                                ' entries. If GetRPTs returns no rows, the item ends up with an
                                ' empty submenu.
                                itm.DropDownItems.Clear()
                                ' Val accepted the tag above, but Integer.Parse needs the tag text
                                ' to be a plain integer string. A tag such as "4040" passes, while
                                ' "4040.0" passes Val and then throws here, landing in the Catch.
                                For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(itm.Tag.ToString()), mysqlconn).Rows
                                    ' Report names are shown in proper case, so a stored "PENDING
                                    ' ORDERS" appears as "Pending Orders". Every added item shares
                                    ' the same click handler, which receives the item as its
                                    ' sender.
                                    Dim subitem As ToolStripMenuItem = itm.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                    subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                    ' The row's TrnasID value is stored as the Tag, and that Tag
                                    ' is what tells the shared click handler which report was
                                    ' chosen.
                                    subitem.Tag = ADR("TrnasID")
                                Next
                            ' Each remaining case repeats the same clear, fetch and add steps for
                            ' its own tag value.
                            Case Is = 4022
                                itm.DropDownItems.Clear()
                                For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(itm.Tag.ToString()), mysqlconn).Rows
                                    Dim subitem As ToolStripMenuItem = itm.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                    subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                    subitem.Tag = ADR("TrnasID")
                                Next
                            Case Is = 4013
                                itm.DropDownItems.Clear()
                                For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(itm.Tag.ToString()), mysqlconn).Rows
                                    Dim subitem As ToolStripMenuItem = itm.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                    subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                    subitem.Tag = ADR("TrnasID")
                                Next
                            Case Is = 4036
                                itm.DropDownItems.Clear()
                                For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(itm.Tag.ToString()), mysqlconn).Rows
                                    Dim subitem As ToolStripMenuItem = itm.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                    subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                    subitem.Tag = ADR("TrnasID")
                                Next
                            Case Is = 4035
                                itm.DropDownItems.Clear()
                                For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(itm.Tag.ToString()), mysqlconn).Rows
                                    Dim subitem As ToolStripMenuItem = itm.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                    subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                    subitem.Tag = ADR("TrnasID")
                                Next
                        End Select

                    End If
                Next
            End With

        Catch ex As Exception
            ' Passes only the exception message and this method's name. Items built before the
            ' failure stay in the menu, while later tagged items are not rebuilt.
            Exceptions(ex.Message, "AddAgencyRepSubMenus")
        Finally
            Me.Cursor = Cursors.Default

        End Try

    End Sub


    ''' <summary>
    ''' Rebuilds the report submenus under InventoryReportMenu in the same way as the agency menu,
    ''' with a longer list of recognised tags. This method has no Try block, so a failure in GetRPTs
    ''' or Integer.Parse propagates to the caller.
    ''' </summary>
    Private Sub InventoryReports(ByVal mysqlconn As MySqlConnection)

        Dim Item As System.Windows.Forms.ToolStripMenuItem
        With InventoryReportMenu
            For i As Integer = 0 To .DropDownItems.Count - 1
                ' The same positive-tag filter applies, so entries without a numeric tag are never
                ' cast.
                If Val(.DropDownItems(i).Tag) > 0 Then

                    Item = DirectCast(.DropDownItems(i), System.Windows.Forms.ToolStripMenuItem)
                    ' Positive tags outside the cases below are skipped, and their existing
                    ' children stay as they are.
                    Select Case Val(Item.Tag)
                        Case Is = 4015
                            Item.DropDownItems.Clear()
                            For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(Item.Tag.ToString()), mysqlconn).Rows
                                ' Add returns a ToolStripItem. Only ToolTipText and Tag are set
                                ' here, so the base type is enough for these cases.
                                Dim subitem As System.Windows.Forms.ToolStripItem = Item.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                subitem.Tag = ADR("TrnasID")
                            Next
                        Case Is = 4016
                            Item.DropDownItems.Clear()
                            For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(Item.Tag.ToString()), mysqlconn).Rows
                                Dim subitem As System.Windows.Forms.ToolStripItem = Item.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                subitem.Tag = ADR("TrnasID")
                            Next
                        Case Is = 4017
                            Item.DropDownItems.Clear()
                            For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(Item.Tag.ToString()), mysqlconn).Rows
                                Dim subitem As System.Windows.Forms.ToolStripItem = Item.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                subitem.Tag = ADR("TrnasID")
                            Next
                        Case Is = 4018
                            Item.DropDownItems.Clear()
                            For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(Item.Tag.ToString()), mysqlconn).Rows
                                Dim subitem As System.Windows.Forms.ToolStripItem = Item.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                subitem.Tag = ADR("TrnasID")
                            Next
                        Case Is = 4020
                            Item.DropDownItems.Clear()
                            For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(Item.Tag.ToString()), mysqlconn).Rows
                                Dim subitem As System.Windows.Forms.ToolStripItem = Item.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                subitem.Tag = ADR("TrnasID")
                            Next
                        Case Is = 4028
                            Item.DropDownItems.Clear()
                            For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(Item.Tag.ToString()), mysqlconn).Rows
                                Dim subitem As System.Windows.Forms.ToolStripItem = Item.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                subitem.Tag = ADR("TrnasID")
                            Next
                        Case Is = 4029
                            Item.DropDownItems.Clear()
                            For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(Item.Tag.ToString()), mysqlconn).Rows
                                Dim subitem As System.Windows.Forms.ToolStripItem = Item.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                subitem.Tag = ADR("TrnasID")
                            Next
                        Case Is = 4033
                            Item.DropDownItems.Clear()
                            For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(Item.Tag.ToString()), mysqlconn).Rows
                                Dim subitem As System.Windows.Forms.ToolStripItem = Item.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                subitem.Tag = ADR("TrnasID")
                            Next
                        Case Is = 4019
                            Item.DropDownItems.Clear()
                            For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(Item.Tag.ToString()), mysqlconn).Rows
                                Dim subitem As System.Windows.Forms.ToolStripItem = Item.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                subitem.Tag = ADR("TrnasID")
                            Next
                        Case Is = 4039
                            Item.DropDownItems.Clear()
                            For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(Item.Tag.ToString()), mysqlconn).Rows
                                ' From this case on the result is declared as ToolStripMenuItem,
                                ' which relies on an implicit narrowing from the ToolStripItem
                                ' that Add returns. The steps themselves are identical to the
                                ' cases above.
                                Dim subitem As ToolStripMenuItem = Item.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                subitem.Tag = ADR("TrnasID")
                            Next
                        Case Is = 4041
                            Item.DropDownItems.Clear()
                            For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(Item.Tag.ToString()), mysqlconn).Rows
                                Dim subitem As ToolStripMenuItem = Item.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                subitem.Tag = ADR("TrnasID")
                            Next
                        Case Is = 4042
                            Item.DropDownItems.Clear()
                            For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(Item.Tag.ToString()), mysqlconn).Rows
                                Dim subitem As ToolStripMenuItem = Item.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                subitem.Tag = ADR("TrnasID")
                            Next
                        Case Is = 4043
                            Item.DropDownItems.Clear()
                            For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(Item.Tag.ToString()), mysqlconn).Rows
                                Dim subitem As ToolStripMenuItem = Item.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                subitem.Tag = ADR("TrnasID")
                            Next
                        Case Is = 4044
                            Item.DropDownItems.Clear()
                            For Each ADR As DataRow In service_fetch.GetRPTs(Integer.Parse(Item.Tag.ToString()), mysqlconn).Rows
                                Dim subitem As ToolStripMenuItem = Item.DropDownItems.Add(StrConv(ADR("rep_name").ToString(), vbProperCase), Nothing, AddressOf Rep_PendingLst_DropDown)
                                subitem.ToolTipText = StrConv(ADR("rep_tip").ToString(), vbProperCase)
                                subitem.Tag = ADR("TrnasID")
                            Next
                    End Select

                End If
            Next
        End With

    End Sub
    ''' <summary>
    ''' Click handler for ledger menu entries, choosing what to open by the sender's Tag. Tags -1 to
    ''' -9 open dedicated ledger views, and any other tag is treated as a report id for the generic
    ''' report designer.
    ''' </summary>
    Public Sub Rep_Ledger_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)

        ' With an empty or whitespace-only company name, the click does nothing and shows no
        ' message.
        If gblCompanyName.Trim.Length = 0 Then
            Exit Sub
        End If
        ' The sender must be a ToolStripItem, or this cast throws.
        Dim itm As System.Windows.Forms.ToolStripItem = DirectCast(sender, System.Windows.Forms.ToolStripItem)

        ' Val reads the tag again for each comparison, so a tag of "-3" falls through the first
        ' two tests and matches the third.
        If Val(itm.Tag) = -1 Then

            ' Tag -1 goes through OpenAccountLedger, which applies its own enabled check.
            OpenAccountLedger()
        ElseIf Val(itm.Tag) = -2 Then

            Cursor = Cursors.WaitCursor
            ' This form takes its context in the constructor and is shown with ShowMeNow rather
            ' than LoadMe.
            Dim f As New ReportDesignerIxvezo.frmItemLegder(service_fetch.GetConnectedDatabaseName, gblACYear, gblCompanyID, Me, gblUserID)
            f.ShowMeNow()
            Cursor = Cursors.Default

        ElseIf Val(itm.Tag) = -3 Then

            Cursor = Cursors.WaitCursor
            Dim f As New ReportDesignerIxvezo.frmConfirmationLedger(service_fetch.GetConnectedDatabaseName)
            ' The third argument is the report id slot; the generic branch below puts the parsed
            ' tag there, while the dedicated ledger forms pass 0.
            f.LoadMe(Me, gblCompanyID, 0, gblACYear, gblUserID)
            Cursor = Cursors.Default

        ElseIf Val(itm.Tag) = -4 Then

            Cursor = Cursors.WaitCursor
            Dim f As New ReportDesignerIxvezo.frmCustomerLedger(service_fetch.GetConnectedDatabaseName)
            f.LoadMe(Me, gblCompanyID, 0, gblACYear, gblUserID)
            Cursor = Cursors.Default

        ElseIf Val(itm.Tag) = -5 Then
            Cursor = Cursors.WaitCursor
            Dim f As New ReportDesignerIxvezo.frmCumulativeLedger(service_fetch.GetConnectedDatabaseName)
            f.LoadMe(Me, gblCompanyID, 0, gblACYear, gblUserID)
            Cursor = Cursors.Default

        ElseIf Val(itm.Tag) = -6 Then

            Cursor = Cursors.WaitCursor
            ' Like tag -2, this form takes its context in the constructor and then calls LoadMe
            ' with no arguments.
            Dim f As New ReportDesignerIxvezo.frmBrokerwiseLedger(service_fetch.GetConnectedDatabaseName, gblACYear, gblCompanyID, Me, gblUserID)
            f.LoadMe()
            Cursor = Cursors.Default

        ElseIf Val(itm.Tag) = -7 Then
            Cursor = Cursors.WaitCursor
            Dim f As New ReportDesignerIxvezo.frmDoubleSidedLedger(service_fetch.GetConnectedDatabaseName)
            f.LoadMe(Me, gblCompanyID, 0, gblACYear, gblUserID)
            Cursor = Cursors.Default
        ElseIf Val(itm.Tag) = -8 Then
            Cursor = Cursors.WaitCursor
            ' This constructor takes the company id as a string, so it is converted with CStr
            ' here.
            Dim f As New ReportDesignerIxvezo.frmLedgerItem(service_fetch.GetConnectedDatabaseName, gblACYear, CStr(gblCompanyID), Me, gblUserID)

            f.LoadMe()
            Cursor = Cursors.Default

        ElseIf Val(itm.Tag) = -9 Then
            Cursor = Cursors.WaitCursor
            Dim f As New ReportDesignerIxvezo.frmFanalizeLedger(service_fetch.GetConnectedDatabaseName)
            f.LoadMe(Me, gblCompanyID, 0, gblACYear, gblUserID)
            Cursor = Cursors.Default
        Else

            ' Any tag outside -1 to -9, including 0 and positive values, lands here. Unlike the
            ' other branches, no wait cursor is set.
            Dim f As New ReportDesignerIxvezo.frmReportDesign(service_fetch.GetConnectedDatabaseName)
            ' Integer.Parse throws on a tag that is not plain integer text, and with no handler
            ' here the exception reaches the menu event. The user id is passed as a string in this
            ' call only.
            f.LoadMe(Me, gblCompanyID, Integer.Parse(itm.Tag.ToString()), gblACYear, CStr(gblUserID))

        End If
    End Sub

    ''' <summary>
    ''' Opens the account ledger form for the current company, year and user, but only while the
    ''' RepLedger menu item is enabled. Rep_Ledger_DropDown calls it for tag -1, and it can also be
    ''' called directly.
    ''' </summary>
    Public Sub OpenAccountLedger()
        ' The enabled state of the RepLedger item is what grants access here, so disabling that
        ' item blocks this path even when it is reached from code.
        If RepLedger.Enabled = True Then
            Cursor = Cursors.WaitCursor
            ' The form is built with the connected database name and the global company nature.
            Dim f As New ledgerform(service_fetch.GetConnectedDatabaseName, gblCompanyNature)
            f.LoadMeNow(Me, gblCompanyID, gblACYear, gblUserID, "", "", "", False)
            Cursor = Cursors.Default
        Else
            ' When access is blocked, the user sees an exclamation box titled with the application
            ' title and no form opens.
            MessageBox.Show("This option is not enabled for limited access.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

End Class
