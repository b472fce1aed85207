' Turns the GSTR-3B figures shown on the form into a printable report and posts the net GST
' balances as auto journal vouchers. Generate3BPrintData flattens the 3B grid into a DataTable,
' and Print hands that table to the shared printer, whose preview appears on the second tab.
' Journal generation starts from BTN_GENJV. SaveJV first clears any journals already posted for
' the same To date, menu type and company through DeleteExistedEntries, then writes one voucher
' per non-zero balance row; CreateJournalMenu and a reload follow. JVGenerated, GetGSTPayAccount
' and GetTotalPayBalance query those journals and the garretra ledger, relying on form fields such
' as _Companyid and _MenuType and on the column-index structures.
Imports System.DateTime
Imports C1.C1Excel
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Purchases
Imports DevExpress.XtraEditors

Partial Public Class xtraGST3B
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Declaration"

    ''' <summary>
    ''' Column indexes into FLX_GSTBAL; SaveJV reads the account id from the id column and the
    ''' signed balance from the bal column of each row.
    ''' </summary>
    Structure flxBal
        Dim ac As Integer
        Dim dr As Integer
        Dim cr As Integer
        Dim bal As Integer
        Dim id As Integer
    End Structure

    ''' <summary>
    ''' Column indexes into FLX_3B, used by Generate3BPrintData to copy each cell into the report
    ''' column of the same meaning; the headtype column decides whether a grid row is exported.
    ''' </summary>
    Structure flx3B
        Dim ac As Integer
        Dim gstperc As Integer
        Dim accvlue As Integer
        Dim igst As Integer
        Dim cgst As Integer
        Dim sgst As Integer
        Dim cess As Integer
        Dim totgst As Integer
        Dim headtype As Integer
        Dim gstin As Integer
        Dim lglname As Integer
        Dim year As Integer
        Dim period As Integer
        Dim coname As Integer
        Dim blockname As Integer
        Dim id As Integer
        Dim menutype As Integer
    End Structure

