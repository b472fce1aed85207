' Posts the checked add/less grid rows as accounting transactions, writes the size breakdown of
' the entry grid into pcktrans as one multi-row INSERT, and prints the order in DOS or Windows
' mode. SaveSubDetail builds an in-memory table from the grid and relies on GetValue, which
' formats each value as SQL by the column type found in _SCHEMATBLE, so that table must be loaded
' first. All methods share the form's connection, company, menu type and account year, and read
' the bill, voucher and date fields of the form. The rest are keyboard and edit handlers for the
' text boxes and the add/less grid.
Partial Public Class SalesOrderEntryForm
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#End Region

    Private Function SaveGARRETRAAddLessTransactions(ByVal mBillMasterID As Integer) As Boolean
        Dim bolRecordSaved As Boolean = True

        ' Broker ID is 0 when the broker text is blank, otherwise the numeric value of the box's
        ' Tag.
        Dim lngbrokerID As Int32 = IIf(txt_broker.Text.Trim.Length = 0, 0, Val(txt_broker.Tag))
        Try
            ' The clearing data is split on ";" and used positionally: part 0 is parsed as a date,
            ' and parts 1 and 2 are passed straight to each save. With fewer than three parts, the
            ' first posted row throws and is caught, returning False. If no row is posted, the
            ' parts are never read.
            Dim mTransIDS As String = Services.GetGARRETRAClearingData(mBillMasterID, COMPANY_ID, CONN, MENU_TYPE)
            Dim arr() As String = mTransIDS.Split(";")

            Me.Cursor = Cursors.WaitCursor

            With flx_AddLess
                ' Row 0 is the header. A row is posted only if its TransID is above 0 and its
                ' PostInAC cell is checked.
                For row As Integer = 1 To .Rows.Count - 1

                    If Val(.Item(row, flxALCols.TransID)) > 0 Then
                        If .GetCellCheck(row, flxALCols.PostInAC) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            Select Case .Item(row, flxALCols.Behavior).ToString().ToUpper()
                                ' These behaviours pass False as the second-to-last argument of
                                ' the save, and every other behaviour passes True. The CalWithBill
                                ' test does not change the arguments in either case.
                                Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                                    If .GetDataDisplay(row, flxALCols.CalWithBill) = "0" Then
                                        ' A failed row leaves bolRecordSaved False, so the value
                                        ' returned is False if any row posted fails. Rows
                                        ' posted before an exception stay posted.
                                        bolRecordSaved = bolRecordSaved And Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_bill.Text, _
                                                                                     txt_Account.Tag, .Item(row, flxALCols.ACTransID), COMPANY_ID, MENU_TYPE, _
                                                                                     Date.Parse(txtmsk_Date.Text), .Item(row, flxALCols.ALAmount), Val(Me.txt_pdays.Text), "", _
                                                                                     Date.Parse("26/05/1979"), 0, 0, 0, .GetDataDisplay(row, flxALCols.Remarks), arr(2), USER_ID, _
                                                                                    arr(1), Date.Parse(arr(0)), "0", .Item(row, flxALCols.TransID), .Item(row, flxALCols.RateAmount), _
                                                                                    .Item(row, flxALCols.OnAmount), lngbrokerID, _eptId, AC_YEAR, False, CONN)
                                    Else
                                        ' "And", not "AndAlso", so each later row is still saved
                                        ' after an earlier one has failed.
                                        bolRecordSaved = bolRecordSaved And Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_bill.Text, _
                                                                                     txt_Account.Tag, .Item(row, flxALCols.ACTransID), COMPANY_ID, MENU_TYPE, _
                                                                                     Date.Parse(txtmsk_Date.Text), .Item(row, flxALCols.ALAmount), Val(Me.txt_pdays.Text), "", _
                                                                                     Date.Parse("26/05/1979"), 0, 0, 0, .GetDataDisplay(row, flxALCols.Remarks), arr(2), USER_ID, _
                                                                                   arr(1), Date.Parse(arr(0)), "0", .Item(row, flxALCols.TransID), .Item(row, flxALCols.RateAmount), _
                                                                                   .Item(row, flxALCols.OnAmount), lngbrokerID, _eptId, AC_YEAR, False, CONN)

                                    End If


                                Case Else

                                    If .GetDataDisplay(row, flxALCols.CalWithBill) = "0" Then
                                        bolRecordSaved = bolRecordSaved And Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_bill.Text, _
                                                                                     txt_Account.Tag, .Item(row, flxALCols.ACTransID), COMPANY_ID, MENU_TYPE, _
                                                                                     Date.Parse(txtmsk_Date.Text), .Item(row, flxALCols.ALAmount), Val(Me.txt_pdays.Text), "", _
                                                                                     Date.Parse("26/05/1979"), 0, 0, 0, .GetDataDisplay(row, flxALCols.Remarks), arr(2), USER_ID, _
                                                                                   arr(1), Date.Parse(arr(0)), "0", .Item(row, flxALCols.TransID), .Item(row, flxALCols.RateAmount), _
                                                                                   .Item(row, flxALCols.OnAmount), lngbrokerID, _eptId, AC_YEAR, True, CONN)
                                    Else
                                        bolRecordSaved = bolRecordSaved And Services.SaveGARRETRATransaction(txt_VucherNo.Text, mBillMasterID, txt_bill.Text, _
                                                                                     txt_Account.Tag, .Item(row, flxALCols.ACTransID), COMPANY_ID, MENU_TYPE, _
                                                                                     Date.Parse(txtmsk_Date.Text), .Item(row, flxALCols.ALAmount), Val(Me.txt_pdays.Text), "", _
                                                                                     Date.Parse("26/05/1979"), 0, 0, 0, .GetDataDisplay(row, flxALCols.Remarks), arr(2), USER_ID, _
                                                                                   arr(1), Date.Parse(arr(0)), "0", .Item(row, flxALCols.TransID), .Item(row, flxALCols.RateAmount), _
                                                                                   .Item(row, flxALCols.OnAmount), lngbrokerID, _eptId, AC_YEAR, True, CONN)

                                    End If

                            End Select

                        End If
                    End If
                Next
            End With

        Catch ex As Exception
            ' Any exception, such as a bad date in the date box or a short clearing string, makes
            ' the whole method report failure.
            bolRecordSaved = False
            Call Exceptions(ex.Message, "SaveGARRETRAAddLessTransactions")
        Finally

            ' Restored in Finally so an error does not leave the wait cursor showing.
            Me.Cursor = Cursors.Default
        End Try
        Return bolRecordSaved
    End Function
    ''' <summary>
    ''' Each entry-grid row with a desc1 holds a SIZEDESC string of "#"-separated entries, and each
    ''' entry is a list of ";"-separated "column:value" pairs. Every entry becomes one pcktrans row
    ''' for the bill. Returns True only if the final INSERT succeeds.
    ''' </summary>
    Private Function SaveSubDetail(ByVal billid As Integer) As Boolean
        Dim bolRecordSaved As Boolean = False
        Dim mQuery As String = ""
        Dim mQuery1 As String = ""
        Dim mQuery2 As String = ""
        Dim _trid As String = ""
        Dim rowCount As Integer = 0
        Dim columnCount As Integer = 0
        Dim k As Int32 = 0
        Dim sdesc As String = ""
        Dim sdesc_arr() As String
        Dim lrec() As String
        Dim mColName As String = ""
        Dim mColValue As String = ""
        Dim _schema As DataTable = New DataTable
        Dim _schemaRow As DataRow = Nothing
        Try
            ' Existing rows for the bill are deleted first, so saving again replaces them. The
            ' delete has already happened if the method later returns False.
            Call Services.ExecuteQuery("delete from pcktrans where BILLTRANSID=" & billid & ";", True, CONN)
            With flx_Entry
                For col As Int32 = 0 To .Cols.Count - 1
                    If .Cols(col).Name.ToUpper <> "SIZEDESC" Then
                        ' One string column per grid column except SIZEDESC. The default "" fills
                        ' columns that an entry does not name.
                        _schema.Columns.Add(.Cols(col).Name, GetType(String)).DefaultValue = ""
                    End If

                Next
                For row As Int32 = 1 To .Rows.Count - 1

                    If .GetDataDisplay(row, "desc1").Trim.Length > 0 Then
                        sdesc = flx_Entry.GetDataDisplay(row, "SIZEDESC")
                        If sdesc.Trim.Length > 0 Then
                            ' For example, "A:1;B:2#A:3" gives two rows, one with A=1 and B=2 and
                            ' one with A=3 and B="". The names must be grid columns, or the
                            ' assignment throws and the method returns False.
                            sdesc_arr = sdesc.Split("#")
                            If sdesc_arr.Length > 0 Then

                                For i As Integer = 0 To sdesc_arr.Length - 1
                                    _schemaRow = _schema.NewRow()
                                    ' create a new row

                                    k += 1
                                    _schemaRow("SRNO") = k
                                    _schemaRow("DESC1") = .GetDataDisplay(row, "desc1")
                                    _schemaRow("ITEMCODE") = .GetDataDisplay(row, "ITEMCODE")
                                    lrec = sdesc_arr(i).Split(";")  ' determine new records

                                    If lrec.Length > 0 Then
                                        For col As Int32 = 0 To lrec.Length - 1
                                            mColName = lrec(col).Split(":")(0)
                                            ' A pair without ":" throws. For a value that contains
                                            ' a colon, only the part before the second colon is
                                            ' kept.
                                            mColValue = lrec(col).Split(":")(1)
                                            _schemaRow(mColName) = mColValue
                                        Next
                                    End If
                                    _schema.Rows.Add(_schemaRow)
                                Next

                            End If
                        End If
                    End If
                Next
            End With

            ' The Finally block still disposes the table on this early return. An empty breakdown
            ' is reported as False even though the old rows were deleted.
            If (_schema.Rows.Count = 0) Then Return False  ' avoid further execution

            ' Six fixed columns come first. Then every table column except BTRANID, SEL, XCPCS and
            ' XCQTY is added, upper-cased and back-quoted.
            mQuery = "INSERT INTO `PCKTRANS` (`TRNASID`,`BILLTRANSID`,`BILLDT`,`MENU_TYPE`,COMPANYID,PARTY_ID,"

            For Each lCol As DataColumn In _schema.Columns
                Select Case lCol.ColumnName.ToUpper
                    Case "BTRANID", "SEL", "XCPCS", "XCQTY"

                    Case Else
                        mQuery &= "`" & lCol.ColumnName.ToUpper & "`,"
                End Select
            Next

            ' Drops the trailing comma before closing the column list.
            mQuery = Mid(mQuery, 1, mQuery.Length - 1) & ") VALUES "
            For Each lRow As DataRow In _schema.Rows
                rowCount += 1
                ' The ID is the bill ID padded to 12 digits, a dot, and the row number padded to 3
                ' digits. For bill 45, row 2, this gives "000000000045.002".
                _trid = Format(billid, Replace(Space(12), " ", "0")) & "." & Format(rowCount, Replace(Space(3), " ", "0"))

                ' The six fixed values line up with the six fixed column names above. The date is
                ' written as yyyy/MM/dd.
                mQuery1 &= "('" & _trid & "'," & billid.ToString() & ",'" & Date.Parse(txtmsk_Date.Text).ToString("yyyy/MM/dd") & "'," & MENU_TYPE & "," & COMPANY_ID & "," & Val(txt_Account.Tag) & ","

                For Each lCol As DataColumn In _schema.Columns
                    If columnCount = 0 Then columnCount += 1
                    Select Case lCol.ColumnName.ToUpper
                        Case "BTRANID", "SEL", "XCPCS", "XCQTY"

                        Case Else
                            ' This loop walks the same columns with the same skip list as the
                            ' header loop, so each value stays aligned with its column name.
                            mQuery1 &= GetValue(lCol.ColumnName, lRow(lCol.ColumnName)) & ","
                    End Select

                Next
                ' Drops the row's trailing comma and closes the tuple with "),", followed by a
                ' carriage return.
                mQuery1 = Mid(mQuery1, 1, mQuery1.Length - 1)
                mQuery1 &= ")," & vbCr
            Next
            ' Removes the last "," and carriage return (two characters) and ends the statement
            ' with ";".
            mQuery1 = Mid(mQuery1, 1, mQuery1.Length - 2) & ";"

            mQuery2 = mQuery & vbCr & mQuery1

            If mQuery2.Trim.Length > 0 Then
                ' All rows go in one statement, so they are inserted together by a single call.
                bolRecordSaved = Services.ExecuteQuery(mQuery2, True, CONN)
            End If

            System.Windows.Forms.Application.DoEvents()
        Catch ex As Exception
            bolRecordSaved = False
            Call Exceptions(ex.Message, "SaveSubDetail")
        Finally
            _schemaRow = Nothing
            ' The table is disposed whether the save succeeded, returned early or threw.
            _schema.Dispose()
        End Try

        Return bolRecordSaved
    End Function
    ''' <summary>
    ''' Finds the column's DataType in _SCHEMATBLE and switches on its first three letters,
    ''' upper-cased. INT, DOU and DEC (for example "double" becomes "DOU") give an unquoted Val
    ''' number, where "12.5" becomes 12.5 and non-numeric text becomes 0. DAT gives a quoted
    ''' yyyy/MM/dd date. Anything else gives a MySQL-escaped quoted string. An unknown column
    ''' returns "".
    ''' </summary>
    Private Function GetValue(ByVal pColName As String, ByVal pColValue As Object) As String
        Dim rFound() As DataRow
        Dim mRetSTr As String = ""
        Try

            rFound = _SCHEMATBLE.Select("ColName='" & pColName & "'")
            If rFound.Length > 0 Then ' If data types are not retrieved then avoid listing
                Select Case Mid(rFound(0)("DataType").ToString, 1, 3).ToUpper
                    Case "INT", "DOU", "DEC"
                        mRetSTr = Val(pColValue)
                    Case "DAT"
                        mRetSTr = "'" & Date.Parse(pColValue).ToString("yyyy/MM/dd") & "'"
                    Case Else
                        mRetSTr = "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(CStr(pColValue & "")) & "'"
                End Select
            End If

        Catch ex As Exception
            ' Errors are shown to the user instead of logged, and the method then returns whatever
            ' was built so far, usually "".
            MessageBox.Show("[GetValue]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
        Finally
            rFound = Nothing
        End Try
        Return mRetSTr
    End Function

    ''' <summary>
    ''' Enter in any of these boxes sends a Tab, moving focus to the next control in tab order.
    ''' </summary>
    Private Sub txt_lrno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_lrno.KeyPress, txt_case_no.KeyPress, txt_cases.KeyPress, txt_weight.KeyPress, txt_freight.KeyPress, txt_desti.KeyPress, txt_dhara.KeyPress, txt_pdays.KeyPress, txt_remarks.KeyPress, txt_delivto.KeyPress, txt_broker.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then
            System.Windows.Forms.SendKeys.Send("{TAB}")
        End If
    End Sub
    Private Sub txt_msk_lrdate_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_msk_lrdate.Enter
        ' Puts the caret at the start of the masked date when it gets focus.
        SendKeys.Send("{HOME}")
    End Sub
    Private Sub btn_Print_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Print.Click
        ' The bill ID comes from the bill box's Tag. A blank or 0 Tag gives 0, and PrintCall then
        ' returns at once.
        PrintCall(Val(txt_bill.Tag), True)
    End Sub
    Private Sub PrintCall(ByVal pbillid As Integer, ByVal saving As Boolean)
        Dim dt As DataTable = New DataTable
        Dim bCancel As Boolean = False
        Dim mCopies As Int32 = 0
        Dim mFormat As String = ""

        Try
            If pbillid = 0 Then Return
            Me.Cursor = Cursors.WaitCursor

            ' Only "DOS" and "WINDOWS" are handled. Any other mode does nothing.
            Select Case PRINTMODE
                Case "DOS"

                    ' Reads the print settings for this menu for both the current company and
                    ' company 0.
                    Using da As New MySql.Data.MySqlClient.MySqlDataAdapter(" select * from settings where menu_descr = @menu_descr  and companyId  in ( " & COMPANY_ID.ToString & ", 0 ) ", CONN)
                        da.SelectCommand.Parameters.AddWithValue("@menu_descr", MENU_NAME)
                        da.Fill(dt)
                    End Using
                    If dt.Rows.Count > 0 Then
                        Using frm As New PrintDialog.dialogfrm
                            frm.ShowPrintDialog(Me.MdiParent, MENU_TYPE, COMPANY_ID, dt)
                            mCopies = frm.GetCopies
                            mFormat = frm.GetFormat
                            ' A copy count of 0 ends silently. A blank format shows the "not
                            ' valid" message.
                            If mCopies > 0 Then
                                If mFormat <> "" Then
                                    ' A new PrintSamples object is created and disposed for each
                                    ' copy.
                                    For t As Integer = 1 To mCopies
                                        Using ps As New PrintSample.PrintSamples(Services.GetConnectedDatabaseName)

                                            ps.nTransid = pbillid
                                            ' The format is read as "Name(Arg)". For example,
                                            ' "Bill(x1)" calls ShowMe("x1", "Bill"). A format with
                                            ' no "(" prints nothing and shows no message.
                                            If mFormat.ToString.Split("(").Length > 1 Then
                                                ps.ShowMe(mFormat.ToString.Split("(")(1).Substring(0, mFormat.ToString.Split("(")(1).Length - 1), mFormat.ToString.Split("(")(0))
                                            End If
                                        End Using
                                    Next
                                Else
                                    bCancel = True
                                End If
                            End If
                        End Using
                    Else
                        bCancel = True
                    End If
                    If bCancel = True Then
                        MessageBox.Show("Print format not valid or not specified.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                Case "WINDOWS"
                    ' Windows mode opens the sale-order print dialog and prints only if the user
                    ' did not cancel it.
                    Using frmP As New GARRETRA.Printing.printddialogfrm(GARRETRA.Common.Enumerations.PRINTMODEL.SALEORDER)
                        frmP.ShowMeNow(Me.MdiParent, MENU_TYPE, COMPANY_ID, AC_YEAR)
                        If frmP.Cancelled = False Then
                            Dim obj As New GARRETRA.Printing.frmPreview(Services.GetDBPrefix)
                            If APP_OPTIONS.CO_PRNT_SHW_BAR_COD = "1" Then
                                ' The barcode joins bill ID, voucher no, bill no, menu type and
                                ' company with "-", for example "45-V12-B7-3-1".
                                obj.BarCodeValue = pbillid.ToString & "-" & txt_VucherNo.Text & "-" & txt_bill.Text & "-" & MENU_TYPE.ToString & "-" & COMPANY_ID.ToString
                            Else
                                obj.BarCodeValue = ""
                            End If

                            obj.CompanyID = COMPANY_ID
                            obj.PrintPreview = frmP.PrintPreview
                            obj.TransactionID = pbillid
                            obj.NetAmount = NET_AMOUNT
                            obj.ReportLayout = frmP.ReportLayOut
                            obj.Copies = frmP.Copies
                            obj.InvoiceCaption = "SALES ORDER"
                            obj.PrinterName = frmP.PrinterName
                            If obj.Print(Me.MdiParent, 0, -1, CONN, Nothing, "", 0, 0, , , "btrans") = True Then
                            End If

                        End If
                    End Using
            End Select
        Catch ex As Exception
            Call Exceptions(ex.Message, "PrintCall")
        Finally
            ' The settings table is disposed on every path, including the early return for bill 0.
            dt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' True when any row of _EPT_DTBLE has ColDBField equal to the name, and False on any error. A
    ''' name containing a single quote breaks the filter, so it returns False.
    ''' </summary>
    Private Function ColumnExistInEPT(ByVal pcolName As String) As Boolean
        Dim bresult As Boolean = False
        Try


            bresult = _EPT_DTBLE.Select("ColDBField='" & pcolName & "'").Length > 0

        Catch ex As Exception
            Call Exceptions(ex.Message, "ColumnExistInEPT")
        End Try
        Return bresult
    End Function

#Region "Add Less Grid Events"
    ''' <summary>
    ''' On TDS rows, editing of PostInAC is blocked. Every other column of those rows is left
    ''' editable.
    ''' </summary>
    Private Sub flx_AddLess_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flx_AddLess.BeforeEdit
        If Not IsNothing(flx_AddLess.Item(e.Row, flxALCols.Behavior)) Then
            If flx_AddLess.Item(e.Row, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                If e.Col = flxALCols.PostInAC Then
                    e.Cancel = True
                Else
                    e.Cancel = False
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter on the PostInAC column moves the cursor one column to the right.
    ''' </summary>
    Private Sub flx_AddLess_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles flx_AddLess.KeyPress
        If Asc(e.KeyChar) = Keys.Enter Then

            If flx_AddLess.Col = flxALCols.PostInAC Then
                flx_AddLess.Col += 1
            End If
        End If
    End Sub
#End Region

End Class
