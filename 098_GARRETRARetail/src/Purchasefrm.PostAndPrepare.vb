' Posts a purchase bill to the GARRETRA accounting records, and loads an existing bill back into
' this form for editing. Both save functions fetch the bill's clearing data as a
' semicolon-separated string and pass its parts to _Services.SaveGARRETRATransaction. The
' bill-level save first removes the bill's existing GARRETRA entries. AC_POSTING controls both
' saves, and "NO" posts nothing new. Editing runs EditMeNow, then PrepareToLoadExistedBill, then
' PrepareToLoadBill, with txtBNO.Tag carrying the bill's transaction ID between them.
Imports GARRETRA.Validator
Imports GARRETRA.Validator.Interface
Imports DevExpress.XtraGrid.Views.Grid
Imports GARRETRA.Options.Interface

Partial Public Class Purchasefrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Posts the bill's main entry and returns True on success; on any exception it shows the
    ''' message and returns False. When billclear is left at its "@" default, the clearing value
    ''' comes from the third field of the clearing data.
    ''' </summary>
    Private Function SaveGARRETRABillTransactions(ByVal mBillMasterID As Integer, Optional ByVal billclear As String = "@") As Boolean
        Dim retFlag As Boolean = False
        Dim remarks As String = Me.txtRemarks.Text.Trim.ToUpper
        Try
            Me.Cursor = Cursors.WaitCursor
            '' New Code For multi or single posting- Start-1
            Dim masterParameters As String = _Services.GetGARRETRAClearingData(mBillMasterID, _COMPANYID, _CONN, _MENU_TYPE)
            ' mParams(0) is parsed as a date, mParams(1) is passed through as is, and mParams(2)
            ' is the default clearing value. If the string has too few parts, the index throws,
            ' which is caught below and yields False.
            Dim mParams As String() = masterParameters.Split(";")
            'REMOVE EXISTING GARRETRA TRANSACTION =========================================
            _Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.PurchaseBill, mBillMasterID, _MENU_TYPE, _COMPANYID, , , _CONN)
            '================================== ENDS HERE
            If billclear = "@" Then
                billclear = mParams(2)
            End If
            If AC_POSTING = "NO" Then
                retFlag = True
            ElseIf AC_POSTING = "ONLY-ADDLESS" Then
                retFlag = _Services.SaveGARRETRATransaction(Me.txtVHNO.Text, mBillMasterID, Me.txtBNO.Text, CInt(lueAccount.EditValue), CInt(lueParty.EditValue), _COMPANYID, _MENU_TYPE, Date.Parse(Me.txtBDT.Text), Me.NET_AMOUNT - Me.ACTUAL_NET_AMOUNT, 0, "", Date.Parse("26/05/1979"), GetTotalPcs(), GetTotalQty(), 0, remarks, billclear, _USERID, mParams(1), Date.Parse(mParams(0)), "0", 0, 0, 0, luAgent.EditValue, _EPTID, _ACYEAR, IIf(Me.NET_AMOUNT - Me.ACTUAL_NET_AMOUNT > 0, True, False), _CONN, , Me.SINGLE_ACCOUNT_POSTING, 0, False, IIf(Me.SINGLE_ACCOUNT_POSTING, Me.NET_AMOUNT - Me.ACTUAL_NET_AMOUNT, 0))
            Else
                ' A full posting sends ACTUAL_NET_AMOUNT with party before account and the flag
                ' False. The last argument is NET_AMOUNT only under single-account posting, so net
                ' 1180 and actual 1000 post 1000 with 1180 as the last argument.
                retFlag = _Services.SaveGARRETRATransaction(Me.txtVHNO.Text, mBillMasterID, Me.txtBNO.Text, CInt(lueParty.EditValue), CInt(lueAccount.EditValue), _COMPANYID, _MENU_TYPE, Date.Parse(Me.txtBDT.Text), Me.ACTUAL_NET_AMOUNT, 0, "", Date.Parse("26/05/1979"), GetTotalPcs(), GetTotalQty(), 0, remarks, billclear, _USERID, mParams(1), Date.Parse(mParams(0)), "0", 0, 0, 0, luAgent.EditValue, _EPTID, _ACYEAR, False, _CONN, , , , , IIf(Me.SINGLE_ACCOUNT_POSTING, Me.NET_AMOUNT, 0))
            End If
        Catch ex As Exception
            retFlag = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveGARRETRABillTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return retFlag
    End Function

    ''' <summary>
    ''' Posts one entry per qualifying add/less grid row. retFlag starts True and is combined with
    ''' VB's non-short-circuit And, so after one failed save the later rows are still attempted but
    ''' the result stays False.
    ''' </summary>
    Private Function SaveGARRETRAAddLessTransactions(ByVal mBillMasterID As Integer) As Boolean
        Dim retFlag As Boolean = True
        Try
            ' Returning inside the Try still runs the Finally, which resets the cursor.
            If AC_POSTING = "NO" Then Return True
            Me.Cursor = Cursors.WaitCursor
            '' New Code For multi or single posting- Start-1
            Dim masterParameters As String = _Services.GetGARRETRAClearingData(mBillMasterID, _COMPANYID, _CONN, _MENU_TYPE)
            Dim mParams As String() = masterParameters.Split(";")

            With Me.flx_AddLess
                ' The loop starts at 1, skipping grid row 0. A row is posted only if it has a
                ' positive TransID and its PostInAC box is checked. Val turns a blank or
                ' non-numeric TransID into 0, so such rows are skipped.
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(.Item(i, Me.flxALCols.TransID)) > 0 Then
                        If .GetCellCheck(i, Me.flxALCols.PostInAC) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                            Dim TYPE As String = .Item(i, Me.flxALCols.Behavior).ToString.ToUpper
                            Select Case TYPE
                                ' These behaviours pass False for the flag after _ACYEAR, and
                                ' every other behaviour passes True; otherwise the calls in the
                                ' two branches match. The behaviour text is uppercased first, so
                                ' "vat" matches "VAT".
                                Case "ADD", "VAT", "EXCISE", "CST", "EXCESS", "HEDUC", "EDUC", "STAX", "INTEREST", "IGST", "SGST", "CGST"
                                    ' A CalWithBill display of "0" gives the plain call. Any other
                                    ' value also passes SINGLE_ACCOUNT_POSTING, plus 1 or 0
                                    ' depending on it.
                                    If .GetDataDisplay(i, Me.flxALCols.CalWithBill) = "0" Then
                                        retFlag = retFlag And _Services.SaveGARRETRATransaction(Me.txtVHNO.Text, mBillMasterID, Me.txtBNO.Text, CInt(lueParty.EditValue), .Item(i, Me.flxALCols.ACTransID), _COMPANYID, _MENU_TYPE, Date.Parse(Me.txtBDT.Text), .Item(i, Me.flxALCols.ALAmount), 0, "", Date.Parse("26/05/1979"), 0, 0, 0, "", mParams(2), _USERID, mParams(1), Date.Parse(mParams(0)), "0", .Item(i, Me.flxALCols.TransID), .Item(i, Me.flxALCols.RateAmount), .Item(i, Me.flxALCols.OnAmount), luAgent.EditValue, _EPTID, _ACYEAR, False, _CONN)
                                    Else
                                        retFlag = retFlag And _Services.SaveGARRETRATransaction(Me.txtVHNO.Text, mBillMasterID, Me.txtBNO.Text, CInt(lueParty.EditValue), .Item(i, Me.flxALCols.ACTransID), _COMPANYID, _MENU_TYPE, Date.Parse(Me.txtBDT.Text), .Item(i, Me.flxALCols.ALAmount), 0, "", Date.Parse("26/05/1979"), 0, 0, 0, "", mParams(2), _USERID, mParams(1), Date.Parse(mParams(0)), "0", .Item(i, Me.flxALCols.TransID), .Item(i, Me.flxALCols.RateAmount), .Item(i, Me.flxALCols.OnAmount), luAgent.EditValue, _EPTID, _ACYEAR, False, _CONN, , Me.SINGLE_ACCOUNT_POSTING, IIf(Me.SINGLE_ACCOUNT_POSTING, 1, 0))
                                    End If
                                Case Else
                                    If .GetDataDisplay(i, Me.flxALCols.CalWithBill) = "0" Then
                                        retFlag = retFlag And _Services.SaveGARRETRATransaction(Me.txtVHNO.Text, mBillMasterID, Me.txtBNO.Text, CInt(lueParty.EditValue), .Item(i, Me.flxALCols.ACTransID), _COMPANYID, _MENU_TYPE, Date.Parse(Me.txtBDT.Text), .Item(i, Me.flxALCols.ALAmount), 0, "", Date.Parse("26/05/1979"), 0, 0, 0, "", mParams(2), _USERID, mParams(1), Date.Parse(mParams(0)), "0", .Item(i, Me.flxALCols.TransID), .Item(i, Me.flxALCols.RateAmount), .Item(i, Me.flxALCols.OnAmount), luAgent.EditValue, _EPTID, _ACYEAR, True, _CONN)
                                    Else
                                        retFlag = retFlag And _Services.SaveGARRETRATransaction(Me.txtVHNO.Text, mBillMasterID, Me.txtBNO.Text, CInt(lueParty.EditValue), .Item(i, Me.flxALCols.ACTransID), _COMPANYID, _MENU_TYPE, Date.Parse(Me.txtBDT.Text), .Item(i, Me.flxALCols.ALAmount), 0, "", Date.Parse("26/05/1979"), 0, 0, 0, "", mParams(2), _USERID, mParams(1), Date.Parse(mParams(0)), "0", .Item(i, Me.flxALCols.TransID), .Item(i, Me.flxALCols.RateAmount), .Item(i, Me.flxALCols.OnAmount), luAgent.EditValue, _EPTID, _ACYEAR, True, _CONN, , Me.SINGLE_ACCOUNT_POSTING, IIf(Me.SINGLE_ACCOUNT_POSTING, 1, 0))
                                    End If
                            End Select
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            retFlag = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveGARRETRAAddLessTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return retFlag
    End Function