#End Region

    ''' <summary>
    ''' Builds the GSTR3B report table: the first block of columns carries one grid line each, while
    ''' the GST BALANCE block repeats the same form-level balance figures on every row. On an
    ''' exception the message is shown and the table is still returned with whatever rows were added
    ''' so far, so Print always receives a table, possibly a short one.
    ''' </summary>
    Private Function Generate3BPrintData() As DataTable
        Dim dt As New DataTable("GSTR3B")
        Dim dr As DataRow
        Try
            dt.Columns.Add("ACYEAR", GetType(String))
            dt.Columns.Add("PERIOD", GetType(String))
            dt.Columns.Add("COM_NAME", GetType(String))
            dt.Columns.Add("COM_GSTIN", GetType(String))
            dt.Columns.Add("COM_PERSON", GetType(String))
            dt.Columns.Add("ID", GetType(Integer))
            dt.Columns.Add("BOOK", GetType(String))
            dt.Columns.Add("GST_PERC", GetType(Double))
            dt.Columns.Add("MENU_TYPE", GetType(Integer))
            dt.Columns.Add("GST_ONAMT", GetType(Double))
            dt.Columns.Add("IGST", GetType(Double))
            dt.Columns.Add("CGST", GetType(Double))
            dt.Columns.Add("SGST", GetType(Double))
            dt.Columns.Add("CESS", GetType(Double))
            dt.Columns.Add("GST_AMT", GetType(Double))
            dt.Columns.Add("GST_HEADER", GetType(String))

            'GST BALANCE
            dt.Columns.Add("OPENIG", GetType(Double))
            dt.Columns.Add("PBALACE", GetType(Double))
            dt.Columns.Add("PAYCREDIT", GetType(Double))
            dt.Columns.Add("BAL_GST_ONAMT", GetType(Double))
            dt.Columns.Add("BAL_IGST", GetType(Double))
            dt.Columns.Add("BAL_CGST", GetType(Double))
            dt.Columns.Add("BAL_SGST", GetType(Double))
            dt.Columns.Add("BAL_CESS", GetType(Double))
            dt.Columns.Add("BAL_GST_AMT", GetType(Double))

            With FLX_3B
                ' Starts at 1 because row 0 is the grid's fixed header row.
                For i As Integer = 1 To .Rows.Count - 1
                    Dim headtype As String = .GetDataDisplay(i, _flx3B.headtype)
                    ' Only rows whose headtype cell displays blank are exported and every row with
                    ' a head type is skipped, so a grid with 10 data rows of which 3 carry a head
                    ' type yields 7 report rows.
                    If headtype.Trim.Length = 0 Then
                        dr = dt.NewRow()
                        dr("ACYEAR") = .Item(i, _flx3B.year)
                        ' Both date boxes are parsed again for every row; Date.Parse throws on
                        ' unparsable text, which ends the loop in the Catch.
                        dr("PERIOD") = Date.Parse(TXT_DT_FROM.Text).ToString("dd/MM/yy") & " to " & Date.Parse(TXT_DT_TO.Text).ToString("dd/MM/yy")
                        dr("COM_NAME") = .Item(i, _flx3B.coname)
                        dr("COM_GSTIN") = .Item(i, _flx3B.gstin)
                        dr("COM_PERSON") = .Item(i, _flx3B.lglname)
                        dr("ID") = .Item(i, _flx3B.id)
                        dr("BOOK") = .Item(i, _flx3B.ac)
                        ' The rate is printed only when CHK_SHOW_RATE is ticked; otherwise 0 is
                        ' stored so the column still holds a numeric value.
                        If CHK_SHOW_RATE.Checked = True Then
                            dr("GST_PERC") = .Item(i, _flx3B.gstperc)
                        Else
                            dr("GST_PERC") = 0
                        End If
                        dr("MENU_TYPE") = .Item(i, _flx3B.menutype)
                        dr("GST_ONAMT") = .Item(i, _flx3B.accvlue)
                        dr("IGST") = .Item(i, _flx3B.igst)
                        dr("CGST") = .Item(i, _flx3B.cgst)
                        dr("SGST") = .Item(i, _flx3B.sgst)
                        dr("CESS") = .Item(i, _flx3B.cess)
                        dr("GST_AMT") = .Item(i, _flx3B.totgst)
                        dr("GST_HEADER") = .Item(i, _flx3B.blockname)

                        'GST BALANCE
                        dr("OPENIG") = Val(TXT_PER_BAL.Text)
                        ' Val turns blank or non-numeric text into 0, so an empty balance box
                        ' prints as 0 instead of raising an error.
                        dr("PBALACE") = Val(TXT_GST_AMT.Text)
                        dr("PAYCREDIT") = Val(TXT_GST_PAY.Text)
                        ' Balance totals come from form fields and are copied unchanged onto each
                        ' row.
                        dr("BAL_GST_ONAMT") = _OnAmtBal
                        dr("BAL_IGST") = _IgstBal
                        dr("BAL_CGST") = _CgstBal
                        dr("BAL_SGST") = _SgstBal
                        dr("BAL_CESS") = _CessBal
                        dr("BAL_GST_AMT") = _GstBal

                        dt.Rows.Add(dr)
                    End If
                Next
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[Generate3BPrintData]" & Microsoft.VisualBasic.vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dr = Nothing
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Works only while the first tab is selected; when ReportPrint returns True the form switches
    ''' to tab 1, where SASPREVIEW shows the preview. dt_3B feeds the main data table and
    ''' dt_IntSupply the second one.
    ''' </summary>
    Private Sub Print(ByVal dt_3B As DataTable, ByVal dt_IntSupply As DataTable)
        Dim prn As GARRETRA.Printer.Printer
        Try
            Me.Cursor = Cursors.WaitCursor
            If TAB_CTRL.SelectedTabPageIndex = 0 Then
                prn = New GARRETRA.Printer.Printer(_CONN, PRINTMODEL.GSTR3B, 0, 0, _Companyid)
                prn.ReportEmailBody = ""
                prn.ReportEmailSubject = ""
                prn.ReportLayoutComboboxEdit = CMB_LAYOUT
                prn.ReportLayoutRepxFileName = CMB_LAYOUT.Text
                prn.ReportParamSelectedCompanies = _Companyid
                prn.ReportParamTitle = ""
                prn.ReportParamDataTable = dt_3B
                prn.ReportParamDataTable2 = dt_IntSupply
                prn.ReportParamPeriod = ""
                prn.ReportParamWhere = ""
                prn.ReportParamHaving = ""
                If prn.ReportPrint(Me.MdiParent, Common.Enumerations.PrintMethod.PrintPreview, SASPREVIEW, True, 1) = True Then
                    TAB_CTRL.SelectedTabPageIndex = 1
                    SASPREVIEW.Select()
                    SASPREVIEW.Focus()
                End If
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[Print]" & Microsoft.VisualBasic.vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The cursor is reset in Finally so an exception while printing does not leave the
            ' wait cursor showing.
            prn = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns from the preview tab to the parameter tab and puts focus on the from date.
    ''' </summary>
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        If TAB_CTRL.SelectedTabPageIndex = 1 Then
            TAB_CTRL.SelectedTabPageIndex = 0
            TXT_DT_FROM.Select()
            TXT_DT_FROM.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The button caption selects the mode: with the remove caption the journals for the current To
    ''' date are deleted, and any other caption generates them. Both paths reload through BTN_LOAD
    ''' after success so the grids show the new state.
    ''' </summary>
    Private Sub BTN_GENJV_Click(sender As Object, e As EventArgs) Handles BTN_GENJV.Click
        Dim ans As DialogResult
        If BTN_GENJV.Text = "Remove JV [Ctrl+D]" Then
            ans = XtraMessageBox.Show("Are you sure you want to remove auto generated GST journal vouchers?",
                                      My.Application.Info.Title,
                                      MessageBoxButtons.YesNo,
                                      MessageBoxIcon.Question,
                                      MessageBoxDefaultButton.Button2)
            If ans = Windows.Forms.DialogResult.Yes Then
                If DeleteExistedEntries() = True Then
                    BTN_LOAD.PerformClick()
                End If
            End If
        Else
            If CMB_GSTPAYAC.Text.Trim.Length > 0 Then
                ' A comma in the text means more than one account is selected; SaveJV needs a
                ' single EditValue as the payable account.
                If CMB_GSTPAYAC.Text.Contains(",") = True Then
                    XtraMessageBox.Show("Multiple account reference not allowed.",
                                        My.Application.Info.Title,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Exclamation)
                    CMB_GSTPAYAC.Select()
                    CMB_GSTPAYAC.Focus()
                Else
                    ans = XtraMessageBox.Show("Are you sure you want to generate GST auto journals?",
                                              My.Application.Info.Title,
                                              MessageBoxButtons.YesNo,
                                              MessageBoxIcon.Question,
                                              MessageBoxDefaultButton.Button2)
                    If ans = Windows.Forms.DialogResult.Yes Then
                        If SaveJV() = True Then
                            ' The menu entry is created only after the journals were saved, and
                            ' before the reload.
                            CreateJournalMenu()
                            BTN_LOAD.PerformClick()
                            XtraMessageBox.Show("Journal vouchers have been generated.",
                                                My.Application.Info.Title,
                                                MessageBoxButtons.OK,
                                                MessageBoxIcon.Information)
                        End If
                    End If
                End If
            Else
                XtraMessageBox.Show("Account should be specified.",
                                    My.Application.Info.Title,
                                    MessageBoxButtons.OK,
                                    MessageBoxIcon.Exclamation)
                CMB_GSTPAYAC.Select()
                CMB_GSTPAYAC.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Posts one auto journal per non-zero row of FLX_GSTBAL, dated on the To date. Returns True
    ''' only if the earlier entries were cleared and every row saved; the first failed save leaves
    ''' through Exit Try with False, and journals already written for earlier rows stay until the
    ''' next run clears them. When every balance is zero nothing is posted and the result is still
    ''' True.
    ''' </summary>
    Private Function SaveJV() As Boolean
        SaveJV = False


        Dim jv As Integer = 0
        Dim ds As New Common.DataSaver
        ' Converting EditValue to Integer needs a single numeric value; BTN_GENJV rejects a
        ' comma-separated selection before calling here.
        Dim AcGstPay As Integer = CMB_GSTPAYAC.EditValue
        Dim AcBalance As Integer = 0
        Dim menuid As Integer = 0
        Dim jvDate As Date = Date.Parse(TXT_DT_TO.Text)
        Dim amount As Double = 0
        Dim sbal As Boolean = False
        Try
            PBAR.EditValue = 0
            ' _Companyid is refreshed from the company combo before deleting, so both the delete
            ' and the new journals target the selected company.
            _Companyid = _ComFunc.GetCompanyID(CMB_COMP.Text, _CONN, "")
            ' Clearing first keeps generation repeatable: a second run for the same To date
            ' replaces the vouchers instead of adding a second set.
            If DeleteExistedEntries() Then
                With FLX_GSTBAL
                    ' One step per data row, zero-balance rows included, matching the PerformStep
                    ' at the end of each pass.
                    PBAR.Properties.Maximum = .Rows.Count - 1
                    For i As Integer = 1 To .Rows.Count - 1
                        menuid = Val(.Item(i, _flxBal.id))
                        amount = Val(.Item(i, _flxBal.bal))
                        If amount <> 0 Then
                            jv = 0
                            AcBalance = 0
                            ' Zero amounts never get here, so sbal is True for a positive balance
                            ' and False for a negative one; only the magnitude is saved and the
                            ' sign moves into the account order.
                            sbal = Not (amount < 0)
                            amount = Math.Abs(amount)
                            ' jv is passed as 0 and the returned id links the transaction line and
                            ' the ledger entry to this master; a result of 0 or less counts as
                            ' failure.
                            jv = ds.SaveJournalMaster(jv, AcBalance, AcBalance, _MenuType, _Companyid, jvDate, _UserID, AcBalance, "", _CONN, 0, 0, "")

                            If jv > 0 Then
                                ' Both account arguments swap with the sign, along with the
                                ' "1"/"0" flag. Example: a balance of 1500 passes (AcGstPay,
                                ' menuid, "1"); a balance of -1500 passes (menuid, AcGstPay, "0")
                                ' with amount 1500.
                                If ds.SaveJournaltransactions(jv, "",
                                                           CType(IIf(sbal, AcGstPay, menuid), Integer),
                                                           CType(IIf(sbal, menuid, AcGstPay), Integer),
                                                           CType(IIf(sbal, "1", "0"), String),
                                                           amount, 0, 0, 0, 0, 0, "", _CONN, 0, 0, 1, "", 0, True, "") Then
                                    ' Here the accounts go in fixed order, AcGstPay then menuid,
                                    ' and only sbal carries the direction of the entry.
                                    If ds.SaveGARRETRA(jv, sbal, _MenuType, AcBalance, _
                                                    "", "", _
                                                    AcGstPay, menuid, 0, 0, 0, amount, _Companyid, _
                                                    jvDate, 0, 0, "", "", _UserID, _AcYear, AcBalance, _
                                                    "1", _CONN, True, True, "", 2, "", 0, False) = True Then
                                        SaveJV = True
                                    Else
                                        SaveJV = False
                                        Exit Try
                                    End If
                                Else
                                    SaveJV = False
                                    Exit Try
                                End If
                            Else
                                SaveJV = False
                                Exit Try
                            End If
                        End If
                        PBAR.PerformStep()
                        ' DoEvents lets the progress bar repaint while this loop runs on the UI
                        ' thread.
                        Application.DoEvents()
                    Next
                End With
                ' Reached only when no row failed, including the case where no row needed a
                ' journal.
                SaveJV = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SaveJV]" & Microsoft.VisualBasic.vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ds = Nothing
            PBAR.EditValue = 0
        End Try
    End Function

    ''' <summary>
    ''' Adds the "GST Auto Journal" menumaster entry for _MenuType only when IsEntryExist returns
    ''' Nothing, so repeated generation does not add a second entry.
    ''' </summary>
    Private Sub CreateJournalMenu()
        Dim cls As Common.DataSaver = New Common.DataSaver()
        Try
            If IsNothing(_ComFunc.IsEntryExist("menumaster", "trnasid", "menutype", _MenuType, _CONN, "")) Then
                cls.SaveMenuMaster("GST Auto Journal", _MenuType, 0, 0, "1", 0, "T", 0, "0", "Journals", "OUTWARD", 0, "1", "0", 0, 0, "0", "0", _CONN)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[CreateJournalMenu]" & Microsoft.VisualBasic.vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cls = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Removes each auto journal of _MenuType for the current company dated on the To date: for
    ''' each matching journaltrn row its master, its journaltrn_trans lines and its garretra entries
    ''' (billid equal to the master id) are deleted in one batch. Returns True when nothing matched
    ''' or every batch succeeded, and False at the first failed batch.
    ''' </summary>
    Private Function DeleteExistedEntries() As Boolean
        DeleteExistedEntries = False

        Dim qry As String = ""
        Dim dt As New DataTable
        Dim id As Integer = 0
        ' Formatted yyyy/MM/dd for the SQL literal; MySQL accepts this delimiter in DATE values.
        Dim fdt As String = Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd")
        Try
            PBAR.EditValue = 0
            qry = "select * from journaltrn where (TransDate='" & fdt & "') and " & _
                  "(mnuType=" & _MenuType & ") and (CompanyID=" & _Companyid & ");"
            dt = _ComFunc.GetData(qry, _CONN, False)
            If dt.Rows.Count > 0 Then
                PBAR.Properties.Maximum = dt.Rows.Count
                For Each r As DataRow In dt.Rows
                    id = Val(r("trnasid"))
                    'Delete on Journalmaster
                    qry = "delete from journaltrn where (trnasid=" & id & "); commit;"
                    'Delete on JournalTrans
                    qry &= "delete from journaltrn_trans where (mastertransid=" & id & "); commit;"
                    'Delete GARRETRA Entries
                    qry &= "delete from garretra where (billid=" & id & ") and (MenuType=" & _MenuType & ") and (companyid=" & _Companyid & "); commit;"
                    ' Each delete in the batch is followed by its own commit, so deletes that ran
                    ' before a failure are not undone.
                    If _ComFunc.ExecuteQry(qry, _CONN) = False Then
                        Return DeleteExistedEntries
                    End If
                    PBAR.PerformStep()
                    Application.DoEvents()
                Next
            End If
            DeleteExistedEntries = True
        Catch ex As Exception
            XtraMessageBox.Show("[DeleteExistedEntries]" & Microsoft.VisualBasic.vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then
                dt.Dispose()
            End If
            PBAR.EditValue = 0
        End Try
    End Function

    ''' <summary>
    ''' Changing company disables generating journals and the 3B form, because the loaded grids
    ''' still hold the previous company's figures.
    ''' </summary>
    Private Sub CMB_COMP_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_COMP.SelectedIndexChanged
        BTN_GENJV.Enabled = False
        BTN_FORM3B.Enabled = False
    End Sub

    ''' <summary>
    ''' Shared by both date boxes: a plain Enter moves focus to the next control as Tab would, while
    ''' Enter with Ctrl, Shift or Alt is left alone.
    ''' </summary>
    Private Sub TXT_DT_FROM_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_DT_TO.KeyDown, TXT_DT_FROM.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Reports whether auto journals exist for the To date by looking for a journal line whose
    ''' account is not in GetSelectedGSTAccountIDs; limit 1 keeps it an existence test. On a hit it
    ''' sets _JVGenerated and refreshes the payable balance through SetGSTPayableBalance, otherwise
    ''' it clears the flag.
    ''' </summary>
    Private Function JVGenerated() As Boolean
        JVGenerated = False

        Dim qry As String = ""
        Dim tdt As String = Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd")
        Dim dt As New DataTable
        Dim stracID As String = GetSelectedGSTAccountIDs()
        Try
            qry = "select journaltrn.trnasid,accountmaster.acname,journaltrn_trans.mainacid as id from journaltrn left join journaltrn_trans on (journaltrn.trnasid=journaltrn_trans.mastertransid) " &
                  "left join accountmaster on (accountmaster.trnasid=journaltrn_trans.mainacid) where (journaltrn.mnutype=" & _MenuType & ") and " &
                  "(journaltrn.transdate='" & tdt & "') and (journaltrn.companyid=" & _Companyid & ") " &
                  "and (journaltrn_trans.mainacid not in (" & stracID & ")) group by journaltrn.trnasid " &
                  "order by journaltrn_trans.trnasid limit 1;"
            dt = _ComFunc.GetData(qry, _CONN, False)
            If dt.Rows.Count > 0 Then
                JVGenerated = True
                ' The field keeps the result for use outside this call, while the return value
                ' serves only the caller.
                _JVGenerated = True
                SetGSTPayableBalance()
            Else
                _JVGenerated = False
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[JVGenerated]" & Microsoft.VisualBasic.vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then
                dt.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns the account of the first journal line outside the selected GST accounts, taken from
    ''' any auto journal of this company on any date; 0 when no such line exists or the query fails.
    ''' </summary>
    Private Function GetGSTPayAccount() As Integer
        GetGSTPayAccount = 0

        Dim qry As String = ""
        Dim dt As New DataTable
        Dim stracID As String = GetSelectedGSTAccountIDs()
        Try
            qry = "select journaltrn_trans.mainacid as id from journaltrn left join journaltrn_trans on (journaltrn.trnasid=journaltrn_trans.mastertransid) " &
                  "left join accountmaster on (accountmaster.trnasid=journaltrn_trans.mainacid) where (journaltrn.mnutype=" & _MenuType & ") and " &
                  "(journaltrn.companyid=" & _Companyid & ") " &
                  "and (journaltrn_trans.mainacid not in (" & stracID & ")) group by journaltrn.trnasid " &
                  "order by journaltrn_trans.trnasid limit 1;"
            dt = _ComFunc.GetData(qry, _CONN, False)
            If dt.Rows.Count > 0 Then
                GetGSTPayAccount = CType(dt.Rows(0)("id"), Integer)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetGSTPayAccount]" & Microsoft.VisualBasic.vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then
                dt.Dispose()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Balance of the payable account as debits minus credits in garretra from the company's period
    ''' start to the To date, where ifnull turns an empty sum into 0. With addCurrentBalance the GST
    ''' in TXT_GST_AMT is added: debits 5000, credits 3000 and TXT_GST_AMT 1200 give 2000 + 1200 =
    ''' 3200. Returns 0 when no account or several accounts are selected.
    ''' </summary>
    Private Function GetTotalPayBalance(ByVal addCurrentBalance As Boolean) As Double
        GetTotalPayBalance = 0

        Dim qry As String = ""
        Dim dt As New DataTable
        Dim _fdt As String = _Verify.GetCompanyPediodStart(_Companyid, _CONN, 0, "").ToString("yyyy/MM/dd")
        Dim _tdt As String = Date.Parse(TXT_DT_TO.Text).ToString("yyyy/MM/dd")
        Try
            If CMB_GSTPAYAC.Text.Trim.Length > 0 Then
                If CMB_GSTPAYAC.Text.Contains(",") = False Then
                    qry = "select ifnull(sum(dramount)-sum(cramount),0) as bal from garretra " &
                          "where (garretra.acdate between '" & _fdt & "' and '" & _tdt & "') and " &
                          "(garretra.companyid in (" & _Companyid & ")) and (garretra.actrnasid=" & CMB_GSTPAYAC.EditValue & ");"
                    dt = _ComFunc.GetData(qry, _CONN, False)
                    If addCurrentBalance = True Then
                        GetTotalPayBalance = Val(dt.Rows(0)("bal")) + Val(TXT_GST_AMT.Text)
                    Else
                        GetTotalPayBalance = Val(dt.Rows(0)("bal"))
                    End If
                Else
                    GetTotalPayBalance = 0
                End If
            Else
                GetTotalPayBalance = 0
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetTotalPayBalance]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then
                dt.Dispose()
            End If
        End Try
    End Function

End Class
