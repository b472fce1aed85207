' Prints a purchase order and handles two input behaviours of the purchase-order form: a duplicate
' bill-number check when the bill box loses focus, and keyboard-driven broker selection. Printing
' runs from a print-options dialog to a preview form. That form gets the dialog's layout, copies,
' printer and preview choice, plus the form's company, net amount and transaction ID. The broker
' box keeps the chosen party name in Text and its ID in Tag, where a Tag of 0 means no broker.
Imports DevExpress.XtraEditors
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Common.Helpers
Partial Public Class xtraPurchOrder
    Inherits DevExpress.XtraEditors.XtraForm

    Structure AddLessCols
        Public SrNo As Integer
        Public Description As Integer
        Public PostInAC As Integer
        Public RateAmount As Integer
        Public OnAmount As Integer
        Public ALAmount As Integer
        Public Remarks As Integer
        Public OutPut As Integer
        Public TransID As Integer
        Public ACTransID As Integer
        Public Expression As Integer
        Public Behavior As Integer
        Public CalWithBill As Integer
        Public Kind As Integer
        Public SourceVal As Integer
        Public recpay_id As Integer
    End Structure
    Private Sub PrintCall(ByVal pbillid As Integer)
        Dim dtsets As New System.Data.DataTable()
        Dim Prview As Boolean = False
        Dim NoCopies As Integer = 0
        Dim BarCode_Value As String = ""
        Try
            ' A bill ID of 0 stops here, before the dialog opens; Finally still runs, disposing
            ' the table and resetting the cursor.
            If pbillid = 0 Then Return
            Cursor = Cursors.WaitCursor
            Using frm As New GARRETRA.Printing.printddialogfrm(Enumerations.PRINTMODEL.PURCHASEORDER, "")
                frm.ShowMeNow(Me.MdiParent, _MENUTYPE, _COMPANYID, _ACYEAR, Nothing)
                ' The preview form is built only when the dialog is confirmed.
                If frm.Cancelled = False Then
                    Dim frmprv As New GARRETRA.Printing.frmPreview(_Services.GetDBPrefix)
                    frmprv.BarCodeValue = ""
                    frmprv.CompanyID = _COMPANYID
                    frmprv.PrintPreview = frm.PrintPreview
                    frmprv.TransactionID = pbillid
                    frmprv.NetAmount = NET_AMOUNT
                    frmprv.ReportLayout = frm.ReportLayOut
                    frmprv.Copies = frm.Copies
                    frmprv.InvoiceCaption = "RETAIL INVOICE"
                    frmprv.PrinterName = frm.PrinterName
                    ' Whatever Print returns, control falls through to the cleanup in Finally.
                    If frmprv.Print(Me.MdiParent, Enumerations.PRINTMODEL.PURCHASEORDER, Enumerations.PRINTOPTION.NONE, _CONN, Nothing, "", 0, 0, 0, False, "btrans", False) Then

                    End If
                End If
            End Using
        Catch ex As Exception
            ' Any failure in the dialog or in printing is shown with the method name as a prefix
            ' instead of being rethrown.
            XtraMessageBox.Show("[PrintCall]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dtsets.Dispose()
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub TXT_BILNO_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TXT_BILNO.Leave
        ' The query matches the escaped bill text for the same supplier (its ID in
        ' TXT_SUPPLIER.Tag) and menu type. It excludes the record whose ID is in TXT_BILNO.Tag, so
        ' re-editing a bill does not match itself; Val turns an empty Tag into 0.
        If _Services.EntryExist("billmaster", "bill='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(TXT_BILNO.Text) & "' and mnuactransid=" & Val(TXT_SUPPLIER.Tag) & " and MenuType=" & _MENUTYPE & " and trnasid<>" & Val(TXT_BILNO.Tag), _CONN, False) > 0 Then
            ' Only a warning is shown; the focus change is not cancelled.
            XtraMessageBox.Show("Bill number already exist!", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
    End Sub
    Private Sub TXT_BROKER_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_BROKER.KeyPress
        Dim Lister As New xtraLister(_CONN, True)
        ' Uppercasing puts lower and upper case letters in the same 65–90 range, e.g. 'b' becomes
        ' 'B', code 66.
        Dim KeyAscii As Integer = Asc(e.KeyChar.ToString.ToUpper)
        Dim DT As DataTable
        ' A full stop (code 46) clears the broker, resets Tag to 0 and suppresses the keystroke.
        If KeyAscii = 46 Then e.Handled = True : TXT_BROKER.Text = "" : TXT_BROKER.Tag = 0 : Lister.Dispose() : Exit Sub
        If KeyAscii >= 65 And KeyAscii <= 90 Then
            e.Handled = True
            ' The typed character seeds the search among sundry creditors; a Nothing result keeps
            ' the previous broker.
            DT = Lister.xShow(Me.MdiParent, e.KeyChar, ACCOUNTTYPES.SUNDRYCREDITORS, 0, _COMPANYID, True, 0)
            If Not IsNothing(DT) Then
                ' Row 0 of the returned table holds the chosen party's name and ID.
                TXT_BROKER.Text = DT.Rows(0)("PARTY")
                TXT_BROKER.Tag = DT.Rows(0)("P_ID")
            End If
            Lister.Dispose()
            ' After a letter search, focus moves to the entry grid.
            flxEntry.Select() : flxEntry.Focus() : Exit Sub
        ElseIf KeyAscii = 32 Then
            e.Handled = True
            ' Space searches with the text already in the box.
            DT = Lister.xShow(Me.MdiParent, TXT_BROKER.Text, ACCOUNTTYPES.SUNDRYCREDITORS, 0, _COMPANYID, True, 0)
            If Not IsNothing(DT) Then
                TXT_BROKER.Text = DT.Rows(0)("PARTY")
                TXT_BROKER.Tag = DT.Rows(0)("P_ID")
            End If
            Lister.Dispose()
            flxEntry.Select() : flxEntry.Focus() : Exit Sub
        ElseIf KeyAscii = 13 Then
            ' Enter opens the list only while no broker is chosen (Tag 0); with a broker set it
            ' just moves focus to the grid.
            If Val(TXT_BROKER.Tag) = 0 Then
                e.Handled = True
                DT = Lister.xShow(Me.MdiParent, TXT_BROKER.Text, ACCOUNTTYPES.SUNDRYCREDITORS, 0, _COMPANYID, True, 0)
                If Not IsNothing(DT) Then
                    TXT_BROKER.Text = DT.Rows(0)("PARTY")
                    TXT_BROKER.Tag = DT.Rows(0)("P_ID")
                End If
            End If
            Lister.Dispose()
            flxEntry.Select() : flxEntry.Focus() : Exit Sub
        End If
        ' Other keys pass through unhandled, and the lister created at the start is disposed here.
        Lister.Dispose()
    End Sub
End Class
