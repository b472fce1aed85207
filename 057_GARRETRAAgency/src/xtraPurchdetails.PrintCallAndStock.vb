' Prints a saved purchase bill, checks that a bill number is unique, lets the user pick a broker
' and an order from lister dialogs, loads a chosen order's lines into the entry grid, and compares
' the grid's stock with what is left on the linked order. Text boxes carry the selected record ids
' in their Tag, and Val turns a blank Tag into 0, which the code reads as "not chosen". In
' flxEntry, row 0 is the header and data starts at row 1, so every loop here runs from 1 to
' Rows.Count - 1. Order lines flow from the order lister through SetEntryData into the grid.
' ClearStock then reads the grid's PUR_BILL_ID and STOCK columns back to decide the order's
' takacleared flag.
Imports System.ComponentModel
Imports GARRETRA.Common
Imports GARRETRA.Core.Configuration
Imports GARRETRA.Listers
Imports GARRETRA.Listers.Products
Imports GARRETRA.Printing
Partial Public Class xtraPurchdetails
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' TXT_BILNO.Tag holds the saved bill id, so an unsaved bill passes 0 and PrintCall returns
    ''' without printing.
    ''' </summary>
    Private Sub BTN_PRINT_Click(sender As Object, e As EventArgs) Handles BTN_PRINT.Click
        Call PrintCall(Val(TXT_BILNO.Tag))
    End Sub
    ''' <summary>
    ''' After the print dialog is confirmed, its preview flag, layout, copies and printer are copied
    ''' onto a frmPreview, which prints this bill id as a purchase invoice.
    ''' </summary>
    Private Sub PrintCall(ByVal pbillid As Integer)
        Dim Dt As New DataTable
        Dim PrintPrev As Boolean = False
        Dim Prn As Integer = 0
        Dim Prnname As String = ""


        Try
            If pbillid = 0 Then
                Exit Sub
            End If
            ' The Finally block restores the default cursor whether printing succeeds, fails or is
            ' cancelled.
            Cursor = Cursors.WaitCursor
            Using ob As New printddialogfrm(Enumerations.PRINTMODEL.PURCHASEINVOICE, "")
                ob.ShowMeNow(MdiParent, _MENUTYPE, _COMPANYID, _ACYEAR, Nothing)
                ' A cancelled dialog ends the method with nothing printed.
                If ob.Cancelled = False Then
                    Dim PRINTFRM As New GARRETRA.Printing.frmPreview(_Services.GetDBPrefix)
                    PRINTFRM.BarCodeValue = ""
                    PRINTFRM.CompanyID = _COMPANYID
                    PRINTFRM.PrintPreview = ob.PrintPreview
                    PRINTFRM.TransactionID = pbillid
                    PRINTFRM.NetAmount = NET_AMOUNT
                    PRINTFRM.ReportLayout = ob.ReportLayOut
                    PRINTFRM.Copies = ob.Copies
                    PRINTFRM.InvoiceCaption = "INVOICE"
                    PRINTFRM.PrinterName = ob.PrinterName
                    PRINTFRM.ChallanNumbers = " "
                    If PRINTFRM.Print(MdiParent, Enumerations.PRINTMODEL.PURCHASEINVOICE, -1, _CONN, Nothing, "", 0, 0, 0, False, "btrans", False) Then

                    End If
                End If
            End Using
        Catch ex As Exception
            ' Errors are shown with the method name in brackets so the failing step can be
            ' identified.
            DevExpress.XtraEditors.XtraMessageBox.Show("[PrintCall]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Dt.Dispose()
            Me.Cursor = Cursors.Default
        End Try

    End Sub
    Private Sub TXT_BILNO_Leave(sender As Object, e As EventArgs) Handles TXT_BILNO.Leave
        ' A number counts as a duplicate only for the same supplier and menu type, and the bill's
        ' own id is excluded so that re-saving an edited bill does not clash with itself.
        ' Backslashes and quotes are doubled before they go into the SQL literal, so O'K\1 becomes
        ' O''K\\1. The warning does not keep focus in the box.
        If _Services.EntryExist("billmaster", "bill='" & Replace(Replace(TXT_BILNO.Text, "\", "\\"), "'", "''") & "' and mnuactransid=" & Val(TXT_SUPPLIER.Tag) & " and MenuType=" & _MENUTYPE & " and trnasid<>" & Val(TXT_BILNO.Tag), _CONN, False) > 0 Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Bill number already exist!", My.Application.Info.Title & " - Validation", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
    End Sub
    ''' <summary>
    ''' The lister is disposed in every branch because a new one is created on each keypress.
    ''' </summary>
    Private Sub TXT_BROKER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_BROKER.KeyPress
        Dim faclister As xtraLister = New xtraLister(_CONN, True)
        Dim Dt As DataTable
        ' Upper-casing the character lets lower-case letters fall into the 65 to 90 range too.
        Dim chrAsc As Integer = Asc(e.KeyChar.ToString.ToUpper)
        Select Case chrAsc
            ' A period clears the broker name and sets its id to 0, and the key is swallowed.
            Case 46
                e.Handled = True
                TXT_BROKER.Text = ""
                TXT_BROKER.Tag = 0
                faclister.Dispose()

            Case 65 To 90
                e.Handled = True
                ' The typed letter seeds the lister search. If the lister returns Nothing, the
                ' previous broker is kept. Otherwise the first returned row supplies the name and
                ' the id.
                Dt = faclister.xShow(Me.MdiParent, e.KeyChar, Enumerations.ACCOUNTTYPES.BROKER, 0, _COMPANYID, True, 0)

                If Not IsNothing(Dt) Then
                    TXT_BROKER.Text = Dt.Rows(0)("PARTY")
                    TXT_BROKER.Tag = Dt.Rows(0)("P_ID")
                End If
                faclister.Dispose()
                flxEntry.Select()
                flxEntry.Focus()
            Case 32  ' space bar
                e.Handled = True
                ' Space reopens the lister using the text already in the box as the search.
                Dt = faclister.xShow(Me.MdiParent, TXT_BROKER.Text, Enumerations.ACCOUNTTYPES.BROKER, 0, _COMPANYID, True, 0)
                If Not IsNothing(Dt) Then
                    TXT_BROKER.Text = Dt.Rows(0)("PARTY")
                    TXT_BROKER.Tag = Dt.Rows(0)("P_ID")
                End If
                faclister.Dispose()
                flxEntry.Select()
                flxEntry.Focus()
            ' Enter opens the lister only when no broker id is set yet. Either way, focus moves on
            ' to the grid.
            Case 13
                If Val(TXT_BROKER.Tag) = 0 Then
                    e.Handled = True
                    Dt = faclister.xShow(Me.MdiParent, TXT_BROKER.Text, Enumerations.ACCOUNTTYPES.BROKER, 0, _COMPANYID, True, 0)
                    If Not IsNothing(Dt) Then
                        TXT_BROKER.Text = Dt.Rows(0)("PARTY")
                        TXT_BROKER.Tag = Dt.Rows(0)("P_ID")
                    End If
                End If
                faclister.Dispose()
                flxEntry.Select()
                flxEntry.Focus()
            ' Any other key reaches the text box unchanged.
            Case Else
                faclister.Dispose()
        End Select
    End Sub
    ''' <summary>
    ''' Only Enter is handled here. The order lister is filtered by the current supplier, customer,
    ''' entry pad and bill.
    ''' </summary>
    Private Sub TXT_ORDER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_ORDER.KeyPress
        Dim Dt As New DataTable
        Dim chrAsc As Integer = Asc(e.KeyChar)
        Select Case chrAsc
            Case 13

                ' Only a config value of 1 enables the lister. Any other value just tabs to the
                ' next control.
                If _CONFIG.GetTagValue(Enumerations.ConfigTags.ORDER_LISTER, _CONN, 0) = 1 Then
                    Dim ordList As New xtraAGOrdrLister
                    ordList.SUPPLIERID = Val(TXT_SUPPLIER.Tag)
                    ordList.CUSTOMERID = Val(TXT_CUSTOMER.Tag)
                    ordList.ENTRYPADID = _EPTID
                    ordList.CURRENTBILLID = Val(TXT_BILNO.Tag)
                    Dt = ordList.xShow(MdiParent, _COMPANYID, TXT_ORDER.Text, _CONN)
                    If Not IsNothing(Dt) Then
                        If Dt.Rows.Count > 0 Then
                            ' No Tab is sent on this path because SetEntryData moves focus to the
                            ' broker box itself.
                            SetEntryData(Dt)
                        Else
                            SendKeys.Send("{TAB}")
                        End If
                    Else
                        SendKeys.Send("{TAB}")
                    End If
                Else
                    SendKeys.Send("{TAB}")
                End If

        End Select
    End Sub
    ''' <summary>
    ''' The grid is resized to one header row plus one row per order line, which replaces any
    ''' earlier rows. For example, 3 lines give Rows.Count 4 with data in rows 1 to 3. Each row's
    ''' formulas are evaluated before the serial numbers are rewritten.
    ''' </summary>
    Private Sub SetEntryData(ByVal dTable As DataTable)
        Dim TRow As Integer = 0
        Try
            With flxEntry
                .Rows.Count = dTable.Rows.Count + 1
                .BeginUpdate()
                For Each ROW As DataRow In dTable.Rows
                    TRow += 1
                    ' The order text box takes the BNO of the first line only.
                    If TRow = 1 Then
                        TXT_ORDER.Text = ROW("BNO")
                    End If
                    For Each col As DataColumn In dTable.Columns
                        ' Result columns that have no grid column of the same name are skipped.
                        If SearchColumns(col.ColumnName) Then
                            .Item(TRow, col.ColumnName) = ROW(col.ColumnName)
                        End If
                    Next
                    EvaluatateFormulaAndTotals(TRow)
                Next
                SetSerials(flxEntry)
                TXT_BROKER.SelectAll()
                TXT_BROKER.Focus()
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetEntryData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' EndUpdate sits in Finally so the grid resumes painting even if copying fails part
            ' way.
            flxEntry.EndUpdate()
        End Try

    End Sub
    ''' <summary>
    ''' Names are compared trimmed and upper-cased, so "Stock " matches "STOCK". The search stops at
    ''' the first match.
    ''' </summary>
    Private Function SearchColumns(ByVal fldName As String) As Boolean
        Dim Result As Boolean = False
        For m As Integer = 0 To flxEntry.Cols.Count - 1
            If flxEntry.Cols(m).Name.ToUpper.Trim = fldName.Trim.ToUpper Then
                Result = True
                Exit For
            End If
        Next
        Return Result
    End Function
    Private Sub SetSerials(ByVal flx As C1.Win.C1FlexGrid.C1FlexGrid)
        With flx
            For ctr As Integer = 1 To .Rows.Count - 1
                ' Serials are three-digit and one-based. Row 1 gets "001" and row 12 gets "012".
                .Item(ctr, "SRNO") = Format(ctr, "000")
            Next
        End With
    End Sub
    ''' <summary>
    ''' The linked order comes from PUR_BILL_ID in grid row 1, and an id of 0 returns True with no
    ''' query. The remaining stock is the order's ctrans stock, minus the stock other bills have
    ''' used, minus this grid's total. For example, 100 - 60 - 40 = 0 triggers the prompts, while
    ''' 100 - 60 - 30 = 10 resets takacleared to '0' and returns True. Answering No to the first
    ''' prompt returns False and updates nothing.
    ''' </summary>
    Private Function ClearStock(ByVal billid As Integer) As Boolean
        Dim result As Boolean = False
        Dim ORDERID As Integer = Val(flxEntry.GetDataDisplay(1, "PUR_BILL_ID"))
        Dim SqlQuery As String = ""
        Dim Dt As New DataTable
        Dim PurchStock As Double = 0
        ' GetStockTotal reports its own errors and returns whatever it summed so far.
        Dim EnterdStock As Double = GetStockTotal()
        Try
            If ORDERID = 0 Then
                result = True
                Return result
            End If
            ' The subquery leaves out btrans rows of this bill, so its previously saved stock is
            ' not counted again alongside the grid total. The MenuType filter limits the match to
            ' bills of type 100001.
            SqlQuery = "select IFNULL(SUM(ctrans.STOCK),0)-IFNULL(tble.stock,0) AS STOCK" _
                        & " from billmaster left join ctrans on (ctrans.BILLTRANSID=billmaster.TrnasID)" _
                        & " left join accountmaster SUPP ON (SUPP.TrnasID=BILLMASTER.mnuAcTransID)" _
                        & " left join accountmaster CUST ON (CUST.TrnasID=BILLMASTER.AcTrnasID)" _
                        & " left join (select sum(btrans.STOCK) as stock,btrans.PUR_BILL_ID from btrans where (btrans.billtransid<>" & billid & ")" _
                        & " group by btrans.PUR_BILL_ID) tble on (billmaster.TrnasID=tble.PUR_BILL_ID)" _
                        & " where (billmaster.MenuType=100001) and (billmaster.TrnasID=" & ORDERID & ")" _
                        & " group by billmaster.TrnasID;"
            Dt = _COMNFUNC.GetData(SqlQuery, _CONN, False)
            ' With no row returned, PurchStock stays 0, so any entered stock leads to the prompt.
            If Dt.Rows.Count > 0 Then
                PurchStock = Val(Dt.Rows(0)("STOCK"))
            End If
            PurchStock = PurchStock - EnterdStock
            If PurchStock <= 0 Then
                If DevExpress.XtraEditors.XtraMessageBox.Show("There is no stock or less stock in selected Order" & vbCrLf & "Do you want to save this Voucher?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    result = True
                    If DevExpress.XtraEditors.XtraMessageBox.Show("Do you want to clear the selected Order?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        SqlQuery = "update billmaster set takacleared='1' where (TrnasID=" & ORDERID & "); commit;"
                    Else
                        SqlQuery = "update billmaster set takacleared='0' where (TrnasID=" & ORDERID & "); commit;"
                    End If
                    _Services.ExecuteQuery(SqlQuery, True, _CONN)
                End If
            Else
                result = True
                SqlQuery = "update billmaster set takacleared='0' where (TrnasID=" & ORDERID & "); commit;"
                _Services.ExecuteQuery(SqlQuery, True, _CONN)
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ClearStock]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Dt.Dispose()
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Absolute values are summed, so a row with -5 adds 5. Non-numeric cells count as 0.
    ''' </summary>
    Private Function GetStockTotal() As Double
        Dim GrandStock As Double = 0
        Try
            With flxEntry
                For RW As Integer = 1 To .Rows.Count - 1
                    GrandStock += Math.Abs(Val(.GetDataDisplay(RW, "STOCK")))
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetStockTotal]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return GrandStock
    End Function
    ''' <summary>
    ''' Static add/less rows are filled only for new entries and only when AUTO_ADD_LESS is on. The
    ''' net amount is recalculated only when SetStaticALData reports True.
    ''' </summary>
    Private Sub FLXADDLESS_Enter(sender As Object, e As EventArgs) Handles FLXADDLESS.Enter
        If _EDITMODE = True Then Exit Sub
        If AUTO_ADD_LESS = False Then
            Exit Sub
        End If
        If _COMNFUNC.SetStaticALData(FLXADDLESS, flxEntry, _MENUTYPE, Val(TXT_CUSTOMER.Tag),
                           GetGrossAmt(), _COMPANYID, _ACYEAR, TXT_CUSTOMER.Text,
                           GetTotalPcs(), _CONN, False, 0, NET_AMOUNT, "", False, True) Then
            CalculateNETAmount(True)
        End If

    End Sub
    ''' <summary>
    ''' Every data row's amount is summed, including rows with no description. Blank cells add 0.
    ''' </summary>
    Private Function GetGrossAmt() As Double
        Dim result As Double = 0
        Dim FldName As String
        FldName = "amount"
        With flxEntry
            For RW As Integer = 1 To .Rows.Count - 1
                result += Val(.GetDataDisplay(RW, FldName))
            Next
        End With
        Return result
    End Function
    ''' <summary>
    ''' If FindColumn finds no pcs column, the result is 0. Only rows with a non-blank DESC1
    ''' contribute pieces.
    ''' </summary>
    Private Function GetTotalPcs() As Double
        Dim result As Double = 0
        Try
            Dim Col As Integer = FindColumn("pcs")
            If Col >= 0 Then
                With flxEntry
                    For rowct As Integer = 1 To .Rows.Count - 1
                        'get Desc 
                        If .GetDataDisplay(rowct, "DESC1").Trim.Length > 0 Then
                            result += Val(.GetDataDisplay(rowct, "pcs"))
                        End If
                    Next
                End With
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetTotalPcs]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return result
    End Function
    Public Structure AddLessCols
        Dim SrNo As Integer
        Dim Description As Integer
        Dim PostInAC As Integer
        Dim RateAmount As Integer
        Dim OnAmount As Integer
        Dim ALAmount As Integer
        Dim Remarks As Integer
        Dim OutPut As Integer
        Dim TransID As Integer
        Dim ACTransID As Integer
        Dim Expression As Integer
        Dim Behavior As Integer
        Dim CalWithBill As Integer
        Dim Kind As Integer
        Dim SourceVal As Integer
        Dim recpay_id As Integer
    End Structure
End Class
