' Menu-item handlers that open voucher, order, return and purchase entry forms. Each handler
' splits the clicked item's Tag on semicolons into a field array and, usually by field 5, picks
' which form class to build. It passes the connected database name, the global company,
' accounting-year and user values, and selected Tag fields into that form's constructor and show
' method. The wait cursor is set before the form is built and reset to the default after its show
' call returns. Two right-click handlers open the menu-property editor or delete a saved report
' layout. Option Compare Text makes every string comparison below, including Select Case labels,
' case-insensitive.
Option Compare Text
Imports CaldaTix.InitializeApp
Imports System.IO
Imports System.Windows.Forms
Imports GARRETRAAccounts
Imports GARRETRAMasters
Imports GARRETRA.Common
Imports System.Data.OleDb
Imports GARRETRA.LedgerPerticulars
Imports GARRETRA.Inventories
Imports GARRETRA.salereport
Imports GARRETRA.Masters
Imports GARRETRA.Inventories.inv_reports
Imports GARRETRA.Inventories.Ordsys
Imports GARRETRA.Inventories.Prouction
Imports GARRETRA.Inventories.InventoryMove
Imports GARRETRA.Tickets
Imports GARRETRA.Purchases


Partial Public Class MDI_frm_Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the sales voucher form chosen by Tag field 5. Case "0" reads up to index 9, so its Tag
    ''' needs at least ten fields or an IndexOutOfRangeException is raised. CInt throws on empty or
    ''' non-numeric fields rather than yielding 0. For example, a Tag with field 5 = "3" builds the
    ''' retail form and shows it with fields 3, 1, 2 and 0.
    ''' </summary>
    Public Sub SelesDropDownMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim lstr_modulecode As String = "0"
        ' sender is typed Object, so Tag is resolved by late binding at run time.
        Dim lst_arr() As String = sender.Tag.ToString.Split(";")
        Select Case lst_arr(5)
            Case "0"
                Dim lobj_sales_form As New sales.salesfrm(Me, service_fetch.GetConnectedDatabaseName _
                                       , gblCompanyID, gblACYear, gblUserID, CInt(lst_arr(4)), CInt(lst_arr(7)), gblCompanyNature, False)
                lobj_sales_form.ShowMeNow(lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0), CInt(lst_arr(8)), lst_arr(9), "", 0)
            Case "1"
                Dim lobj_sales_form As New SaleDesignIxvezoBasics.SaleDesgnIxvezoBasicFrm(Me, service_fetch.GetConnectedDatabaseName _
                                       , gblCompanyID, gblACYear, 0, CInt(lst_arr(4)))
                lobj_sales_form.ShowMeNow(lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0))
            Case "2"
                Dim lobj_sales_form As New GARRETRA.AO.msform(service_fetch.GetConnectedDatabaseName _
                                      , gblCompanyID, gblACYear, gblUserID, CInt(lst_arr(4)))
                lobj_sales_form.ShowMeNow(Me, CInt(lst_arr(2)), lst_arr(3), lst_arr(0), CInt(lst_arr(1)), 0)
            Case "3"
                Dim lobj_sales_form As New GARRETRA.Retail.Salesfrm(service_fetch.GetConnectedDatabaseName _
                                      , gblCompanyID, gblACYear, gblUserID, CInt(lst_arr(4)))
                lobj_sales_form.XShow(Me, lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0))
            Case "6"
                Dim lobj As New GARRETRA.Corporate.SalesInvoice(service_fetch.GetConnectedDatabaseName, gblCompanyID, gblACYear, gblUserID, CInt(lst_arr(4)), CInt(lst_arr(7)))
                lobj.ShowGUI(Me, lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0), False)
            Case "7"
                ' This case passes only field 2 to the constructor, and Integer.Parse throws on a
                ' blank or non-integer value.
                Dim obj_millregister As New sales.XtraMillGP(service_fetch.GetConnectedDatabaseName, gblCompanyID, Integer.Parse(lst_arr(2)))
                obj_millregister.XShow(Me)
            ' Any entry type without its own case, for example "4" or "5", produces only this
            ' message and opens no form.
            Case Else
                MessageBox.Show("Check the Menu Master entries of this Menu.", _
                   My.Application.Info.Title, _
                   MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Select
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the receipt form for entry types "0", "1", "2" or "5". There is no Case Else, so any
    ''' other type silently opens nothing and only the cursor is reset.
    ''' </summary>
    Public Sub RecceiptsDropDownMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim lst_arr() As String = sender.Tag.ToString.Split(";")
        Select Case lst_arr(5)
            Case "0"
                Dim receiptdtl As New GARRETRA.Transactions.xtraReceiptDetail(service_fetch.GetConnectedDatabaseName, gblACYear, gblUserID)
                ' CInt(Val(...)) turns a blank or non-numeric field into 0 instead of throwing,
                ' unlike the Integer.Parse calls in cases "1" and "2".
                receiptdtl.xShow(Me, gblCompanyID, CInt(Val(lst_arr(2))), 0)
            Case "1"
                Dim obj_receipt_form As New GARRETRA.Transactions.ReceiptShortForm(Me, service_fetch.GetConnectedDatabaseName _
                                                        , gblCompanyID, gblACYear, gblUserID)
                obj_receipt_form.ShowForNew(Integer.Parse(lst_arr(2)), Integer.Parse(lst_arr(1)), lst_arr(0), lst_arr(3))
            Case "2"
                Dim obj_receipt_form As New GARRETRA.AO.mrecform(service_fetch.GetConnectedDatabaseName _
                                        , gblCompanyID, gblACYear, gblUserID)
                obj_receipt_form.ShowMeNow(Me, Integer.Parse(lst_arr(2)), lst_arr(3), lst_arr(0), Integer.Parse(lst_arr(1)), 0)
            Case "5"
                Dim receiptdtl As New GARRETRA.Transactions.xtraSchoolReceipt(service_fetch.GetConnectedDatabaseName)
                receiptdtl.xShow(Me, gblCompanyID, CInt(Val(lst_arr(2))), gblACYear, gblUserID)
        End Select
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the payment form for entry types "0", "1", "2" or "99". Other types do nothing.
    ''' </summary>
    Public Sub PaymentDropDownMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim lst_arr() As String = sender.Tag.ToString.Split(";")
        Select Case lst_arr(5)
            Case "0"
                Dim paymentdtl As New GARRETRA.Transactions.xtraPaymentDetail(service_fetch.GetConnectedDatabaseName, gblACYear, gblUserID)
                paymentdtl.xShow(Me, gblCompanyID, CInt(Val(lst_arr(2))), 0)
            Case "1"
                Dim lclsfunc As New GARRETRA.Common.comfunc
                ' The comfunc check decides between two payment forms. Both take the same
                ' constructor and ShowForNew arguments, so only the form class differs.
                If lclsfunc.IsNFTCEnabled(mysql_conn) = False Then
                    Dim obj_payment_form As New GARRETRA.Transactions.PaymentVoucherForm(Me, service_fetch.GetConnectedDatabaseName _
                                                        , gblCompanyID, gblACYear, gblUserID)
                    obj_payment_form.ShowForNew(Integer.Parse(lst_arr(2)), Integer.Parse(lst_arr(1)), lst_arr(0), lst_arr(3))
                Else
                    Dim obj_payment_form As New GARRETRA.Transactions.paymentnftc(Me, service_fetch.GetConnectedDatabaseName _
                                        , gblCompanyID, gblACYear, gblUserID)
                    obj_payment_form.ShowForNew(Integer.Parse(lst_arr(2)), Integer.Parse(lst_arr(1)), lst_arr(0), lst_arr(3))
                End If
                ' Drops the local reference to the helper once the form has been shown.
                lclsfunc = Nothing
            Case "2"
                Dim obj_payment_form As New GARRETRA.AO.mpayform(service_fetch.GetConnectedDatabaseName _
                                       , gblCompanyID, gblACYear, gblUserID)
                obj_payment_form.ShowMeNow(Me, Integer.Parse(lst_arr(2)), lst_arr(3), lst_arr(0), Integer.Parse(lst_arr(1)), 0)
            Case "99"
                ' Type "99" opens an import form rather than an entry form, and it uses no Tag
                ' fields beyond the selector.
                Dim obj_XtraImportPayNITC As New GARRETRA.Data.XtraImpPayXLNITC(service_fetch.GetConnectedDatabaseName)
                obj_XtraImportPayNITC.XShowMe(Me, gblUserID, gblACYear)
        End Select
       
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Ignores the entry type and always opens the journal form. Only Tag fields 2 and 3 are read,
    ''' so the Tag needs at least four fields.
    ''' </summary>
    Public Sub JournalDropDownMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim lst_arr() As String = sender.Tag.ToString.Split(";")
        Dim journal As New GARRETRA.Transactions.formOJournal(service_fetch.GetConnectedDatabaseName)
        ' SecondCompany is set before ShowMeNow so that the form is shown with it already False.
        journal.SecondCompany = False
        journal.ShowMeNow(Me, gblCompanyID, gblUserID, gblACYear, Integer.Parse(lst_arr(2)), lst_arr(3), 0)
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Field 8 overrides the entry type. When Val(field 8) is non-zero, the taka return form opens
    ''' and the method exits before field 5 is examined. For example, field 8 = "3" opens
    ''' pReturnTaka. Field 8 = "0", blank or non-numeric gives Val 0 and falls through to the
    ''' Select.
    ''' </summary>
    Public Sub PurchaseRetrunDropDownMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim lst_arr() As String = sender.Tag.ToString.Split(";")
        If Val(lst_arr(8)) <> 0 Then
            Dim obj_purchreturn_form As New purchreturn.pReturnTaka(Me, service_fetch.GetConnectedDatabaseName _
                                        , gblCompanyID, gblACYear, gblUserID, CInt(lst_arr(4)))
            obj_purchreturn_form.ShowMeNow(lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0), CInt(lst_arr(8)), CInt(lst_arr(7)), 0)
            ' The early exit skips the cursor reset at the end of the method, so the cursor is
            ' reset here as well.
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Select Case lst_arr(5)
            Case "0"
                ' Unlike the debit-note handler, this call passes 0 instead of gblUserID and
                ' forwards field 7 as the last constructor argument.
                Dim obj_purchreturn_form As New purchreturn.purchreturnfrm(Me, service_fetch.GetConnectedDatabaseName _
                                        , gblCompanyID, gblACYear, 0, CInt(lst_arr(4)), CInt(lst_arr(7)))
                obj_purchreturn_form.ShowMeNow(lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0))
            ' Type "1" has no form of its own here. The user is told to change the menu's entry
            ' type instead.
            Case "1"
                MessageBox.Show("Change Entry Type in Menu Point to DEFAULT/ACCOUNT ONLY", _
                   My.Application.Info.Title, _
                   MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case "2"
                Dim obj_purchreturn_form As New GARRETRA.AO.mprform(service_fetch.GetConnectedDatabaseName _
                                      , gblCompanyID, gblACYear, gblUserID, CInt(lst_arr(4)))
                obj_purchreturn_form.ShowMeNow(Me, CInt(lst_arr(2)), lst_arr(3), lst_arr(0), CInt(lst_arr(1)), 0)
            Case "3"
                Dim obj_purchreturn_form As New GARRETRA.Retail.pretrnfrm(service_fetch.GetConnectedDatabaseName _
                                       , gblCompanyID, gblACYear, gblUserID, CInt(lst_arr(4)))
                obj_purchreturn_form.XShow(Me, lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0))

        End Select

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Same dispatch as purchase returns but with no field-8 override. Type "1" shows a message,
    ''' and unlisted types open nothing.
    ''' </summary>
    Public Sub SalesRetrunDropDownMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim lst_arr() As String = sender.Tag.ToString.Split(";")
        Select Case lst_arr(5)
            Case "0"
                Dim obj_salereturn_form As New salereturn.salereturnfrm(Me, service_fetch.GetConnectedDatabaseName _
                                                        , gblCompanyID, gblACYear, gblUserID, CInt(lst_arr(4)))
                obj_salereturn_form.ShowMeNow(lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0))
            Case "1"
                MessageBox.Show("Change Entry Type in Menu Point to DEFAULT/ACCOUNT ONLY", _
                   My.Application.Info.Title, _
                   MessageBoxButtons.OK, MessageBoxIcon.Information)
            Case "2"
                Dim obj_salereturn_form As New GARRETRA.AO.msretrnform(service_fetch.GetConnectedDatabaseName _
                                                                         , gblCompanyID, gblACYear, gblUserID, CInt(lst_arr(4)))
                obj_salereturn_form.ShowMeNow(Me, CInt(lst_arr(2)), lst_arr(3), lst_arr(0), CInt(lst_arr(1)), 0)
            Case "3"
                Dim obj_salereturn_form As New GARRETRA.Retail.sretrnfrm(service_fetch.GetConnectedDatabaseName _
                                                                         , gblCompanyID, gblACYear, gblUserID, CInt(lst_arr(4)))
                obj_salereturn_form.XShow(Me, lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0))
        End Select
        
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Always opens the purchase-return form as a debit note, whatever the entry type. The last
    ''' constructor argument is fixed at 0, not taken from the Tag.
    ''' </summary>
    Public Sub DebitNoteDropDownMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim lst_arr() As String = sender.Tag.ToString.Split(";")
        Dim obj_debitnote_form As New purchreturn.purchreturnfrm(Me, service_fetch.GetConnectedDatabaseName _
                                                , gblCompanyID, gblACYear, gblUserID, CInt(lst_arr(4)), 0)
        obj_debitnote_form.ShowMeNow(lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0))
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Always opens the sale-return form with the same arguments as case "0" of
    ''' SalesRetrunDropDownMenu, so credit notes and that return type share one form.
    ''' </summary>
    Public Sub creditNoteDropDownMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim lstr_modulecode As String = "0"
        Dim lst_arr() As String = sender.Tag.ToString.Split(";")
        Dim obj_salereturn_form As New salereturn.salereturnfrm(Me, service_fetch.GetConnectedDatabaseName _
                                                , gblCompanyID, gblACYear, gblUserID, CInt(lst_arr(4)))
        obj_salereturn_form.ShowMeNow(lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0))
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Field 5 is not a selector here. It is passed to the order form's constructor as an integer,
    ''' so it must be numeric.
    ''' </summary>
    Public Sub PurchaseOrderDropDownMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim lst_arr() As String = sender.Tag.ToString.Split(";")
        Dim pordform As New GARRETRA.Orders.porderform( _
            Me, _
            service_fetch.GetConnectedDatabaseName, _
            gblCompanyID, gblACYear, gblUserID, _
            CInt(lst_arr(4)), CInt(lst_arr(5)))
        pordform.ShowMeNow(lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0))
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order: field 7 = "1" opens the catalog form, then field 6 = "1" opens
    ''' the standard order form, and only after both does field 5 select a form. For example, fields
    ''' 5/6/7 = "6"/"1"/"0" open sorderform, not the work order, because field 6 is checked first.
    ''' </summary>
    Public Sub SalesOrderDropDownMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim lst_arr() As String = sender.Tag.ToString.Split(";")
        If lst_arr(7) = "1" Then
            Dim fmain As New GARRETRA.Orders.saleordercatlog( _
                Me, service_fetch.GetConnectedDatabaseName, _
                gblCompanyID, gblACYear, gblUserID, _
                CInt(lst_arr(4)), CInt(lst_arr(7)))
            fmain.ShowMeNow(lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0), 0)
            ' Each early return resets the cursor itself because it leaves before the final reset.
            Me.Cursor = Cursors.Default
            Return
        End If
        If lst_arr(6) = "1" Then
            Dim sordform As New GARRETRA.Orders.sorderform( _
               Me, service_fetch.GetConnectedDatabaseName, _
               gblCompanyID, gblACYear, gblUserID, _
               CInt(lst_arr(4)), CInt(lst_arr(5)))
            ' Within this branch the IIf condition is the one just tested, so ShowMeNow receives
            ' True.
            sordform.ShowMeNow(lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0), IIf(lst_arr(6) = "1", True, False))
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        Select Case lst_arr(5)
            Case "4"
                Dim obj As New GARRETRA.Orders.SalesOrderEntryForm( _
                  Me, service_fetch.GetConnectedDatabaseName, _
                  gblCompanyID, gblACYear, gblUserID, _
                  CInt(lst_arr(4)), CInt(lst_arr(5)))
                obj.ShowMeNow(lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0))
            Case "6"
                Dim obj As New GARRETRA.Corporate.workorder(service_fetch.GetConnectedDatabaseName)
                obj.ShowGUI(Me, gblCompanyID, gblACYear, gblUserID, CInt(lst_arr(2)), CInt(lst_arr(1)))
            ' Reached only when neither flag is "1", for any entry type other than "4" or "6", so
            ' the same sorderform used above is opened here as the default.
            Case Else
                Dim sordform As New GARRETRA.Orders.sorderform( _
               Me, service_fetch.GetConnectedDatabaseName, _
               gblCompanyID, gblACYear, gblUserID, _
               CInt(lst_arr(4)), CInt(lst_arr(5)))
                sordform.ShowMeNow(lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0), IIf(lst_arr(6) = "1", True, False))
        End Select

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the packing-slip form. Fields 4 and 7 go to the constructor and fields 3, 1, 2 and 0
    ''' go to ShowMeNow.
    ''' </summary>
    Public Sub PackingSlipDropDownMenu(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim lst_arr() As String = sender.Tag.ToString.Split(";")
        Dim pkngform As New packingslip.packingslipfrm( _
           Me, service_fetch.GetConnectedDatabaseName, _
           gblCompanyID, gblACYear, gblUserID, _
           CInt(lst_arr(4)), CInt(lst_arr(7)))
        pkngform.ShowMeNow(lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0))
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Acts only on a right-button mouse event. It opens the menu-property editor with Tag field 2
    ''' and the global company ID.
    ''' </summary>
    Public Sub ActivateMenuProperty(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'Activate menu property
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' CType throws InvalidCastException if the handler is attached to anything that is not
            ' a ToolStripItem.
            Dim menuitem As Windows.Forms.ToolStripItem = CType(sender, System.Windows.Forms.ToolStripItem)
            Dim lstritmdetail() As String
            lstritmdetail = menuitem.Tag.ToString.Split(";")
            Me.Cursor = Cursors.WaitCursor
            Dim xobj_myform As New GARRETRA.Masters.XtraMenuProperty(service_fetch.GetConnectedDatabaseName)
            xobj_myform.XShow(Me, CInt(lstritmdetail(2)), gblCompanyID)
            Me.Cursor = Cursors.Default
        End If
    End Sub
    ''' <summary>
    ''' On right-click, asks for confirmation and deletes a saved report layout file whose location
    ''' is built from the item's Tag.
    ''' </summary>
    Public Sub DeleteReportItems(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ' A Tag of Nothing would make ToString throw, so items without a Tag are skipped.
            If Not IsNothing(sender.tag) Then
                Dim mnutool As ToolStripItem = CType(sender, ToolStripItem)
                ' Hides the strip that holds the item's owner before the confirmation dialog is
                ' shown.
                mnutool.OwnerItem.GetCurrentParent.Hide()
                Dim lst_arr() As String = sender.tag.ToString.Split(";")
                ' For example, fields 1 = "Reports" and 2 = "Invoice" give the path
                ' Reports\Invoice.repx.
                Dim Lstr_savepath As String = lst_arr(1) + "\" + lst_arr(2) + ".repx"
                If Lstr_savepath.Trim.Length > 0 Then
                    ' Button2 (No) is the default, so pressing Enter declines the deletion.
                    If MessageBox.Show("Are you sure you want to delete report format " + lst_arr(2).ToUpper + "?", _
                         My.Application.Info.Title, _
                         MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        ' File.Delete raises no error when the file does not exist, but it does
                        ' throw for an invalid path or a file that is locked or read-only.
                        File.Delete(Lstr_savepath)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the purchase form for every entry type. Field 5 is passed as an integer argument, not
    ''' used as a selector, and fields 5 to 7 must all be present.
    ''' </summary>
    Public Sub inv_Purchase_DropDown(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Cursor = Cursors.WaitCursor
        Dim lst_arr() As String = sender.Tag.ToString.Split(";")
        Dim obj_greyp_form As New GARRETRA.Purchases.greypfrm(Me, service_fetch.GetConnectedDatabaseName _
                                                , gblCompanyID, gblACYear, gblUserID, CInt(lst_arr(4)))
        obj_greyp_form.ShowMeNow(lst_arr(3), CInt(lst_arr(1)), CInt(lst_arr(2)), lst_arr(0), CInt(lst_arr(5)), lst_arr(7), CInt(lst_arr(6)))
        Me.Cursor = Cursors.Default
    End Sub
   
End Class
