' Handles the receipt form's two grids: which bill-grid cells may be edited, and how each edited
' pay-grid row is checked and filled in. It also fills the add/less, alias and bank pick lists
' from the database and refreshes the slip text when the voucher date changes. A pay row is filled
' in one column at a time: description, journal flag, rate, on-amount, amount, then remark. After
' each valid edit the cursor moves to the next column. SetALData and CalculateAddLess fill in the
' row's hidden columns and compute its totals. FLX_PAY_AfterEdit links each pay row to the bill
' currently selected in FLX_BILLS.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports RaldaDor.Services

Partial Public Class xtraReceiptDetail
    Inherits DevExpress.XtraEditors.XtraForm

#Region "[--FLX_BILL--]"
    ''' <summary>
    ''' Only some bill-grid cells may be edited. Type and bill cells always stay editable. Any other
    ''' column is refused, and the cursor jumps to Remark on PART/RG rows or to currentpay on other
    ''' rows.
    ''' </summary>
    Private Sub FLX_BILLS_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_BILLS.BeforeEdit

        Select Case e.Col
            Case _fcBills.types, _fcBills.bill
                Exit Sub
            Case _fcBills.Remark
                ' A remark needs a real bill, so rows whose billid reads as 0 or blank are locked.
                If Val(FLX_BILLS.GetDataDisplay(e.Row, _fcBills.billid)) = 0 Then e.Cancel = True
                Exit Sub
            Case _fcBills.currentpay
                ' PART and RG rows get no direct payment entry. On other rows, payment is allowed
                ' only when a bill id is present.
                If FLX_BILLS.GetDataDisplay(e.Row, _fcBills.types).ToUpper = "PART" Or FLX_BILLS.GetDataDisplay(e.Row, _fcBills.types).ToUpper = "RG" Then
                    e.Cancel = True
                Else
                    If Val(FLX_BILLS.GetDataDisplay(e.Row, _fcBills.billid)) = 0 Then e.Cancel = True

                End If
            Case Else

                If FLX_BILLS.GetDataDisplay(e.Row, _fcBills.types).ToUpper = "PART" Or FLX_BILLS.GetDataDisplay(e.Row, _fcBills.types).ToUpper = "RG" Then
                    e.Cancel = True
                    FLX_BILLS.Col = _fcBills.Remark
                Else
                    e.Cancel = True
                    FLX_BILLS.Col = _fcBills.currentpay
                End If
        End Select
    End Sub
#End Region

#Region "[--FLX_PAY--]"
    Private Sub LoadAddLessItems()
        Dim sqlRs As String = "select * from addless_master order by ShowOrder;"
        Dim sqlDT As New DataTable
        ' The list starts with a pipe, so the cell also accepts typed text. SetALData then checks
        ' that text against addless_master.
        Dim CList As String = "|"
        Try
            ' The list is cleared first, so a failed query leaves an empty list rather than a
            ' stale one.
            FLX_PAY.Cols(_fcPay.types).StyleNew.ComboList = ""
            sqlDT = _Services.ExecuteQuery(sqlRs, _CONN).Tables(0)

            For Each sqlRow As DataRow In sqlDT.Rows
                CList &= sqlRow.Item("ALDescptn").ToString.ToUpper & "|"
            Next
            ' RECEIPT always comes last, after the table rows. For example, rows "Freight" and
            ' "tds" give "|FREIGHT|TDS|RECEIPT".
            CList &= "RECEIPT"
            FLX_PAY.Cols(_fcPay.types).StyleNew.ComboList = CList
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadAddLessItems]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            sqlDT.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Hooked to TXT_CLG_DATE, so any change to the clearing date recalculates interest.
    ''' </summary>
    Private Sub CHQ_DT_TextChanged(sender As Object, e As EventArgs) Handles TXT_CLG_DATE.TextChanged
        CalculateInterest()
    End Sub

    Private Sub LoadAlias()
        Dim sqlRs As String = ""
        Dim sqlDT As New DataTable
        With CMB_ALIAS
            Try

                ' Loads the party's past aliases, newest first. The party id comes from
                ' TXT_PARTY.Tag, read with Val, so a missing tag becomes 0.
                sqlRs = "select distinct ACALIAS from recdtrn where (AcTransID=" & Val(TXT_PARTY.Tag) & ") having (ACALIAS<>'') order by TransDate desc;"
                sqlDT = _Services.ExecuteQuery(sqlRs, _CONN).Tables(0)

                .Properties.BeginUpdate()
                .Properties.Items.Clear()

                For Each sqlRow As DataRow In sqlDT.Rows
                    .Properties.Items.Add(sqlRow.Item("ACALIAS"))
                Next
                ' The blank entry goes last, so index 0 picks the most recent alias when one
                ' exists. With no history, index 0 is the blank entry.
                .Properties.Items.Add("")
                .Properties.EndUpdate()
                .SelectedIndex = 0
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show("[LoadAddLessItems]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                sqlDT.Dispose()
            End Try
        End With
    End Sub

    Private Sub LoadBanks()
        Dim sqlRs As String = ""
        Dim sqlDT As New DataTable
        With CMB_BANK
            Try

                sqlRs = "select distinct BANK from recdtrn having (BANK<>'') order by TransDate desc;"
                sqlDT = _Services.ExecuteQuery(sqlRs, _CONN).Tables(0)

                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                ' The blank entry goes first here, so bank selection starts empty even when
                ' history exists.
                .Properties.Items.Add("")
                For Each sqlRow As DataRow In sqlDT.Rows
                    .Properties.Items.Add(sqlRow.Item("BANK"))
                Next
                .Properties.EndUpdate()
                .SelectedIndex = 0
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show("[LoadBanks]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                sqlDT.Dispose()
            End Try
        End With
    End Sub

    Private Sub GenerateSlipNo()
        Dim sqlRs As String = ""
        Try
            ' _SLIPNO takes the next number for this menu type and company. The textbox shows the
            ' voucher date as day and month instead, e.g. 05/03 shown as "0503" under a day-first
            ' culture.
            _SLIPNO = _Services.GetMaxNo("recdtrn", "slip", "mnuType=" & _MENUTYPE & " and CompanyID=" & _COMPANYID, _CONN)
            ' Date.Parse throws on text that is not yet a full date. That exception is caught
            ' below and shown as a message.
            sqlRs = Date.Parse(TXT_VH_DATE.Text).ToString("ddMM")

            TXT_SLIPNO.Text = sqlRs
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetSlipNo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub TXT_VH_DATE_TextChanged(sender As Object, e As EventArgs) Handles TXT_VH_DATE.TextChanged
        ' The date text can change before a connection exists, and GetMaxNo needs one, so those
        ' changes are skipped.
        If Not IsNothing(_CONN) Then
            GenerateSlipNo()
        End If
    End Sub

#End Region

    Private Sub FLX_PAY_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_PAY.AfterEdit
        Dim _ParentBill As Integer
        ' Every pay row is tied to whichever bill row is currently selected in FLX_BILLS.
        _ParentBill = Val(FLX_BILLS.GetDataDisplay(FLX_BILLS.Row, _fcBills.billid))
        With FLX_PAY
            Select Case e.Col
                Case _fcPay.types
                    If .GetDataDisplay(e.Row, e.Col).Trim.Length > 0 Then
                        ' The description is kept only when IsDescriptionSelected returns False.
                        ' Otherwise the type and typeid are cleared.
                        If Not IsDescriptionSelected(e.Row) Then
                            Select Case FLX_PAY.GetDataDisplay(e.Row, e.Col).ToUpper
                                Case "RECEIPT"
                                    ' A RECEIPT amount above the cheque balance is capped. For
                                    ' example, 1500 against a balance of 1000 becomes "1000.00".
                                    ' In that case SetALData is not run on this edit.
                                    If Val(FLX_PAY.GetDataDisplay(e.Row, _fcPay.Amount)) > Val(TXT_CHQ_BALANCE.Text) Then
                                        DevExpress.XtraEditors.XtraMessageBox.Show("Received amount exceeded.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                        .Item(e.Row, _fcPay.Amount) = Val(TXT_CHQ_BALANCE.Text).ToString("0.00")
                                    Else
                                        If SetALData(.GetDataDisplay(e.Row, e.Col), e.Row, _ParentBill) Then .Col = _fcPay.Amount
                                    End If
                                Case Else
                                    If SetALData(.GetDataDisplay(e.Row, e.Col), e.Row, _ParentBill) Then
                                        ' Journal flag default: the first row and any row after a
                                        ' blank flag get "NO". A row after a filled flag copies
                                        ' it, unless its own flag is already set.
                                        If e.Row = 1 Then
                                            .Item(e.Row, _fcPay.JournalVoucher) = "NO"
                                        ElseIf .GetDataDisplay(e.Row - 1, _fcPay.JournalVoucher).Trim.Length = 0 Then
                                            .Item(e.Row, _fcPay.JournalVoucher) = "NO"
                                        Else
                                            If .GetDataDisplay(e.Row, _fcPay.JournalVoucher).Trim.Length = 0 Then
                                                .Item(e.Row, _fcPay.JournalVoucher) = .GetDataDisplay(e.Row - 1, _fcPay.JournalVoucher)
                                            End If
                                        End If
                                        .Col = _fcPay.JournalVoucher
                                    End If
                            End Select
                        Else
                            .Item(e.Row, _fcPay.types) = ""
                            .Item(e.Row, _fcPay.typeid) = 0
                        End If
                    Else
                        DevExpress.XtraEditors.XtraMessageBox.Show("Specified description not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                Case _fcPay.JournalVoucher
                    Select Case .GetDataDisplay(e.Row, e.Col).ToUpper
                        Case "YES"
                            ' A journal can only be posted against a linked account, so YES
                            ' without an alacid falls back to NO.
                            If Val(.GetDataDisplay(e.Row, _fcPay.alacid)) = 0 Then
                                DevExpress.XtraEditors.XtraMessageBox.Show("There is no reference account specified with this description to pass journal.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                .Item(e.Row, e.Col) = "NO"
                            Else
                                .Col = _fcPay.rate
                            End If
                        Case Else
                            .Col = _fcPay.rate
                    End Select
                Case _fcPay.rate
                    ' A zero or negative rate stops here, and the cursor stays on the rate cell.
                    If Val(.GetDataDisplay(e.Row, _fcPay.rate)) <= 0 Then
                        DevExpress.XtraEditors.XtraMessageBox.Show("Specified rate not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Else
                        CalculateAddLess(e.Row)
                        .Col = _fcPay.onamt
                    End If
                Case _fcPay.onamt
                    CalculateAddLess(e.Row)
                    .Col = _fcPay.Amount
                Case _fcPay.Amount
                    ' A negative typeid marks a RECEIPT row, which SetALData sets to -1. Only
                    ' those rows are capped by GetChequeBalance for this row.
                    If Val(.GetDataDisplay(e.Row, _fcPay.typeid)) < 0 Then
                        Dim _Balance As Double = GetChequeBalance(e.Row)
                        If Val(FLX_PAY.GetDataDisplay(e.Row, e.Col)) > _Balance Then
                            DevExpress.XtraEditors.XtraMessageBox.Show("Amount exceeded.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            .Item(e.Row, e.Col) = _Balance.ToString("0.00")
                        Else
                            CalculateAddLess(e.Row)
                            .Col = _fcPay.Remark
                        End If
                    Else
                        CalculateAddLess(e.Row)
                        .Col = _fcPay.Remark
                    End If
                Case _fcPay.Remark
                    ' When the balance is used up, control returns to the bill grid. Otherwise a
                    ' new pay row is added below this one for the next entry.
                    If Val(.GetDataDisplay(e.Row, _fcPay.Balance)) <= 0 Then
                        MoveBackToBillGrd()
                    Else
                        InsertNewRow(FLX_PAY, e.Row)
                    End If
            End Select

        End With
    End Sub

    ''' <summary>
    ''' Fills the hidden add/less columns of one pay row from its description and returns
    ''' CalculateAddLess's result. It returns False when the description is unknown or an error
    ''' occurs. Callers move the cursor only on True.
    ''' </summary>
    Private Function SetALData(ByVal pALDesc As String, ByVal pRow As Integer, ByVal pbillid As Integer) As Boolean
        Dim _RetVal As Boolean = False
        Dim sqlRs As String = ""
        Dim sqlDT As DataTable = New DataTable
        With FLX_PAY
            Try
                ' The bill id is written before any lookup, so it stays set even when the
                ' description turns out to be invalid.
                .Item(pRow, _fcPay.billid) = pbillid
                If String.Equals(pALDesc, "RECEIPT", StringComparison.OrdinalIgnoreCase) Then
                    .Item(pRow, _fcPay.types) = "RECEIPT"
                    ' RECEIPT has no master row, so typeid and alid get -1 as its marker. Its
                    ' rate, amount and posting fields are zeroed or blanked.
                    .Item(pRow, _fcPay.typeid) = -1
                    .Item(pRow, _fcPay.rate) = 0
                    .Item(pRow, _fcPay.onamt) = 0
                    .Item(pRow, _fcPay.alid) = -1
                    .Item(pRow, _fcPay.alacid) = 0
                    .Item(pRow, _fcPay.albehavior) = ""
                    .Item(pRow, _fcPay.alout_kind) = ""
                    .Item(pRow, _fcPay.alacpost) = ""
                    .Item(pRow, _fcPay.alformula) = ""
                    .Item(pRow, _fcPay.alcalwithbill) = ""
                    .Item(pRow, _fcPay.JournalVoucher) = ""
                    _RetVal = CalculateAddLess(pRow)
                Else
                    ' The description is escaped before it goes into the SQL. A Nothing value is
                    ' sent as an empty string.
                    sqlRs = "select * from addless_master where (ALDescptn='" & MySqlHelper.EscapeString(If(pALDesc, "")) & "');"
                    sqlDT = _Services.ExecuteQuery(sqlRs, _CONN).Tables(0)
                    If sqlDT.Rows.Count > 0 Then
                        ' If more than one master row matches, each overwrites the last, so the
                        ' final row's values win.
                        For Each dataRow As DataRow In sqlDT.Rows
                            .Item(pRow, _fcPay.types) = dataRow.Item("ALDescptn")
                            ' The master column names TrnasID and AcTrnasID are spelled that way
                            ' in the table and must be kept as is.
                            .Item(pRow, _fcPay.typeid) = Val(dataRow.Item("TrnasID"))
                            ' A nonzero rate the user already typed is kept. The master rate is
                            ' used only when the cell reads 0.
                            If Val(.GetDataDisplay(pRow, _fcPay.rate)) = 0 Then
                                .Item(pRow, _fcPay.rate) = Val(dataRow.Item("RateAmount"))
                            End If
                            .Item(pRow, _fcPay.alid) = Val(dataRow.Item("TrnasID"))
                            .Item(pRow, _fcPay.alacid) = Val(dataRow.Item("AcTrnasID"))
                            .Item(pRow, _fcPay.albehavior) = dataRow.Item("ALBehavior")
                            .Item(pRow, _fcPay.alout_kind) = dataRow.Item("ALOutput")
                            .Item(pRow, _fcPay.alacpost) = dataRow.Item("ALAcPosting")
                            .Item(pRow, _fcPay.alformula) = dataRow.Item("ALFormula")
                            .Item(pRow, _fcPay.alcalwithbill) = dataRow.Item("ALCalWithBillAmt")
                        Next
                        _RetVal = CalculateAddLess(pRow)
                    Else
                        ' The account and add/less ids are reset so an unknown description cannot
                        ' keep ids from an earlier entry.
                        .Item(pRow, _fcPay.alacid) = 0
                        .Item(pRow, _fcPay.alid) = 0
                        DevExpress.XtraEditors.XtraMessageBox.Show("Specified description doesn't exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If
            Catch ex As Exception
                _RetVal = False
                DevExpress.XtraEditors.XtraMessageBox.Show("[SetALData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                sqlDT.Dispose()
            End Try
        End With
        Return _RetVal

    End Function


End Class
