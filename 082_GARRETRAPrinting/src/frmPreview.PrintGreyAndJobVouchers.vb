' Builds and prints DevExpress reports for grey purchase bills and returns, cutting vouchers,
' multi-journal vouchers, job invoices and a receipt-style voucher, and reshapes agent payment
' voucher rows into side-by-side debit and credit columns. Each print method follows the same
' order: create the report, fill a DataSet through GetData using the form's shared _ID and the
' given connection, then either load a saved layout from a Reports subfolder or build bands in
' code. It then sets the printer, binds the data, attaches the report's printing system to pCtrl
' and creates the document. Depending on _SHOWPREVIEW, the form then shows itself as an MDI child
' of the passed form or prints directly. Errors are shown in a message box and returned as False,
' except in ArrangeAgPayVherData, which shows the error and then rethrows it.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

Partial Public Class frmPreview
  Inherits DevExpress.XtraEditors.XtraForm

  ''' <summary>
  ''' Day counts for bill rows in ArrangeAgPayVherData are measured up to this date. A bill dated
  ''' ten days before it gives "10", and a bill dated after it gives a negative count.
  ''' </summary>
  Private _AG_PAY_DATE As Date
  ''' <summary>
  ''' PrintMultiJournalVoucher sets this and keeps it on the form, so the report is still referenced
  ''' while the preview shows its printing system.
  ''' </summary>
  Private _MLTIJRNLVH As MLTIJRNLVH


  ''' <summary>
  ''' Puts debit rows (DrAmount &gt; 0) and credit rows (CrAmount &gt; 0), each sorted by srno, side
  ''' by side. The n-th credit fills the credit columns of the n-th debit row, and extra credits get
  ''' new rows with blank debit columns. For example, 3 debits and 5 credits give 5 rows: rows 0 to
  ''' 2 carry both sides and rows 3 and 4 carry only credit. With 5 debits and 3 credits, rows 3 and
  ''' 4 keep the default empty credit fields.
  ''' </summary>
  Private Function ArrangeAgPayVherData(ByVal pMasterTble As DataTable, ByVal payvhid As Integer, mysqlconn As MySqlConnection) As DataTable
    Dim returntable As New DataTable("AGPAYVHER")
    Dim rows() As DataRow, masterRow As DataRow
    Dim validrow As Integer
    Try
      Try

        ' Only source columns whose names contain an underscore are copied into the schema. The
        ' last loop fills these columns from the first source row, so each output row carries the
        ' same value in them.
        For Each dColumn As DataColumn In pMasterTble.Columns
          If dColumn.ColumnName.Contains("_") Then
            returntable.Columns.Add(dColumn.ColumnName, dColumn.DataType)
          End If

        Next

        ' The defaults ("" or 0) are what a row shows on the side it has no entry for, for example
        ' the debit columns of a credit-only row.
        returntable.Columns.Add("DRBILDT", GetType(String)).DefaultValue = ""
        returntable.Columns.Add("DRBILL", GetType(String)).DefaultValue = ""
        returntable.Columns.Add("DRTYPE", GetType(String)).DefaultValue = ""
        returntable.Columns.Add("DRTYPEID", GetType(Integer)).DefaultValue = 0
        returntable.Columns.Add("DRREMARKS", GetType(String)).DefaultValue = ""
        returntable.Columns.Add("DRRATE", GetType(Double)).DefaultValue = 0
        returntable.Columns.Add("DRONAMT", GetType(Double)).DefaultValue = 0
        returntable.Columns.Add("DRAMT", GetType(Double)).DefaultValue = 0
        returntable.Columns.Add("DRALAMT", GetType(Double)).DefaultValue = 0
        returntable.Columns.Add("DRBDAYS", GetType(String)).DefaultValue = ""

        returntable.Columns.Add("CRBILDT", GetType(String)).DefaultValue = ""
        returntable.Columns.Add("CRBILL", GetType(String)).DefaultValue = ""
        returntable.Columns.Add("CRTYPE", GetType(String)).DefaultValue = ""
        returntable.Columns.Add("CRTYPEID", GetType(Integer)).DefaultValue = 0
        returntable.Columns.Add("CRREMARKS", GetType(String)).DefaultValue = ""
        returntable.Columns.Add("CRRATE", GetType(Double)).DefaultValue = 0
        returntable.Columns.Add("CRONAMT", GetType(Double)).DefaultValue = 0
        returntable.Columns.Add("CRAMT", GetType(Double)).DefaultValue = 0
        returntable.Columns.Add("CRALAMT", GetType(Double)).DefaultValue = 0
        returntable.Columns.Add("CRRATESYMBOL", GetType(String)).DefaultValue = ""
        returntable.Columns.Add("COMMI_AMT", GetType(String)).DefaultValue = ""
        returntable.Columns.Add("COMMI_TICK", GetType(String)).DefaultValue = ""
        returntable.Columns.Add("COMMI_ON_AMT", GetType(Double)).DefaultValue = 0
        returntable.Columns.Add("COMMI_PERC", GetType(Double)).DefaultValue = 0

        rows = pMasterTble.Select("DrAmount>0", "srno")
        For index As Integer = 0 To rows.Length - 1
          masterRow = returntable.NewRow
          ' Date.Parse reads the text in the current culture, and the output is always dd/MM/yyyy
          ' text. A value that cannot be parsed throws, and the Catch below handles it.
          masterRow("DRBILDT") = Date.Parse(CStr(rows(index)("BillOrChqDate"))).ToString("dd/MM/yyyy")
          If rows(index)("TypeItem").ToString.ToUpper = "SELECT BILL" Then
            ' DateDiff counts whole days from the bill date to _AG_PAY_DATE. Only items whose
            ' upper-cased TypeItem is "SELECT BILL" get a count, and other items get a single
            ' space.
            masterRow("DRBDAYS") = DateDiff(DateInterval.Day, Date.Parse(CStr(rows(index)("BillOrChqDate"))), _AG_PAY_DATE).ToString
          Else
            masterRow("DRBDAYS") = " "
          End If

          masterRow("DRBILL") = rows(index)("BillOrCheqNo")
          ' This comparison is not upper-cased, unlike the day-count check, so only the exact text
          ' "SELECT BILL" is shown as "BILL". Any other value passes through as it is.
          masterRow("DRTYPE") = IIf(rows(index)("TypeItem") = "SELECT BILL", "BILL", rows(index)("TypeItem"))
          masterRow("DRTYPEID") = rows(index)("TypeID")
          masterRow("DRREMARKS") = rows(index)("Remarks")
          masterRow("DRRATE") = rows(index)("SDorRateAmt")
          masterRow("DRONAMT") = rows(index)("IntPerOrOnAmt")
          masterRow("DRAMT") = rows(index)("DrAmount")
          masterRow("DRALAMT") = rows(index)("ALAmount")
          ' COMM_AMT goes into a String column, so the value is stored as text.
          masterRow("COMMI_AMT") = rows(index)("COMM_AMT")
          masterRow("COMMI_TICK") = " "
          masterRow("COMMI_ON_AMT") = rows(index)("COMM_ON_AMT")
          masterRow("COMMI_PERC") = rows(index)("COMM_PERC")

          returntable.Rows.Add(masterRow)
        Next

        rows = pMasterTble.Select("CrAmount>0", "srno")
        ' The debit row count is taken before the credit loop adds rows. index < validrow
        ' therefore tells whether a debit row already exists at that position for the credit to
        ' share.
        validrow = returntable.Rows.Count
        For index As Integer = 0 To rows.Length - 1


          ' There is no debit row at this position, so a new credit-only row is added and its
          ' debit columns keep their defaults.
          If Not index < validrow Then

            masterRow = returntable.NewRow
            masterRow("CRBILDT") = Date.Parse(CStr(rows(index)("BillOrChqDate"))).ToString("dd/MM/yyyy")
            masterRow("CRBILL") = rows(index)("BillOrCheqNo")
            masterRow("CRTYPE") = rows(index)("TypeItem")
            masterRow("CRTYPEID") = rows(index)("TypeID")
            masterRow("CRREMARKS") = rows(index)("Remarks")
            masterRow("CRRATE") = rows(index)("SDorRateAmt")
            masterRow("CRONAMT") = rows(index)("IntPerOrOnAmt")
            masterRow("CRAMT") = rows(index)("CrAmount")
            masterRow("CRALAMT") = rows(index)("ALAmount")
            masterRow("COMMI_AMT") = rows(index)("COMM_AMT")
            masterRow("COMMI_TICK") = " "
            masterRow("COMMI_ON_AMT") = rows(index)("COMM_ON_AMT")
            masterRow("COMMI_PERC") = rows(index)("COMM_PERC")

            ' The "PERCENTAGE" check ignores case. When it matches, a "%" is printed beside the
            ' credit rate; otherwise the symbol is empty.
            If rows(index)("ALKind").ToString.ToUpper = "PERCENTAGE" Then
              masterRow("CRRATESYMBOL") = "%"
            Else
              masterRow("CRRATESYMBOL") = ""
            End If
            returntable.Rows.Add(masterRow)

          Else

            ' The credit goes onto the existing debit row at the same position. The commission
            ' columns on that row are overwritten with the credit row's values.
            returntable.Rows(index)("CRBILDT") = Date.Parse(CStr(rows(index)("BillOrChqDate"))).ToString("dd/MM/yyyy")
            returntable.Rows(index)("CRBILL") = rows(index)("BillOrCheqNo")
            returntable.Rows(index)("CRTYPE") = rows(index)("TypeItem")
            returntable.Rows(index)("CRTYPEID") = rows(index)("TypeID")
            returntable.Rows(index)("CRREMARKS") = rows(index)("Remarks")
            returntable.Rows(index)("CRRATE") = rows(index)("SDorRateAmt")
            returntable.Rows(index)("CRONAMT") = rows(index)("IntPerOrOnAmt")
            returntable.Rows(index)("CRAMT") = rows(index)("CrAmount")
            returntable.Rows(index)("CRALAMT") = rows(index)("ALAmount")
            returntable.Rows(index)("COMMI_AMT") = rows(index)("COMM_AMT")
            returntable.Rows(index)("COMMI_TICK") = " "
            returntable.Rows(index)("COMMI_ON_AMT") = rows(index)("COMM_ON_AMT")
            returntable.Rows(index)("COMMI_PERC") = rows(index)("COMM_PERC")

            If rows(index)("ALKind").ToString.ToUpper = "PERCENTAGE" Then
              returntable.Rows(index)("CRRATESYMBOL") = "%"
            Else
              returntable.Rows(index)("CRRATESYMBOL") = ""
            End If
          End If
        Next

        ' Copies the first source row's value into every column the two tables share. When no rows
        ' were selected, the loop does not run, and pMasterTble.Rows(0) is never read.
        For index2 As Integer = 0 To returntable.Rows.Count - 1
          For Each dColumn As DataColumn In pMasterTble.Columns
            If returntable.Columns.Contains(dColumn.ColumnName) Then
              returntable.Rows(index2)(dColumn.ColumnName) = pMasterTble.Rows(0)(dColumn.ColumnName)
            End If
          Next
        Next
        ' AcceptChanges marks every row as unchanged, so the table reads as freshly loaded data.
        returntable.AcceptChanges()

      Catch ex As Exception
        ' The error is shown here and then passed on, so the caller never receives a partly built
        ' table.
        MessageBox.Show("[ArrangeAgPayVherData]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Throw
      End Try
    Finally
      rows = Nothing
    End Try
    Return returntable
  End Function

  '================================================================================
  Private Function PrintGreyPurchaseBill(Parant As Form, pCONN As MySqlConnection) As Boolean
    ' The amount in words is made from _NetAmount and passed to the data call along with _ID. A
    ' non-empty _LAYOUT loads a saved layout from Reports\GREYPBIL. Otherwise BillBands builds the
    ' bands from the first table with _InvoiceCaption.
    Dim returnValue As Boolean = False
    Dim dSet As New DataSet
    Dim dataFct As New GetData(_dbPrefix)
    Try
      Cursor.Current = Cursors.WaitCursor
      _repGREYPURCHASEBIL = New repGREYPURCHASEBIL
      dataFct.GetGreyPurchaseBill(dSet, _ID, _comon.RupeesToWords(CStr(_NetAmount)), pCONN)
      If _LAYOUT.Trim.Length > 0 Then _repGREYPURCHASEBIL.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\GREYPBIL\" & _LAYOUT) Else BillBands(_repGREYPURCHASEBIL, dSet.Tables(0), _InvoiceCaption)
      If _PrinterName.Trim.Length > 0 Then _repGREYPURCHASEBIL.PrinterName = _PrinterName
      _repGREYPURCHASEBIL.DataSource = dSet
      ' The preview control is bound to the report's printing system, so the pages made by
      ' CreateDocument appear in it.
      pCtrl.PrintingSystem = _repGREYPURCHASEBIL.PrintingSystem
      _repGREYPURCHASEBIL.CreateDocument(True)

      ' Success is set before the preview or print step. An exception raised while showing or
      ' printing goes to the Catch and returns False.
      returnValue = True
      If _SHOWPREVIEW Then
        Me.MdiParent = Parant
        Me.Show()
      Else
        PrintDocument(_repGREYPURCHASEBIL)
      End If

    Catch ex As Exception
      returnValue = False
      MessageBox.Show("[PrintGreyPurchaseBill]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    Finally
      ' These disposals run after CreateDocument has already been called on the bound data, both
      ' on success and on error.
      dSet.Dispose()
      dataFct.Dispose()
      System.Windows.Forms.Cursor.Current = Cursors.Default
    End Try
    Return returnValue
  End Function
  '================================================================================
  Private Function PrintGreyPurchaseReturn(Parant As Form, pCONN As MySqlConnection) As Boolean
    ' Builds an invoice whose add/less subreport is bound to the same DataSet and attached to
    ' XrSubreport1. _CHALLAN_NOS is passed to the data call, and saved layouts come from
    ' Reports\GREYPRETURN.
    Dim returnValue As Boolean = False
    Dim dSet As New DataSet
    Dim dataFct As New GetData(_dbPrefix)
    Dim amountInWords As String = _comon.RupeesToWords(CStr(_NetAmount))
    Try
      Cursor.Current = Cursors.WaitCursor
      _Invoice = New Invoice
      _SubReport = New subAddLess
      dataFct.GreyPurchaseReturnData(dSet, _ID, amountInWords, _CHALLAN_NOS, pCONN)

      If _LAYOUT.Trim.Length > 0 Then _Invoice.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\GREYPRETURN\" & _LAYOUT) Else BillBands(_Invoice, dSet.Tables(0), _InvoiceCaption)
      If _PrinterName.Trim.Length > 0 Then _Invoice.PrinterName = _PrinterName

      _Invoice.DataSource = dSet
      _SubReport.DataSource = dSet
      _Invoice.XrSubreport1.ReportSource = _SubReport
      pCtrl.PrintingSystem = _Invoice.PrintingSystem
      ' The main document is created first, and the subreport's document after it.
      _Invoice.CreateDocument(True)
      _SubReport.CreateDocument(True)

      returnValue = True
      If _SHOWPREVIEW Then
        Me.MdiParent = Parant
        Me.Show()
      Else
        PrintDocument(_Invoice)
      End If

    Catch ex As Exception
      returnValue = False
      MessageBox.Show("[PrintGreyPurchaseReturn]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    Finally
      dSet.Dispose()
      dataFct.Dispose()
      System.Windows.Forms.Cursor.Current = Cursors.Default
    End Try
    Return returnValue
  End Function

  Private Function PrintCuttingVoucher(Parant As Form, pCONN As MySqlConnection) As Boolean
    ' Unlike the bill and invoice methods, there is no band-building fallback here. Without a
    ' saved layout from Reports\CUTNGVHER, the report runs with its own designed bands.
    Dim returnValue As Boolean = False
    Dim dSet As New DataSet
    Dim dataFct As New GetData(_dbPrefix)
    Try
      Cursor.Current = Cursors.WaitCursor
      _xtraCUTTINGVHER = New xtraCUTTINGVHER
      dataFct.GetCuttingVoucherData(dSet, _ID, pCONN)
      If _LAYOUT.Trim.Length > 0 Then _xtraCUTTINGVHER.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\CUTNGVHER\" & _LAYOUT)
      If _PrinterName.Trim.Length > 0 Then _xtraCUTTINGVHER.PrinterName = _PrinterName
      _xtraCUTTINGVHER.DataSource = dSet
      pCtrl.PrintingSystem = _xtraCUTTINGVHER.PrintingSystem
      _xtraCUTTINGVHER.CreateDocument(True)

      returnValue = True
      If _SHOWPREVIEW Then
        Me.MdiParent = Parant
        Me.Show()
      Else
        PrintDocument(_xtraCUTTINGVHER)
      End If

    Catch ex As Exception
      returnValue = False
      MessageBox.Show("[PrintCuttingVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    Finally
      dSet.Dispose()
      dataFct.Dispose()
      System.Windows.Forms.Cursor.Current = Cursors.Default
    End Try
    Return returnValue
  End Function

  Private Function PrintMultiJournalVoucher(Parant As Form, pCONN As MySqlConnection) As Boolean
    ' The result is kept in the _MLTIJRNLVH field rather than a local variable.
    Dim returnValue As Boolean = False
    Dim dSet As New DataSet
    Dim dataFct As New GetData(_dbPrefix)
    Try
      Cursor.Current = Cursors.WaitCursor
      _MLTIJRNLVH = New MLTIJRNLVH
      dataFct.GetMultiJournalVoucherData(dSet, _ID, pCONN)
      ' Without a saved layout, AddVoucherBands builds the bands from the first table using four
      ' string arrays. Entries may take a "field|format" form such as "DR_AMOUNT|0.00", and the
      ' third array names DR_AMOUNT and CR_AMOUNT.
      If _LAYOUT.Trim.Length > 0 Then _MLTIJRNLVH.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\MLTIJRNLVH\" & _LAYOUT) Else GARRETRA.Printer.ReportBands.AddVoucherBands(_MLTIJRNLVH, dSet.Tables(0), {"CO_NAME", "'JOURNAL VOUCHER", "VHNO|VOUCHER NO. {0}", "VH_DATE|DATE {0:dd/MM/yyyy}"}, {"SRNO", "MAIN_ACNAME", "PARTY_ACNAME", "REMARKS", "DR_AMOUNT|0.00", "CR_AMOUNT|0.00"}, {"DR_AMOUNT", "CR_AMOUNT"}, {"VH_REMARKS"})
      If _PrinterName.Trim.Length > 0 Then _MLTIJRNLVH.PrinterName = _PrinterName
      _MLTIJRNLVH.DataSource = dSet
      pCtrl.PrintingSystem = _MLTIJRNLVH.PrintingSystem
      _MLTIJRNLVH.CreateDocument(True)

      returnValue = True
      If _SHOWPREVIEW Then
        Me.MdiParent = Parant
        Me.Show()
      Else
        PrintDocument(_MLTIJRNLVH)
      End If

    Catch ex As Exception
      returnValue = False
      MessageBox.Show("[PrintMultiJournalVoucher]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    Finally
      dSet.Dispose()
      dataFct.Dispose()
      System.Windows.Forms.Cursor.Current = Cursors.Default
    End Try
    Return returnValue
  End Function

  Private Function PrintJobInvoice(Parant As Form, pCONN As MySqlConnection) As Boolean
    ' The order differs from the other methods. The printing system is bound and the layout loaded
    ' before any data is fetched, and BillBands runs only after DataSource is set, when no layout
    ' was given.
    Dim returnValue As Boolean = False
    Dim dSet As New DataSet
    Dim dataFct As New GetData(_dbPrefix)
    Dim amountInWords As String = _comon.RupeesToWords(CStr(_NetAmount))
    Dim TakaSubReport As JobInvoiceTaka = Nothing
    Dim AddSubReport As JobInvoiceAddLess = Nothing
    Try
      Cursor.Current = Cursors.WaitCursor
      _JobInvoice = New JobInvoice
      pCtrl.PrintingSystem = _JobInvoice.PrintingSystem

      If _LAYOUT.Trim.Length > 0 Then _JobInvoice.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\JOBINVOICE\" & _LAYOUT)
      If _PrinterName.Trim.Length > 0 Then _JobInvoice.PrinterName = _PrinterName
      ' The last argument is a Boolean that is True only when _CHALLAN_NOS is exactly "1".
      dataFct.GetJobInvoiceData(dSet, _ID, amountInWords, pCONN, _CHALLAN_NOS = "1")

      _JobInvoice.DataSource = dSet
      If _LAYOUT.Trim.Length = 0 Then BillBands(_JobInvoice, dSet.Tables(0), _InvoiceCaption)

      ' If XrSubreport1 already has a report source, the existing subreports are reused. In that
      ' branch XrSubreport2 is also expected to have one. Both are bound to the same DataSet
      ' through the members "TAKAS" and "ALDATA".
      If Not IsNothing(_JobInvoice.XrSubreport1.ReportSource) Then
        _JobInvoice.XrSubreport1.ReportSource.DataSource = dSet
        _JobInvoice.XrSubreport1.ReportSource.DataMember = "TAKAS"
        _JobInvoice.XrSubreport1.ReportSource.CreateDocument(True)

        _JobInvoice.XrSubreport2.ReportSource.DataSource = dSet
        _JobInvoice.XrSubreport2.ReportSource.DataMember = "ALDATA"
        _JobInvoice.XrSubreport2.ReportSource.CreateDocument(True)
      Else
        ' Otherwise new taka and add/less subreports are created, bound and rendered, then
        ' attached before the main document is built.
        TakaSubReport = New JobInvoiceTaka
        TakaSubReport.DataSource = dSet
        TakaSubReport.DataMember = "TAKAS"
        AddSubReport = New JobInvoiceAddLess
        AddSubReport.DataSource = dSet
        AddSubReport.DataMember = "ALDATA"
        AddSubReport.CreateDocument(True)
        TakaSubReport.CreateDocument(True)
        _JobInvoice.XrSubreport1.ReportSource = TakaSubReport
        _JobInvoice.XrSubreport2.ReportSource = AddSubReport
      End If
      ' The main document is created after both subreport documents.
      _JobInvoice.CreateDocument(True)

      returnValue = True
      If _SHOWPREVIEW Then
        Me.MdiParent = Parant
        Me.Show()
      Else
        PrintDocument(_JobInvoice)
      End If

    Catch ex As Exception
      returnValue = False
      MessageBox.Show("[PrintJobInvoice]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    Finally
      dataFct.Dispose()
      dataFct = Nothing
      ' Only subreports created in this call are disposed here. Those that came with the report or
      ' its layout are left alone.
      If Not IsNothing(TakaSubReport) Then TakaSubReport.Dispose()
      If Not IsNothing(AddSubReport) Then AddSubReport.Dispose()
      If Not IsNothing(dSet) Then dSet.Dispose()
      System.Windows.Forms.Cursor.Current = Cursors.Default
    End Try
    Return returnValue
  End Function

  '================================================================================
  Private Function FinalTradingAccount(Parant As Form, pCONN As MySqlConnection, dataSet As DataSet) As Boolean
    ' Prints a receipt-style voucher from the first table of the passed dataSet. Saved layouts
    ' come from Reports\Receipts.
    Dim returnValue As Boolean = False
    Dim dSet As New DataSet("")
    Try
      Cursor.Current = Cursors.WaitCursor
      _RECVHWITHPART = New RECVHWITHPART
      Dim xmlFolder As String = ""
      Dim rvSet As New DataSet("RECPAYVHWPART")
      If _LAYOUT.Trim.Length > 0 Then _RECVHWITHPART.LoadLayout(My.Application.Info.DirectoryPath & "\Reports\Receipts\" & _LAYOUT)
      If _PrinterName.Trim.Length > 0 Then _RECVHWITHPART.PrinterName = _PrinterName
      ' SetHorizVoucher turns the passed table into the DataSet the report is bound to, replacing
      ' the empty set created above.
      rvSet = _comon.SetHorizVoucher(dataSet.Tables(0), pCONN)
      ' With an empty folder prefix, the file path is relative to the current working directory. A
      ' failed write there is skipped and the print goes on.
      Try
        rvSet.WriteXml(xmlFolder & "Receipts\Voucher.xml", True)
      Catch
      End Try
      _RECVHWITHPART.DataSource = rvSet
      pCtrl.PrintingSystem = _RECVHWITHPART.PrintingSystem
      _RECVHWITHPART.CreateDocument(True)

      returnValue = True
      If _SHOWPREVIEW Then
        Me.MdiParent = Parant
        Me.Show()
      Else
        PrintDocument(_RECVHWITHPART)
      End If

    Catch ex As Exception
      returnValue = False
      MessageBox.Show("[FinalTradingAccount]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
    Finally
      dSet.Dispose()
      System.Windows.Forms.Cursor.Current = Cursors.Default
    End Try
    Return returnValue
  End Function

End Class
