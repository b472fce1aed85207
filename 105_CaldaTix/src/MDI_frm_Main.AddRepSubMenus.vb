' Rebuilds the child menus of the main form's MasterReports menu from report definitions held in
' the MySQL database. Each top-level entry whose Tag reads as a positive number and matches one of
' the listed report groups has its dropdown cleared and refilled. The 4002 group gets nine
' built-in ledger items with negative tags, followed by database rows. Every other listed group
' gets only database rows. Each new item is wired to one of three click handlers (ledger,
' registers or pending list) and carries a tag naming its report. After the loop the same
' connection is passed to InventoryReports and AddAgencyRepSubMenus. Any exception is reported
' through Exceptions, and the cursor is restored either way.
Imports System.ServiceProcess
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Common
Imports GARRETRA.Common.SqlServices
Imports GARRETRA.Common
Imports GARRETRA.Corporate
Imports GARRETRA.Masters.Menus
Imports GARRETRA.Miscellaneous
Imports GARRETRA.Options.Interface
Imports GARRETRA.Purchases
Imports GARRETRA.Receipts
Imports GARRETRA.Sales
Imports GARRETRA.Transactions.Journal
Imports GARRETRA.Transactions.Payments
Imports GARRETRA.LiveUpdate
Imports GARRETRA.Inventories.Takachalan
Imports GARRETRA.Inventories.Transactions
Imports GARRETRA.Accounts.Ledger
Imports GARRETRA.Inventories.Reports
Imports GARRETRA.Retail
Imports GARRETRA.AO
Imports GARRETRA.Orders
Imports GARRETRA.Corporate.Packing
Imports GARRETRA.Inventories.HandWork
Imports System.Drawing.Printing
Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The connection is handed unchanged to GetRPTs and to the two follow-on builders; this method
    ''' neither opens nor closes it. The method can be called again at any time, because each
    ''' matched group is emptied before it is refilled.
    ''' </summary>
    Public Sub AddRepSubMenus(ByVal mysqlconn As MySqlConnection)
        ' mnuItmReports is the MasterReports menu being scanned, mnuItemSub is the top-level entry
        ' being rebuilt, and mnuItem is the child just added, overwritten on every Add.
        Dim mnuItemSub, mnuItem, mnuItmReports As ToolStripMenuItem
        Dim cnt As Integer
        ' Declared Double because Val returns Double. Select Case still matches the integer case
        ' labels, so a tag of "4003" becomes 4003.0 and selects Case 4003.
        Dim mnutagvalue As Double


        Try
            ' Each matched group runs its own database query, so the wait cursor covers every
            ' round trip in the loop.
            Me.Cursor = Cursors.WaitCursor
            mnuItmReports = Me.MasterReports
            ' Walks the top-level report entries by index. Entries whose tag reads as zero or
            ' negative are skipped and keep whatever children they already have.
            For cnt = 0 To mnuItmReports.DropDownItems.Count - 1
                'Reports
                If Val(mnuItmReports.DropDownItems.Item(cnt).Tag) > 0 Then
                    ' A positive-tagged entry that is not a ToolStripMenuItem makes this cast
                    ' throw. The Catch below receives it, and no later entries are processed.
                    mnuItemSub = CType(mnuItmReports.DropDownItems.Item(cnt), ToolStripMenuItem)
                    mnutagvalue = Val(mnuItemSub.Tag)
                    ' A positive tag with no matching case, for example 4050, falls through with
                    ' its dropdown left untouched.
                    Select Case mnutagvalue
                        Case 4002
                            ' Clearing first stops repeated calls from stacking duplicate items.
                            ' The fixed ledger items are re-created here every time.
                            mnuItemSub.DropDownItems.Clear()
                            ' The Add overload that takes text, image and handler returns a
                            ' ToolStripItem. The cast is needed to reach ShortcutKeys and
                            ' ShowShortcutKeys on the menu item.
                            mnuItem = CType(mnuItemSub.DropDownItems.Add("Account Ledger", Nothing, AddressOf Rep_Ledger_DropDown), ToolStripMenuItem)
                            mnuItem.ToolTipText = "Account Ledger [Default]"
                            mnuItem.ShowShortcutKeys = True
                            ' This first ledger item is the only one in the method bound to a
                            ' shortcut key.
                            mnuItem.ShortcutKeys = Keys.F4
                            ' The built-in ledger items are tagged -1 through -9 in display order.
                            ' Rep_Ledger_DropDown receives these tags as well as the TrnasID
                            ' values of the database rows added after them.
                            mnuItem.Tag = -1
                            mnuItem = CType(mnuItemSub.DropDownItems.Add("Account Ledger with Item", Nothing, AddressOf Rep_Ledger_DropDown), ToolStripMenuItem)
                            mnuItem.ToolTipText = "Account Ledger with Bill Item"
                            mnuItem.ShowShortcutKeys = True
                            mnuItem.Tag = -2
                            mnuItem = CType(mnuItemSub.DropDownItems.Add("Confirmation Ledger", Nothing, AddressOf Rep_Ledger_DropDown), ToolStripMenuItem)
                            mnuItem.ToolTipText = "Account Ledger with confirmation"
                            mnuItem.ShowShortcutKeys = True
                            mnuItem.Tag = -3

                            mnuItem = CType(mnuItemSub.DropDownItems.Add("Customer Ledger", Nothing, AddressOf Rep_Ledger_DropDown), ToolStripMenuItem)
                            mnuItem.ToolTipText = "Customer Ledger"
                            mnuItem.ShowShortcutKeys = True
                            mnuItem.Tag = -4

                            ' The caption and tooltip differ here: the menu shows "Cumulative
                            ' Ledger" while hovering shows "Summary Ledger".
                            mnuItem = CType(mnuItemSub.DropDownItems.Add("Cumulative Ledger", Nothing, AddressOf Rep_Ledger_DropDown), ToolStripMenuItem)
                            mnuItem.ToolTipText = "Summary Ledger"
                            mnuItem.ShowShortcutKeys = True
                            mnuItem.Tag = -5

                            mnuItem = CType(mnuItemSub.DropDownItems.Add("Broker-wise Ledger", Nothing, AddressOf Rep_Ledger_DropDown), ToolStripMenuItem)
                            mnuItem.ToolTipText = "Broker-wise Ledger"
                            mnuItem.ShowShortcutKeys = True
                            mnuItem.Tag = -6

                            mnuItem = CType(mnuItemSub.DropDownItems.Add("Double-sided Ledger", Nothing, AddressOf Rep_Ledger_DropDown), ToolStripMenuItem)
                            mnuItem.ToolTipText = "Double-sided Ledger"
                            mnuItem.ShowShortcutKeys = True
                            mnuItem.Tag = -7

                            mnuItem = CType(mnuItemSub.DropDownItems.Add("Item/Quality Ledger", Nothing, AddressOf Rep_Ledger_DropDown), ToolStripMenuItem)
                            mnuItem.ToolTipText = "Item/Quality Ledger"
                            mnuItem.ShowShortcutKeys = True
                            mnuItem.Tag = -8

                            ' This is the last built-in item, so any database rows for this group
                            ' always appear after the nine fixed ledgers.
                            mnuItem = CType(mnuItemSub.DropDownItems.Add("Final Ledger", Nothing, AddressOf Rep_Ledger_DropDown), ToolStripMenuItem)
                            mnuItem.ToolTipText = "Final Ledger"
                            mnuItem.ShowShortcutKeys = True
                            mnuItem.Tag = -9

                            ' The group's own tag is the key for GetRPTs. Integer.Parse needs the
                            ' whole tag to be an integer, so "4002abc" passes Val and matches this
                            ' case but throws FormatException here, ending the loop through the
                            ' Catch.
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                ' ProperCase rewrites the stored name, for example "SALES
                                ' REGISTER" becomes "Sales Register". A DBNull name becomes an
                                ' empty string through ToString and gives an item with no caption.
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_Ledger_DropDown), ToolStripMenuItem)
                                ' The tooltip is also proper-cased. A DBNull rep_tip gives an
                                ' empty tooltip rather than an error.
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)


                                ' The raw column value is stored in Tag without conversion, so its
                                ' runtime type is whatever the data provider returned for TrnasID.
                                mnuItem.Tag = row("TrnasID")
                            Next
                        ' Same pattern as the ledger group but with no built-in items. Every entry
                        ' comes from the database, and clicks go to Rep_Registers_DropDown.
                        Case 4003
                            mnuItemSub.DropDownItems.Clear()
                            ' If the query returns no rows, the group is left with an empty
                            ' dropdown because it was already cleared.
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_Registers_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                        ' From this case on, every group uses Rep_PendingLst_DropDown. Only the
                        ' tag passed to GetRPTs differs between these cases, so each group lists
                        ' its own report rows.
                        Case 4004
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next

                        ' Items appear in the row order of the returned table; nothing here sorts
                        ' them.
                        Case 4011
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                        ' The dropdown is cleared before GetRPTs runs. If the query throws, this
                        ' group stays empty and every later entry keeps its previous children.
                        Case 4013
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                        ' Each case performs its own query even when several groups share the
                        ' handler, so the number of round trips equals the number of matched
                        ' entries.
                        Case 4021
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                        Case 4022
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                        ' Captions from the database are not checked for duplicates, so two rows
                        ' with the same rep_name produce two items that look the same and differ
                        ' only by Tag.
                        Case 4023
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                        Case 4024
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next

                        ' Any row that lacks a rep_name, rep_tip or TrnasID column makes the
                        ' indexer throw. Processing then jumps to the Catch with the rest of the
                        ' menu unbuilt.
                        Case 4025
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                        Case 4026
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                        Case 4027
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                        ' The handler decides which report to open from the clicked item's Tag,
                        ' which here is the row's TrnasID, not the group tag 4030.
                        Case 4030
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                        Case 4031
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                        Case 4032
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next

                        ' The group numbers are not contiguous. Tags between listed cases, such as
                        ' 4033 or 4034, reach no case and are left as they are.
                        Case 4035
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                        Case 4036
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                        ' The tooltip text is proper-cased like the caption, so any deliberate
                        ' capitals stored in rep_tip are lowered.
                        Case 4037
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                        Case 4038
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next

                        ' Adding a new report group to this menu needs both a matching case label
                        ' here and report rows that GetRPTs returns for that tag.
                        Case 4040
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                        Case 4045
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                        ' This is the last listed group. A positive tag above 4046 falls through
                        ' the Select without any change.
                        Case 4046
                            mnuItemSub.DropDownItems.Clear()
                            For Each row As DataRow In InitializeApp.service_fetch.GetRPTs(Integer.Parse(mnuItemSub.Tag.ToString), mysqlconn).Rows
                                mnuItem = CType(mnuItemSub.DropDownItems.Add(StrConv(row("rep_name").ToString(), VbStrConv.ProperCase), Nothing, AddressOf Rep_PendingLst_DropDown), ToolStripMenuItem)
                                mnuItem.ToolTipText = StrConv(row("rep_tip").ToString(), VbStrConv.ProperCase)
                                mnuItem.Tag = row("TrnasID")
                            Next
                    End Select
                End If

            Next
            ' Only the local reference is released; the MasterReports menu and the children just
            ' built stay in place on the form.
            mnuItmReports = Nothing
            ' This runs only when the loop finishes without an exception. Any failure above skips
            ' both this call and the agency submenus.
            InventoryReports(mysqlconn)
            ' This receives the same connection after the inventory reports, so the two builders
            ' run in this fixed order on every successful pass.
            AddAgencyRepSubMenus(mysqlconn)
        Catch ex As Exception
            ' Only the message text and this method's name reach the handler. The exception's type
            ' and stack trace are not passed on.
            Exceptions(ex.Message, "AddRepSubMenus")
        Finally
            ' The Finally block puts back the default cursor that was set before the loop, whether
            ' the rebuild finished or failed partway.
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
