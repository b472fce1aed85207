' Shows a modal dialog that spreads a note amount, identified by rgnote_id, over one or more
' original invoices read from billmaster, and saves the chosen adjustments. XShowMe stores the
' caller's values in fields, then SetCtrlsAndData builds the grid and SetOriginalInvoiceData fills
' one row per invoice; the dialog opens only if both return True. Grid edit events move the cursor
' between the editable adjustment and paid columns and call CalculateTotal, which enables Save
' only while the summed adjustments are positive and within the note amount. SaveData first clears
' the note's earlier transactions, then writes new ones through comfunc on the shared MySQL
' connection.
Imports MySql.Data.MySqlClient

Public Class XtrafrmInvWoff
    Private mysqlCon As MySqlConnection
    Private services As RaldaDor.Services.Fetch
    Private sascommn As comfunc
    Private rgnote_id As Integer
    Private rgnote_date As String
    Private rgnote_amount As Double
    Private menu_type As Integer
    Private trancation_type As String
    ''' <summary>
    ''' Comma-separated invoice ids from the caller. It selects single or multiple mode in
    ''' SetOriginalInvoiceData and is written back on the note row by
    ''' UpdateRGNoteOriginalInvoiceNumbers.
    ''' </summary>
    Private originalinv_ids As String
    ''' <summary>
    ''' Bill numbers collected while loading the grid, joined with commas, e.g. "A1,B2".
    ''' </summary>
    Private origibalinv_nos As String
    ''' <summary>
    ''' Back colour that marks the read-only grid columns; BeforeEdit compares each column's display
    ''' colour against it.
    ''' </summary>
    Private cellBackColour As Color
    Private showingstr1 As Integer
    Private company_id As Integer
    'Column numbers of the flex grid
    Private Structure flxCols
        Dim billdate As Integer
        Dim billno As Integer
        Dim netamount As Integer
        Dim recdamt As Integer
        Dim rgpaid As Integer
        Dim note As Integer
        Dim rgnoteadjamt As Integer
        Dim balance As Integer
        Dim paid As Integer
        Dim billid As Integer
    End Structure
    Private flxCol As flxCols

    ''' <summary>
    ''' The connection is kept only as a reference; CloseMe does not close it, so the caller still
    ''' owns it.
    ''' </summary>
    Public Sub New(ByVal mysqlconn As MySqlConnection)
        InitializeComponent()
        services = New RaldaDor.Services.Fetch("defaultsas")
        sascommn = New comfunc
        mysqlCon = mysqlconn
    End Sub

    ''' <summary>
    ''' Stores the note details, then shows the dialog modally only when ids were given and setup
    ''' succeeded. An empty or blank id list disposes the form without showing anything.
    ''' </summary>
    Public Sub XShowMe(parent As Form, ByVal origialinvids As String, ByVal rgnoteid As Integer, ByVal rgnotedate As String, ByVal menutype As Integer, ByVal rgnoteamount As Double, ByVal companyid As Integer)
        Me.Text = "Orginal Invoice Clearence"
        company_id = companyid
        rgnote_id = rgnoteid
        rgnote_date = rgnotedate
        menu_type = menutype
        rgnote_amount = rgnoteamount
        originalinv_ids = origialinvids
        origibalinv_nos = ""
        If origialinvids.Trim.Length > 0 Then
            If SetCtrlsAndData() Then
                Me.ShowDialog(parent)
            Else
                CloseMe()
            End If
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Runs on the early-exit paths of XShowMe and from FormClosing. Any exception during disposal
    ''' is swallowed so closing cannot fail.
    ''' </summary>
    Private Sub CloseMe()
        Try
            services = Nothing
            sascommn = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only if the grid was built and SetOriginalInvoiceData loaded at least one
    ''' invoice; any exception shows a message and returns False.
    ''' </summary>
    Private Function SetCtrlsAndData() As Boolean
        Dim ret As Boolean = False
        Try
            services.SetFlexGridAppearance(Me, cellBackColour, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
            ' The transaction type is normalised to trimmed upper case before SaveData passes it
            ' to every master and transaction record.
            trancation_type = sascommn.GetRGNoteTransactionType(menu_type).Trim.ToUpper
            showingstr1 = sascommn.IsThisMenuShowsInGSTR1(menu_type, mysqlCon)
            lblMessage.Text = ""
            ' Save starts disabled and is enabled later only by single-invoice loading or a valid
            ' CalculateTotal.
            btnSave.Enabled = False
            'FlxGrid
            With flxCol
                .billdate = 0
                .billno = 1
                .netamount = 2
                .recdamt = 3
                .rgpaid = 4
                .note = 5
                .balance = 6
                .rgnoteadjamt = 7
                .paid = 8
                .billid = 9
            End With
            With Me.flxGridInvoices
                .AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
                .AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
                ' Starts with just the fixed header row; SetOriginalInvoiceData grows the grid to
                ' one row per invoice.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 10
                .Cols.Fixed = 0

                .Cols(flxCol.billdate).Caption = "INV. DATE"
                .Cols(flxCol.billno).Caption = "INV. NO"
                .Cols(flxCol.netamount).Caption = "AMOUNT"
                .Cols(flxCol.recdamt).Caption = "RECD. AMT"
                .Cols(flxCol.rgpaid).Caption = "RG PAID"
                .Cols(flxCol.note).Caption = "D/C NOTE"
                .Cols(flxCol.balance).Caption = "BALANCE"
                .Cols(flxCol.rgnoteadjamt).Caption = "ADJ. AMT"
                .Cols(flxCol.paid).Caption = "PAID"
                .Cols(flxCol.billid).Caption = "BILLID"

                .Cols(flxCol.billdate).Width = 80
                .Cols(flxCol.billno).Width = 80
                .Cols(flxCol.netamount).Width = 80
                .Cols(flxCol.recdamt).Width = 80
                .Cols(flxCol.rgpaid).Width = 80
                .Cols(flxCol.note).Width = 80
                .Cols(flxCol.balance).Width = 80
                .Cols(flxCol.rgnoteadjamt).Width = 82
                .Cols(flxCol.paid).Width = 58

                .Cols(flxCol.billno).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Cols(flxCol.rgnoteadjamt).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

                .Cols(flxCol.netamount).DataType = GetType(Double)
                .Cols(flxCol.netamount).StyleNew.Format = "f2"

                .Cols(flxCol.recdamt).DataType = GetType(Double)
                .Cols(flxCol.recdamt).StyleNew.Format = "f2"

                .Cols(flxCol.rgpaid).DataType = GetType(Double)
                .Cols(flxCol.rgpaid).StyleNew.Format = "f2"

                .Cols(flxCol.note).DataType = GetType(Double)
                .Cols(flxCol.note).StyleNew.Format = "f2"

                .Cols(flxCol.balance).DataType = GetType(Double)
                .Cols(flxCol.balance).StyleNew.Format = "f2"

                .Cols(flxCol.rgnoteadjamt).DataType = GetType(Double)
                .Cols(flxCol.rgnoteadjamt).StyleNew.Format = "f2"

                ' Paid is edited through a NO/YES drop-down; SaveData reads its displayed text.
                .Cols(flxCol.paid).StyleNew.ComboList = "NO|YES"

                ' These seven columns share cellBackColour, which BeforeEdit treats as read-only,
                ' so only the adjustment and paid columns can be edited.
                .Cols(flxCol.billdate).StyleNew.BackColor = cellBackColour
                .Cols(flxCol.billno).StyleNew.BackColor = cellBackColour
                .Cols(flxCol.netamount).StyleNew.BackColor = cellBackColour
                .Cols(flxCol.recdamt).StyleNew.BackColor = cellBackColour
                .Cols(flxCol.rgpaid).StyleNew.BackColor = cellBackColour
                .Cols(flxCol.note).StyleNew.BackColor = cellBackColour
                .Cols(flxCol.balance).StyleNew.BackColor = cellBackColour

                ' The hidden column carries each invoice's trnasid for SaveData.
                .Cols(flxCol.billid).Visible = False
            End With
            ret = SetOriginalInvoiceData()
        Catch ex As Exception
            ret = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetCtrlsAndData]" + Environment.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ret
    End Function

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub XtrafrmInvWoff_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Me.CloseMe()
    End Sub

    Private Sub XtrafrmInvWoff_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+S saves and a bare Esc closes, both routed through the buttons so their handlers
        ' and enabled state apply.
        If e.Shift = False And e.Control = True And e.Alt = False And e.KeyCode = Keys.S Then 'Ctrl+S
            btnSave.PerformClick()
        End If

        If e.Shift = False And e.Control = False And e.Alt = False And e.KeyCode = Keys.Escape Then 'Esc
            btnClose.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Reads the listed invoices and fills one grid row per invoice. Returns False with a message
    ''' when no rows match or a value fails to convert.
    ''' </summary>
    Private Function SetOriginalInvoiceData() As Boolean
        Dim ret As Boolean = False
        Dim strsql As String = ""
        Dim dt As New DataTable
        Dim cnt As Integer = 0
        Dim balance As Double = 0
        Try
            Me.txtRGNoteAmt.EditValue = rgnote_amount

            ' The id list is rebuilt by ToIdList, so only parsed integers reach the IN clause. The
            ' party name is blank when no account row matches.
            strsql = "select ifnull(concat(accountmaster.acname,' [',accountmaster.cityname,']'),'') as party,billmaster.* from billmaster left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid) where (billmaster.trnasid in (" & ToIdList(originalinv_ids) & "));"
            dt = sascommn.GetData(strsql, mysqlCon, False)
            If dt.Rows.Count > 0 Then
                ' The party label is taken from the first invoice only.
                Me.txtParty.Text = dt.Rows(0).Item("party")
                With Me.flxGridInvoices
                    .BeginUpdate()
                    ' Row 0 is the header, so data rows run from 1 to dt.Rows.Count and cnt starts
                    ' at 1.
                    .Rows.Count = dt.Rows.Count + 1
                    For Each dr As DataRow In dt.Rows
                        cnt = cnt + 1
                        .Item(cnt, flxCol.billdate) = Date.Parse(dr.Item("billdate")).ToString("dd/MM/yyyy")
                        .Item(cnt, flxCol.billno) = dr.Item("bill")
                        origibalinv_nos = origibalinv_nos & dr.Item("bill") & ","
                        .Item(cnt, flxCol.netamount) = dr.Item("netamount")
                        .Item(cnt, flxCol.recdamt) = dr.Item("recpayamount")
                        .Item(cnt, flxCol.rgpaid) = dr.Item("rg_paid")
                        .Item(cnt, flxCol.note) = dr.Item("dcnote")
                        '===
                        balance = (dr.Item("netamount") + dr.Item("tot_al") + dr.Item("dcnote")) - dr.Item("recpayamount") - dr.Item("others") - dr.Item("rg_paid")
                        ' Example: net 1000, tot_al 50, dcnote 20, received 600, others 10,
                        ' rg_paid 100 gives 1070 - 600 - 10 - 100 = 360.
                        .Item(cnt, flxCol.balance) = balance
                        '===
                        .Item(cnt, flxCol.paid) = "NO"
                        .Item(cnt, flxCol.billid) = dr.Item("trnasid")

                        ' With no comma, the whole note amount goes into the one row and Save is
                        ' enabled at once. Any comma, even a trailing one as in "5,", starts every
                        ' row at 0 and leaves Save disabled until CalculateTotal approves a total.
                        If originalinv_ids.Trim.Contains(",") = False Then 'whether single invoice is selected
                            .Item(cnt, flxCol.rgnoteadjamt) = rgnote_amount
                            .Col = flxCol.paid
                            btnSave.Enabled = True
                        Else
                            .Item(cnt, flxCol.rgnoteadjamt) = 0
                            btnSave.Enabled = False
                        End If
                    Next
                    ' Drops the trailing comma added in the loop, e.g. "A1,B2," becomes "A1,B2".
                    origibalinv_nos = Mid(origibalinv_nos.Trim, 1, origibalinv_nos.Length - 1)
                    .Row = 1
                    ' Leaves the cursor on the first row's adjustment cell, ready for input.
                    .Col = flxCol.rgnoteadjamt
                End With
                ret = True
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("Original invoice data is not available.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            ret = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetOriginalInvoiceData]" + Environment.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.flxGridInvoices.EndUpdate()
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Splits on commas, skips blank parts and reparses each part as a Long, e.g. " 12 , 007 ,"
    ''' becomes "12,7". A non-numeric part throws, which the caller's Catch reports.
    ''' </summary>
    Private Function ToIdList(ByVal ids As String) As String
        Dim parts As New List(Of String)
        For Each part As String In ids.Split(","c)
            If part.Trim.Length > 0 Then
                parts.Add(Long.Parse(part.Trim, Globalization.CultureInfo.InvariantCulture).ToString(Globalization.CultureInfo.InvariantCulture))
            End If
        Next
        Return String.Join(",", parts)
    End Function

    Private Sub flxGridInvoices_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxGridInvoices.BeforeEdit
        ' Cancels edits in the read-only coloured columns and moves the cursor back to the
        ' adjustment column.
        If Me.flxGridInvoices.Cols(e.Col).StyleDisplay.BackColor = cellBackColour Then
            e.Cancel = True
            Me.flxGridInvoices.Col = flxCol.rgnoteadjamt
        End If
    End Sub

    ''' <summary>
    ''' After an amount is entered the cursor moves to paid and totals are recalculated. After paid
    ''' it moves to the next row's amount, or to Save on the last row.
    ''' </summary>
    Private Sub flxGridInvoices_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxGridInvoices.AfterEdit
        If e.Col = flxCol.rgnoteadjamt Then
            Me.flxGridInvoices.Col = flxCol.paid
            CalculateTotal()
        End If
        If e.Col = flxCol.paid Then
            If e.Row = Me.flxGridInvoices.Rows.Count - 1 Then
                btnSave.Select()
                btnSave.Focus()
            Else
                Me.flxGridInvoices.Row = e.Row + 1
                Me.flxGridInvoices.Col = flxCol.rgnoteadjamt
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sums the positive adjustment cells only, so zero or negative entries are ignored. Example:
    ''' note 500 and rows 200, 350, -50 give a total of 550 and a balance of -50, so the total turns
    ''' red, the exceed message shows and Save stays disabled.
    ''' </summary>
    Private Sub CalculateTotal()
        Dim totadj As Double = 0
        Try
            btnSave.Enabled = False
            With Me.flxGridInvoices
                For r As Integer = 1 To .Rows.Count - 1
                    If .Item(r, flxCol.rgnoteadjamt) > 0 Then totadj += .Item(r, flxCol.rgnoteadjamt)
                Next
            End With
            Me.txtTotalAdjAmt.EditValue = totadj
            Me.txtBalance.EditValue = Me.txtRGNoteAmt.EditValue - totadj
            ' A total of zero or less is rejected before the upper-limit check.
            If Me.txtTotalAdjAmt.EditValue <= 0 Then
                Me.txtTotalAdjAmt.Properties.Appearance.ForeColor = Color.Red
                Me.lblMessage.Text = "The total adjustment amount not valid"
            ElseIf Me.txtRGNoteAmt.EditValue < Me.txtTotalAdjAmt.EditValue Then
                Me.txtTotalAdjAmt.Properties.Appearance.ForeColor = Color.Red
                Me.lblMessage.Text = "The total adjustment amount cannot exceed the RG/Note amount"
            Else
                Me.txtTotalAdjAmt.Properties.Appearance.ForeColor = Color.Black
                Me.lblMessage.Text = ""
                btnSave.Enabled = True
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[CalculateTotal]" + Environment.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        If SaveData() = True Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when at least one row with a positive adjustment was fully saved; with none it
    ''' returns False and the form stays open.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim ret As Boolean = False
        Dim rgnotemasterID As Integer = 0
        Dim billmasterid As Integer = 0
        Dim billno As String = ""
        Dim rgadjamt As Double = 0
        Dim rgpaidinv As Integer = 0
        Try
            ' Existing transactions for this note are removed first, so saving again replaces
            ' earlier adjustments instead of adding to them.
            sascommn.RemoveRGNoteTransactions(rgnote_id, mysqlCon)
            With Me.flxGridInvoices
                For r As Integer = 1 To .Rows.Count - 1
                    ' Rows with zero or negative adjustment are skipped entirely.
                    If .Item(r, flxCol.rgnoteadjamt) > 0 Then
                        billmasterid = .Item(r, flxCol.billid)
                        billno = .Item(r, flxCol.billno)
                        rgadjamt = .Item(r, flxCol.rgnoteadjamt)
                        ' Only a displayed "no" (any case) maps to 0; any other paid text maps to
                        ' 1.
                        If .GetDataDisplay(r, flxCol.paid).Trim.ToLower = "no" Then
                            rgpaidinv = 0
                        Else
                            rgpaidinv = 1
                        End If
                        ' A new master record is created for each saved row; a non-positive id
                        ' skips that row's transaction and invoice update.
                        rgnotemasterID = sascommn.SaveRGNoteMaster(0, rgnote_id, trancation_type, company_id, mysqlCon)
                        If rgnotemasterID > 0 Then
                            If sascommn.SaveRGNoteTransactions(rgnotemasterID, billmasterid, billno, rgadjamt, rgnote_date, trancation_type, menu_type, showingstr1, company_id, mysqlCon) = True Then
                                sascommn.UpdateRGNoteTransactionsInOriginalInvoice(billmasterid, rgadjamt, rgpaidinv, menu_type, showingstr1, mysqlCon)
                                ' Writes the same invoice number and id lists onto the note row
                                ' after each saved row.
                                UpdateRGNoteOriginalInvoiceNumbers()
                                ret = True
                            End If
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            ret = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveData]" + Environment.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Records the joined bill numbers and the raw id list on the note's own billmaster row, found
    ''' by rgnote_id. Both strings are escaped with MySqlHelper.EscapeString before being inserted
    ''' into the SQL.
    ''' </summary>
    Private Sub UpdateRGNoteOriginalInvoiceNumbers()
        Dim strsql As String = ""
        Try
            strsql = "update billmaster set rg_billno='" & MySqlHelper.EscapeString(origibalinv_nos) & "',rgbillids='" & MySqlHelper.EscapeString(originalinv_ids) & "' where (trnasid=" & rgnote_id & "); commit;"
            sascommn.ExecuteQry(strsql, mysqlCon)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[UpdateRGNoteOriginalInvoiceNumbers]" + Environment.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