#Region " Edit Me Now  "

    ''' <summary>
    ''' Opens the form as an MDI child in edit mode with a fresh AddLessDSet and loads its lookup
    ''' lists. It then shows the form only if the given voucher loads; otherwise it closes the form.
    ''' </summary>
    Public Sub EditMeNow(ByVal parant As Form, ByVal MenuType As Integer, ByVal BillVoucherNo As Integer)
        Me.MdiParent = parant

        Me.EDIT_MODE = True
        Me._MENU_TYPE = MenuType
        Me.AddLessDSet = New DataSet

        InitializeCtrl()
        If InitializeObj() Then
            RefreshAddLess()
            RefreshItemList()
            RefreshTransporter()
            ' PrepareToLoadExistedBill looks the bill up by txtVHNO.Text, so the voucher number
            ' must be set before that call.
            Me.txtVHNO.Text = BillVoucherNo
            If PrepareToLoadExistedBill() Then
                Me.Show()
                ResizeColumns()
                Me.Cursor = Cursors.Default
            Else
                Me.Cursor = Cursors.Default
                Me.CloseMe()
            End If
        Else
            Me.CloseMe()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the voucher exists, is not reserved and loads fully. A non-null
    ''' drvSerial means the bill is already being edited on another computer: the user is told who
    ''' holds it, and Tag is set to 0 so the bill is not loaded.
    ''' </summary>
    Private Function PrepareToLoadExistedBill() As Boolean
        Dim retflg As Boolean = False
        Dim dtBill As New DataTable
        Dim r As DataRow
        Try
            dtBill = _Services.GetBillIDWithReservationStatus(Me.txtVHNO.Text, _COMPANYID, _MENU_TYPE, _CONN).Tables(0)
            If dtBill.Rows.Count > 0 Then
                For Each r In dtBill.Rows
                    If Not IsDBNull(r("drvSerial")) Then
                        Dim msg As String = "The referred Bill is under editing on Computer " & IIf(IsDBNull(r("PCName")), "<UNKNOWN>", r("PCName")) & vbCrLf _
                                            & "[Reference ID: " & r("drvSerial") & "] by " & IIf(IsDBNull(r("UserName")), "<UNKNOWN>", r("UserName")) & "." & vbCrLf _
                                            & vbCrLf & "You can not access this Bill at this time."
                        System.Windows.Forms.MessageBox.Show(msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Me.txtBNO.Tag = 0
                    Else
                        ' The transaction ID kept in Tag is the key PrepareToLoadBill uses for
                        ' every load step.
                        Me.txtBNO.Tag = r("TrnasID")
                    End If
                Next
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("Referred Bill does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            ' Val reads a zero or non-numeric Tag as 0, so a reserved bill stops here with False.
            If Val(Me.txtBNO.Tag) > 0 Then
                retflg = PrepareToLoadBill()
                If retflg Then
                    Me.btnSave.Text = "&Update [Ctrl+S]"
                    Me.btnBarcode.Enabled = True
                    Me.EDIT_MODE = True
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[PrepareToLoadExistedBill]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' dtBill is disposed whether or not the lookup succeeded.
            dtBill.Dispose()
            r = Nothing
        End Try
        Return retflg
    End Function

    ''' <summary>
    ''' Loads the bill master, then its item transactions, then its add/less entries, each step only
    ''' if the one before it succeeded. The first failure reports which stage failed and returns
    ''' False. Only after all three loads does it recalculate the net amount and enable editing and
    ''' navigation.
    ''' </summary>
    Private Function PrepareToLoadBill() As Boolean
        Dim retflg As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Both totals are zeroed before loading, so the recalculation does not start from the
            ' previous bill's amounts.
            Me.NET_AMOUNT = 0
            Me.ACTUAL_NET_AMOUNT = 0
            If LoadBillMaster(Me.txtBNO.Tag) Then
                If LoadBillTransactions(Me.txtBNO.Tag) Then
                    If LoadBillAddLessTrasactions(Me.txtBNO.Tag) Then
                        CalculateNETAmount(False)
                        retflg = True
                        Me.EDIT_MODE = True
                        Me.btnBarcode.Enabled = True
                        ManagePreNextButns()
                        Me.txtBNO.Focus()
                    Else
                        DevExpress.XtraEditors.XtraMessageBox.Show("Could not load Add/Less transactions.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("Could not load Bill transactions.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("Could not load Bill Master.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            retflg = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[PrepareToLoadBill]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return retflg
    End Function

    ''' <summary>
    ''' Returns value as a SQL literal if parantTble has colName, and "" otherwise. The type is
    ''' taken from the first three letters of the column's type in the barcodes table. INT, DOU and
    ''' TIN values go in unquoted, DAT values are parsed and quoted as yyyy/MM/dd, and everything
    ''' else is escaped and quoted. For example, a VARCHAR value of O'Neil becomes 'O\'Neil'.
    ''' </summary>
    Private Function CheckColumnValue(ByVal parantTble As DataTable, ByVal colName As String, ByVal value As String) As String
        Dim retFlg As String = ""
        Try
            If parantTble.Columns.Contains(colName) Then
                Select Case Mid(_Services.GetColumnDatatype("barcodes", colName, _CONN).ToUpper, 1, 3)
                    Case "INT", "DOU", "TIN"
                        retFlg = value
                    Case "DAT"
                        ' Date.Parse uses the current culture, so the order of day and month in
                        ' the input depends on the machine's settings.
                        retFlg = "'" & Date.Parse(value).ToString("yyyy/MM/dd") & "'"
                    Case Else
                        ' A Nothing value is not escaped, and concatenating it yields an empty
                        ' quoted literal ''.
                        retFlg = "'" & If(value Is Nothing, value, MySql.Data.MySqlClient.MySqlHelper.EscapeString(value)) & "'"
                End Select
            End If
        Catch ex As Exception
            ' On any error the caller gets "" after the message is shown, the same result as a
            ' missing column.
            retFlg = ""
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveGARRETRAAddLessTransactions]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
        End Try
        Return retFlg
    End Function
#End Region

End Class
