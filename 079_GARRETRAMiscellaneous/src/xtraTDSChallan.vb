' Loads TDS ledger entries for the chosen company and period from the `tds_regtr` stored procedure
' into FLX_ENTRY. The user ticks rows, stamps a challan number and date on them, saves them back
' to the `garretra` table, and can preview a report. The flow is: the constructor opens `_CONN`;
' xShow calls SetCtrl to build the grids and lookups; BTN_LOAD runs LoadInvoices, which calls
' GetTDSData; Apply and Save then act on the ticked rows. Every method addresses columns through
' the indexes in `_flxCol`, and FLX_TOTAL mirrors that layout for the totals row. Save takes the
' challan values from the text boxes, while Preview reads them from the grid cells.
Imports GARRETRA.Accounts
Imports MySql.Data.MySqlClient
Imports GARRETRA.Printer
Imports GARRETRA.Common.Enumerations
Imports DevExpress.XtraEditors
Public Class xtraTDSChallan
    ''' <summary>
    ''' Shared fetch service. It supplies the connection string, the grid appearance and the splash
    ''' handling used across the form.
    ''' </summary>
    Dim _Services As RaldaDor.Services.Fetch
    Dim _CONN As MySqlConnection
    Dim _COMNFNC As GARRETRA.Common.comfunc
    Dim _DATASAVE As GARRETRA.Common.DataSaver
    Dim _CTRLBNDING As GARRETRA.Common.ControlBindings
    ''' <summary>
    ''' Set by xShow and replaced whenever CMB_COMPANY changes. It is used in the where clause and
    ''' in the printer setup.
    ''' </summary>
    Dim _COMPNAYID As Integer
    Dim _USERID As Integer
    Dim _Validator As GARRETRA.Validators.verify
    ''' <summary>
    ''' Fixed value assigned in the constructor and passed to the report printer in
    ''' BTN_PREVIEW_Click.
    ''' </summary>
    Private MENU_TYPE As Integer
    ''' <summary>
    ''' Company period bounds held as yyyy/MM/dd text. They are embedded directly in the SQL
    ''' condition and parsed again by GetPeriod.
    ''' </summary>
    Dim fromdate As String
    Dim todate As String
    Dim _flxCol As flxCol
    ''' <summary>
    ''' Holds the column index of each grid field, so FLX_ENTRY and FLX_TOTAL can be addressed by
    ''' name. The values are assigned in SetCtrl and must stay below the Cols.Count of 17 set there.
    ''' </summary>
    Public Structure flxCol
        Dim srno As Integer
        Dim sel As Integer
        Dim book As Integer
        Dim dt As Integer
        Dim bno As Integer
        Dim pan As Integer
        Dim party As Integer
        Dim tdsperc As Integer
        Dim tdsonamt As Integer
        Dim tdsamt As Integer
        Dim chalnno As Integer
        Dim chalndt As Integer
        Dim billid As Integer
        Dim party_head As Integer
        Dim tdsac_head As Integer
        Dim menu_type As Integer
        Dim coid As Integer
    End Structure
    ''' <summary>
    ''' Opens the MySQL connection once for the life of the form. If opening fails, the error is
    ''' shown and CloseMe releases the helpers and disposes the form.
    ''' </summary>
    Public Sub New(ByVal database As String)
        Me.InitializeComponent()
        Me.MENU_TYPE = 11062022
        Me._COMNFNC = New GARRETRA.Common.comfunc()
        Me._DATASAVE = New GARRETRA.Common.DataSaver()
        Me._Services = New RaldaDor.Services.Fetch(database)
        Me._CTRLBNDING = New GARRETRA.Common.ControlBindings()
        Me._Validator = New GARRETRA.Validators.verify()
        ' Add any initialization after the InitializeComponent() call.
        Me._CONN = New MySqlConnection(Me._Services.GetConnectionString)
        Try
            Me._CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.CloseMe()
        End Try
    End Sub
    ''' <summary>
    ''' SetCtrl must succeed before the form is shown; on failure the form is cleaned up instead.
    ''' SetColWidth runs after Show, so it works from the grid's width once the form is displayed.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal CompanyID As Integer, ByVal UserID As Integer)
        Me.MdiParent = parant
        Me.Text = "TDS Challan Entry"
        Me._COMPNAYID = CompanyID
        Me._USERID = UserID
        If (Me.SetCtrl()) Then
            Me.Show()
            Me.SetColWidth()
            Me.CMB_COMPANY.Focus()
        Else
            Me.CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' Prepares the lookups, the company period bounds and both grids. It returns True only if
    ''' every step completes; any exception shows a message and returns False, which makes xShow
    ''' close the form.
    ''' </summary>
    Private Function SetCtrl() As Boolean
        Dim flag As Boolean = False
        Dim GridColor As System.Drawing.Color
        Dim LayoutPath As String = My.Application.Info.DirectoryPath & "\Reports\" & "TDSCHALLAN"
        Try
            ' `GridColor` is handed to this call and later applied as the back colour of the data
            ' columns.
            Me._Services.SetFlexGridAppearance(Me, GridColor, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)
            ' Save, Preview and Apply stay disabled until a load succeeds in BTN_LOAD_Click.
            BTN_SAVE.Enabled = False
            BTN_PREVIEW.Enabled = False
            BTN_APPLY.Enabled = False
            ' Index 2 matches neither case in GetTDSData's challan filter, so by default both
            ' filed and unfiled entries are loaded.
            CMB_FILTER.SelectedIndex = 2
            TAB_CTRL.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
            ' Tab headers are hidden. Pages are switched only in code, by Preview (to page 1) and
            ' Back (to page 0).
            TAB_CTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            TXT_CHALN_DT.EditValue = Now
            Me._CTRLBNDING.SetMonthNameCheckedCombo(CMB_MONTH, False, False)
            Me._CTRLBNDING.SetCompanyCmbList(CMB_COMPANY, Me._CONN, Me._COMPNAYID, "")
            Me._CTRLBNDING.SetAccountCheckedCmbList(CMB_TDSAC, Me._CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.TDS, "")
            Me._CTRLBNDING.SetAccountCheckedCmbList(CMB_PARTY, Me._CONN, GARRETRA.Common.Enumerations.ACCOUNTTYPES.TDS, "")
            Me._COMNFNC.LoadLayouts(Me.CMB_LAYOUT, LayoutPath, "", True, False, 0, Nothing, False)
            ' The bounds come from the company passed to xShow. Changing CMB_COMPANY later does
            ' not refresh them.
            Me.fromdate = Me._Validator.GetCompanyPediodStart(Me._COMPNAYID, Me._CONN, 0, "").ToString("yyyy/MM/dd")
            Me.todate = Me._Validator.GetCompanyPediodEnd(Me._COMPNAYID, Me._CONN, 0, "").ToString("yyyy/MM/dd")
            ' These indexes must agree with Cols.Count below. Adding a column means extending both
            ' the structure and this block.
            With _flxCol
                .srno = 0
                .sel = 1
                .book = 2
                .dt = 3
                .bno = 4
                .pan = 5
                .party = 6
                .tdsperc = 7
                .tdsonamt = 8
                .tdsamt = 9
                .chalnno = 10
                .chalndt = 11
                .billid = 12
                .party_head = 13
                .tdsac_head = 14
                .menu_type = 15
                .coid = 16
            End With
            With FLX_ENTRY
                .AllowFiltering = True
                ' Only the header row exists until LoadInvoices sizes the grid. Cols.Fixed = 1
                ' keeps the SRNO column frozen.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 17
                .Cols.Fixed = 1
                .Cols(_flxCol.srno).Caption = "SRNO"
                .Cols(_flxCol.sel).Caption = ""
                .Cols(_flxCol.book).Caption = "TDS ACCOUNT"
                .Cols(_flxCol.dt).Caption = "DATE"
                .Cols(_flxCol.bno).Caption = "BILL"
                .Cols(_flxCol.pan).Caption = "PAN"
                .Cols(_flxCol.party).Caption = "PARTY"
                .Cols(_flxCol.tdsperc).Caption = "TDS %"
                .Cols(_flxCol.tdsonamt).Caption = "ON AMOUNT"
                .Cols(_flxCol.tdsamt).Caption = "AMOUNT"
                .Cols(_flxCol.chalnno).Caption = "CHALLAN"
                .Cols(_flxCol.chalndt).Caption = "DATE"
                .Cols(_flxCol.billid).Caption = "BILLID"
                .Cols(_flxCol.party_head).Caption = "PARTY_HEAD"
                .Cols(_flxCol.tdsac_head).Caption = "TDSAC_HEAD"
                .Cols(_flxCol.menu_type).Caption = "MENU_TYPE"
                .Cols(_flxCol.coid).Caption = "COID"


                .Cols(_flxCol.srno).Width = 45
                .Cols(_flxCol.sel).Width = 45
                .Cols(_flxCol.book).Width = 150
                .Cols(_flxCol.dt).Width = 80
                .Cols(_flxCol.bno).Width = 90
                .Cols(_flxCol.pan).Width = 105
                .Cols(_flxCol.party).Width = 100
                .Cols(_flxCol.tdsperc).Width = 60
                .Cols(_flxCol.tdsonamt).Width = 100
                .Cols(_flxCol.tdsamt).Width = 80
                .Cols(_flxCol.chalnno).Width = 110
                .Cols(_flxCol.chalndt).Width = 80

                ' The hidden columns carry keys for UpdateData (bill id, menu type, company id)
                ' and group headers for GeneratePrintData.
                .Cols(_flxCol.billid).Visible = False
                .Cols(_flxCol.party_head).Visible = False
                .Cols(_flxCol.tdsac_head).Visible = False
                .Cols(_flxCol.menu_type).Visible = False
                .Cols(_flxCol.coid).Visible = False

                ' The Boolean type makes the grid draw the selection column as check boxes. The
                ' numeric columns use Double with a 0.00 format so totals and the report can read
                ' plain decimals.
                .Cols(_flxCol.sel).DataType = GetType(Boolean)
                .Cols(_flxCol.tdsperc).DataType = GetType(Double)
                .Cols(_flxCol.tdsonamt).DataType = GetType(Double)
                .Cols(_flxCol.tdsamt).DataType = GetType(Double)
                .Cols(_flxCol.tdsperc).Format = "0.00"
                .Cols(_flxCol.tdsonamt).Format = "0.00"
                .Cols(_flxCol.tdsamt).Format = "0.00"

                .Cols(_flxCol.book).StyleNew.BackColor = GridColor
                .Cols(_flxCol.dt).StyleNew.BackColor = GridColor
                .Cols(_flxCol.bno).StyleNew.BackColor = GridColor
                .Cols(_flxCol.pan).StyleNew.BackColor = GridColor
                .Cols(_flxCol.party).StyleNew.BackColor = GridColor
                .Cols(_flxCol.tdsperc).StyleNew.BackColor = GridColor
                .Cols(_flxCol.tdsonamt).StyleNew.BackColor = GridColor
                .Cols(_flxCol.tdsamt).StyleNew.BackColor = GridColor
                .Cols(_flxCol.chalnno).StyleNew.BackColor = GridColor
                .Cols(_flxCol.chalndt).StyleNew.BackColor = GridColor
                .Cols(_flxCol.sel).StyleNew.ImageAlign = C1.Win.C1FlexGrid.ImageAlignEnum.CenterCenter
                .Cols(_flxCol.bno).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Cols(_flxCol.chalnno).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Cols(_flxCol.chalndt).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter


                ' The header cell's check acts as a select-all toggle, handled in
                ' FLX_ENTRY_AfterEdit. It starts checked because LoadInvoices ticks every row.
                .SetCellCheck(0, _flxCol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
            End With
            ' FLX_TOTAL copies FLX_ENTRY's column count, widths, visibility, types and formats, so
            ' each total sits under its column. Its single fixed row 0 holds the totals written by
            ' CalculteTotal.
            With FLX_TOTAL
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = FLX_ENTRY.Cols.Count
                .Cols.Fixed = FLX_ENTRY.Cols.Fixed
                With FLX_TOTAL
                    For i As Integer = 0 To .Cols.Count - 1
                        FLX_TOTAL.Cols(i).Width = FLX_ENTRY.Cols(i).Width
                        FLX_TOTAL.Cols(i).Visible = FLX_ENTRY.Cols(i).Visible
                        FLX_TOTAL.Cols(i).DataType = FLX_ENTRY.Cols(i).DataType
                        FLX_TOTAL.Cols(i).Format = FLX_ENTRY.Cols(i).Format
                    Next
                    .Styles.Fixed.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                End With
            End With
            flag = True
        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[SetCtrl]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return flag
    End Function
    ''' <summary>
    ''' Gives the PARTY column all the width left over by the other visible columns, less a 20-pixel
    ''' margin, and copies it to FLX_TOTAL. With the fixed widths set in SetCtrl, the others sum to
    ''' 945, so a 1200-wide grid makes PARTY 1200 − 945 − 20 = 235.
    ''' </summary>
    Private Sub SetColWidth()
        Dim TotalColWidth As Integer = 0
        Try
            With FLX_ENTRY
                For i As Integer = 0 To .Cols.Count - 1
                    If (.Cols(i).Visible = True) Then
                        If (i <> _flxCol.party) Then
                            TotalColWidth += .Cols(i).Width
                        End If
                    End If
                Next
                .Cols(_flxCol.party).Width = (.Width - TotalColWidth) - 20
                FLX_TOTAL.Cols(_flxCol.party).Width = .Cols(_flxCol.party).Width
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetColWidth]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Shared cleanup for a failed constructor and for FormClosing. The empty Catch ignores
    ''' disposal errors, and Finally still closes the connection if it is open.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Me._Services = Nothing : Me._COMNFNC = Nothing
            Me._DATASAVE = Nothing : Me._CTRLBNDING = Nothing
            Me._Validator = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(_CONN) Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Runs for every way the form closes, including BTN_CLOSE and F9, so the connection is always
    ''' released through CloseMe.
    ''' </summary>
    Private Sub xtraBrokPayment_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Me.CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Turns Enter into a Tab key press so focus moves to the next control.
    ''' </summary>
    Private Sub TXT_DATE_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub CMB_COMPANY_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CMB_COMPANY.SelectedIndexChanged
        ' Only the id changes here. The next load's where clause and the printer use it, but
        ' fromdate and todate stay as loaded.
        Me._COMPNAYID = CInt(Me._COMNFNC.GetCompanyID(Me.CMB_COMPANY.Text, Me._CONN, ""))
    End Sub

    ''' <summary>
    ''' Sums the ON AMOUNT and AMOUNT columns over rows that are both ticked and visible, so rows
    ''' hidden by the grid filter are excluded. The sums are written into row 0 of FLX_TOTAL. For
    ''' example, ticked rows of 1000.00 and 500.50 plus an unticked row of 200.00 give 1500.50. Val
    ''' reads the 0.00-formatted display text, which has no thousands separators.
    ''' </summary>
    Private Sub CalculteTotal()
        Dim tonamt As Double = 0
        Dim tamt As Double = 0
        Try
            With FLX_ENTRY
                For r As Integer = 1 To .Rows.Count - 1
                    If (.GetCellCheck(r, _flxCol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked) Then
                        If (.Rows(r).IsVisible) Then
                            tonamt += Val(.GetDataDisplay(r, _flxCol.tdsonamt))
                            tamt += Val(.GetDataDisplay(r, _flxCol.tdsamt))
                        End If
                    End If
                Next
            End With
            FLX_TOTAL(0, _flxCol.tdsonamt) = tonamt.ToString("0.00")
            FLX_TOTAL(0, _flxCol.tdsamt) = tamt.ToString("0.00")
        Catch ex As Exception
            XtraMessageBox.Show("[CalculteTotal]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BTN_LOAD_Click(sender As Object, e As EventArgs) Handles BTN_LOAD.Click
        ' On success the user can apply, save and preview, and the challan box gets focus for
        ' typing. On failure Apply keeps whatever state it had.
        If Me.LoadInvoices Then
            BTN_SAVE.Enabled = True
            BTN_PREVIEW.Enabled = True
            BTN_APPLY.Enabled = True
            TXT_CHALLAN.SelectAll()
            TXT_CHALLAN.Focus()
        Else
            BTN_SAVE.Enabled = False
            BTN_PREVIEW.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Replaces the grid contents with the rows returned by GetTDSData, ticks every row and
    ''' refreshes totals. It returns True only when at least one row arrived. An error inside
    ''' GetTDSData yields an empty table, so it also ends in the "no data" message.
    ''' </summary>
    Private Function LoadInvoices() As Boolean
        Dim flag As Boolean = False
        Dim i As Integer = 0
        Dim tbl As New DataTable
        Dim pHandle As DevExpress.XtraSplashScreen.IOverlaySplashScreenHandle = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            BTN_LOAD.Enabled = False
            BTN_SAVE.Enabled = False
            pHandle = Me._COMNFNC.ShowProgressPanel(Me)
            ' Clears the old rows, filter and totals first, so an empty result leaves no stale
            ' data behind.
            Me.ClearData()
            tbl = Me.GetTDSData
            If (tbl.Rows.Count > 0) Then
                With FLX_ENTRY
                    .BeginUpdate()
                    ' Sized once to the row count plus 1, because row 0 is the header and data
                    ' starts at row 1.
                    .Rows.Count = tbl.Rows.Count + 1
                    For Each r As DataRow In tbl.Rows
                        i += 1
                        ' Serial numbers are zero-padded to three digits; the seventh row shows
                        ' 007.
                        .Item(i, _flxCol.srno) = i.ToString("000")
                        .SetCellCheck(i, _flxCol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                        .Item(i, _flxCol.book) = r("tdsac")
                        ' The transaction date is stored as dd/MM/yyyy text. GeneratePrintData
                        ' later reads this text back for the report's BILLDATE.
                        .Item(i, _flxCol.dt) = Date.Parse(r("trndt")).ToString("dd/MM/yyyy")
                        .Item(i, _flxCol.bno) = r("billno")
                        .Item(i, _flxCol.pan) = r("pan")
                        .Item(i, _flxCol.party) = r("party")
                        .Item(i, _flxCol.tdsperc) = r("rate")
                        .Item(i, _flxCol.tdsonamt) = r("onamt")
                        .Item(i, _flxCol.tdsamt) = r("amount")
                        .Item(i, _flxCol.chalnno) = r("tds_chlan_no")
                        .Item(i, _flxCol.chalndt) = r("tds_chlan_dt")
                        .Item(i, _flxCol.billid) = r("bid")
                        .Item(i, _flxCol.tdsac_head) = r("tdsac_grhd")
                        .Item(i, _flxCol.party_head) = r("party_grhd")
                        .Item(i, _flxCol.menu_type) = r("mnutype")
                        .Item(i, _flxCol.coid) = r("comid")


                        ' Lets the window process pending messages on each row while the progress
                        ' panel is up.
                        Application.DoEvents()
                    Next
                    .EndUpdate()
                    Me.CalculteTotal()
                End With
                flag = True
            Else
                XtraMessageBox.Show("There is no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[LoadInvoices]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs whether or not the load succeeded, so BTN_LOAD is always usable again and the
            ' wait cursor and panel are removed.
            Me.BTN_LOAD.Enabled = True
            If Not IsNothing(tbl) Then tbl.Dispose()
            Me._COMNFNC.CloseProgressPanel(pHandle)
            Me.Cursor = Cursors.Default
        End Try

        Return flag
    End Function

    ''' <summary>
    ''' Builds the where-clause text and passes it as `pwhere` to the `tds_regtr` stored procedure,
    ''' together with the period label and title. Errors are shown and an empty TDSCHALLAN table is
    ''' returned. For company 3 with CMB_FILTER at 0, the text includes "(garretra.companyid=3)" and
    ''' "(length(trim(garretra.tdschalno))=0)".
    ''' </summary>
    Private Function GetTDSData() As DataTable
        Dim dt As DataTable = New DataTable("TDSCHALLAN")
        Dim pan As String = ""
        Dim condt As String = ""
        Try
            condt = " where (garretra.acdate between '" & Me.fromdate & "' and '" & Me.todate & "') "
            condt += "and (garretra.companyid=" & Me._COMPNAYID & ") "
            ' Keeps rows whose menutype is positive and outside the range 300 to 499, and only
            ' accounts of type TDSA.
            condt += "and (garretra.menutype>0) and (garretra.menutype not between 300 and 499) "
            condt += "and (accountmaster.AC_TR_TYPE ='TDSA') "
            ' Each optional filter is added only when its combo shows text. The ids are screened
            ' through SafeIdList because they are spliced into the SQL text.
            If CMB_MONTH.Text.Trim.Length > 0 Then condt += "and (month(garretra.acdate) in (" & SafeIdList(CMB_MONTH.EditValue) & ")) "
            If CMB_TDSAC.Text.Trim.Length > 0 Then condt += "and (garretra.actrnasid in (" & SafeIdList(CMB_TDSAC.EditValue) & ")) "
            If CMB_PARTY.Text.Trim.Length > 0 Then condt += "and (garretra.refactrnasid in (" & SafeIdList(CMB_PARTY.EditValue) & ")) "
            ' Index 0 keeps entries without a challan number, index 1 keeps those with one, and
            ' any other index adds no challan condition.
            Select Case CMB_FILTER.SelectedIndex
                Case 0
                    condt += "and (length(trim(garretra.tdschalno))=0) "
                Case 1
                    condt += "and (length(trim(garretra.tdschalno))<>0) "
            End Select
            Using strQuery As MySqlDataAdapter = New MySqlDataAdapter("tds_regtr", Me._CONN)
                strQuery.SelectCommand.CommandType = CommandType.StoredProcedure
                strQuery.SelectCommand.Parameters.AddWithValue("pwhere", condt)
                strQuery.SelectCommand.Parameters.AddWithValue("pST_PERIOD", GetPeriod())
                strQuery.SelectCommand.Parameters.AddWithValue("pTITLE", "TDS CHALLAN REGISTER")
                ' Both PAN parameters receive a quoted literal C rather than a bare letter.
                ' `pHAVING` is passed empty.
                strQuery.SelectCommand.Parameters.AddWithValue("pPAN4COM", "'C'")
                strQuery.SelectCommand.Parameters.AddWithValue("pPAN4FIRM", "'C'")
                strQuery.SelectCommand.Parameters.AddWithValue("pHAVING", "")
                strQuery.Fill(dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetTDSData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Returns the value's text unchanged when every character is a digit, comma or space, and "0"
    ''' otherwise. A value of Nothing becomes an empty string. For example, "1, 4, 7" passes through
    ''' unchanged, while "1;2" becomes "0".
    ''' </summary>
    Private Function SafeIdList(ByVal value As Object) As String
        Dim s As String = If(value Is Nothing, "", value.ToString())
        For Each c As Char In s
            If Not (Char.IsDigit(c) OrElse c = ","c OrElse c = " "c) Then Return "0"
        Next
        Return s
    End Function

    ''' <summary>
    ''' Builds the period label used for the stored procedure's `pST_PERIOD` and the report's
    ''' REPPERIOD. With no month chosen it shows both period bounds as dd/MM/yyyy joined by " TO ";
    ''' otherwise it uses the month combo's text. A parse failure shows a message and returns an
    ''' empty string.
    ''' </summary>
    Private Function GetPeriod() As String
        Dim st As String = ""
        Try
            If CMB_MONTH.Text.Trim.Length = 0 Then
                st = Date.Parse(fromdate).ToString("dd/MM/yyyy") & " TO " & Date.Parse(todate).ToString("dd/MM/yyyy")
            Else
                st = Me.CMB_MONTH.Text
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetPeriod]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return st
    End Function
    Private Sub ClearData()
        Try
            With FLX_ENTRY
                ' The filter is cleared before the rows are dropped, so rows loaded next are not
                ' hidden by a leftover condition.
                .ClearFilter()
                .Rows.Count = 1
                ' The inner With switches the target to FLX_TOTAL and blanks every cell of its
                ' totals row.
                With FLX_TOTAL
                    For i As Integer = 0 To .Cols.Count - 1
                        .Item(0, i) = ""
                    Next
                End With
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[ClearData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Keyboard shortcuts: F5 Load, F6 Apply, Ctrl+P Preview, Ctrl+S Save, F9 Close and Esc Back.
    ''' Each check requires the exact modifier combination, so Shift+F5, for example, does nothing.
    ''' </summary>
    Private Sub xtraBrokPayment_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F5 Then
                Me.BTN_LOAD.PerformClick()
            End If
        End If
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F6 Then
                Me.BTN_APPLY.PerformClick()
            End If
        End If
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.P Then
                Me.BTN_PREVIEW.PerformClick()
            End If
        End If
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.S Then
                Me.BTN_SAVE.PerformClick()
            End If
        End If
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                Me.BTN_CLOSE.PerformClick()
            End If
        End If
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.Escape Then
                Me.BTN_BACK.PerformClick()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Works only from the grid page. It prints the visible ticked rows, through the chosen layout
    ''' file, into the preview control, and moves to page 1 only when ReportPrint reports success.
    ''' </summary>
    Private Sub BTN_PREVIEW_Click(sender As Object, e As EventArgs) Handles BTN_PREVIEW.Click
        If TAB_CTRL.SelectedTabPageIndex = 0 Then
            Dim RPTL As GARRETRA.Printer.Printer = New GARRETRA.Printer.Printer(Me._CONN, PRINTMODEL.TDS_CHALAN, 0, Me.MENU_TYPE, Me._COMPNAYID)
            RPTL.ReportLayoutRepxFileName = CMB_LAYOUT.Text
            RPTL.ReportLayoutComboboxEdit = Me.CMB_LAYOUT
            RPTL.ReportParamSelectedCompanies = Me._COMPNAYID
            RPTL.ReportParamDataTable = Me.GeneratePrintData()
            If (RPTL.ReportPrint(Me.MdiParent, GARRETRA.Common.Enumerations.PrintMethod.Preview, GARRETRA_PREVIEW, True, 1)) Then
                TAB_CTRL.SelectedTabPageIndex = 1
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns from the preview page to the grid page. On the grid page, Esc does nothing.
    ''' </summary>
    Private Sub BTN_BACK_Click(sender As Object, e As EventArgs) Handles BTN_BACK.Click
        If TAB_CTRL.SelectedTabPageIndex = 1 Then
            TAB_CTRL.SelectedTabPageIndex = 0
            CMB_COMPANY.Focus()
        End If
    End Sub

    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        ' The confirmation defaults to No (Button2), so pressing Enter cancels the save.
        If (XtraMessageBox.Show("Are you sure you want to update TDS challan details?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes) Then
            If Me.UpdateData() Then
                XtraMessageBox.Show("TDS challan details updated successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' After a successful save the grid is emptied and the buttons disabled, so the
                ' stored values are seen only after reloading.
                Me.ClearData()
                BTN_SAVE.Enabled = False
                BTN_APPLY.Enabled = False
                BTN_PREVIEW.Enabled = False
                CMB_COMPANY.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the challan number and date onto every visible ticked row's record. Each record is
    ''' matched by the hidden bill id, menu type and company id. A single parameterised command is
    ''' reused: its parameters are added, executed and cleared for each row. An exception stops the
    ''' loop, and the rows executed before it stay updated.
    ''' </summary>
    Private Function UpdateData() As Boolean
        Dim flag As Boolean = False
        Dim billid As Integer = 0
        Dim menutype As Integer = 0
        Dim comid As Integer = 0
        Dim tdschalno As String = ""
        Dim tdschaldt As String = ""
        Dim command As MySqlCommand = Nothing
        Dim strQuery As String = ""
        Dim pHandle As DevExpress.XtraSplashScreen.IOverlaySplashScreenHandle = Nothing
        Try
            ' The statement text ends with a commit after the update.
            strQuery = "update garretra set tdschalno=@tdschalno,tdschaldt=@tdschaldt where (billid=@billid) and (menutype=@menutype) and (companyid=@companyid); commit;"
            command = New MySqlCommand(strQuery, Me._CONN)
            With FLX_ENTRY
                pHandle = Me._COMNFNC.ShowProgressPanel(Me)
                For r As Integer = 1 To .Rows.Count - 1
                    If (.Rows(r).IsVisible) Then
                        If (.GetCellCheck(r, _flxCol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked) Then
                            billid = CInt(Val(.GetDataDisplay(r, _flxCol.billid)))
                            menutype = CInt(Val(.GetDataDisplay(r, _flxCol.menu_type)))
                            comid = CInt(Val(.GetDataDisplay(r, _flxCol.coid)))
                            ' The number comes from TXT_CHALLAN, trimmed and upper-cased, not from
                            ' the grid's CHALLAN cell. So " ab12 " is stored as AB12 even if Apply
                            ' was never pressed.
                            tdschalno = TXT_CHALLAN.Text.Trim.ToUpper
                            ' With a non-empty number the date comes from TXT_CHALN_DT as
                            ' yyyy/MM/dd. With a blank box, an empty number and a fixed literal
                            ' date are written instead, which clears the challan on the selected
                            ' rows.
                            If tdschalno.Length > 0 Then
                                tdschaldt = Date.Parse(TXT_CHALN_DT.Text).ToString("yyyy/MM/dd")
                            Else
                                tdschaldt = Date.Parse("26/05/1979").ToString("yyyy/MM/dd")
                            End If

                            With command
                                .Parameters.AddWithValue("@tdschalno", tdschalno)
                                .Parameters.AddWithValue("@tdschaldt", tdschaldt)
                                .Parameters.AddWithValue("@billid", billid)
                                .Parameters.AddWithValue("@menutype", menutype)
                                .Parameters.AddWithValue("@companyid", comid)
                                .ExecuteNonQuery()
                                ' Clearing the parameters lets the next row add the same names
                                ' again.
                                .Parameters.Clear()
                            End With
                        End If
                    End If
                Next
            End With
            flag = True
        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[UpdateData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(command) Then command.Dispose()
            Me._COMNFNC.CloseProgressPanel(pHandle)
        End Try
        Return flag
    End Function

    ''' <summary>
    ''' Counts ticked data rows, including rows hidden by the filter. Callers use it only to decide
    ''' whether Save is enabled.
    ''' </summary>
    Private Function GetSelectedItemCount() As Integer
        Dim Count As Integer = 0
        Try
            With FLX_ENTRY
                For i As Integer = 1 To .Rows.Count - 1
                    If (.GetCellCheck(i, _flxCol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked) Then
                        Count += 1
                    End If
                Next
            End With
        Catch ex As Exception
            Count = 0
            XtraMessageBox.Show("[GetSelectedItemCount]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return Count
    End Function

    ''' <summary>
    ''' Cancels editing in every column except the selection column, so all other grid data is
    ''' read-only.
    ''' </summary>
    Private Sub FLX_ENTRY_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_ENTRY.BeforeEdit
        Dim col As Integer = e.Col
        If (col = _flxCol.sel) Then
            e.Cancel = False
        Else
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' A change in header row 0 ticks or unticks every row through SelectAll. A change in a data
    ''' row's tick re-evaluates Save. In both cases the totals are recalculated.
    ''' </summary>
    Private Sub FLX_ENTRY_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX_ENTRY.AfterEdit
        With FLX_ENTRY
            If (e.Row = 0) Then
                If (.GetCellCheck(0, _flxCol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked) Then
                    Me.SelectAll(True)
                Else
                    Me.SelectAll(False)
                End If
            ElseIf (e.Row > 0) Then
                If (e.Col = _flxCol.sel) Then
                    BTN_SAVE.Enabled = Me.GetSelectedItemCount > 0
                End If
            End If
            Me.CalculteTotal()
        End With
    End Sub
    ''' <summary>
    ''' The totals depend on row visibility, so any filter change has to refresh them.
    ''' </summary>
    Private Sub FLX_ENTRY_AfterFilter(sender As Object, e As EventArgs) Handles FLX_ENTRY.AfterFilter
        Me.CalculteTotal()
    End Sub
    ''' <summary>
    ''' Sets the tick on every data row, including rows hidden by the filter, then enables Save only
    ''' if at least one row ends up ticked.
    ''' </summary>
    Private Sub SelectAll(ByVal check As Boolean)
        Try
            With FLX_ENTRY
                For i As Integer = 1 To .Rows.Count - 1
                    If check Then
                        .SetCellCheck(i, _flxCol.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                    Else
                        .SetCellCheck(i, _flxCol.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                    End If
                Next
            End With
            BTN_SAVE.Enabled = Me.GetSelectedItemCount > 0
        Catch ex As Exception
            XtraMessageBox.Show("[SelectAll]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub BTN_APPLY_Click(sender As Object, e As EventArgs) Handles BTN_APPLY.Click
        Me.ApplyChallanDetails()
    End Sub

    ''' <summary>
    ''' Copies the challan box text, untrimmed, into the CHALLAN cell of every ticked row, including
    ''' filtered-out rows. The date text is copied only when the number is non-blank; otherwise the
    ''' date cell is blanked. Only the grid changes; the database is written by UpdateData, and the
    ''' preview reads these cells.
    ''' </summary>
    Private Sub ApplyChallanDetails()
        Dim pHandle As DevExpress.XtraSplashScreen.IOverlaySplashScreenHandle = Nothing
        Try
            With FLX_ENTRY
                pHandle = Me._COMNFNC.ShowProgressPanel(Me)
                For i As Integer = 1 To .Rows.Count - 1
                    If (.GetCellCheck(i, _flxCol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked) Then
                        .Item(i, _flxCol.chalnno) = TXT_CHALLAN.Text
                        If TXT_CHALLAN.Text.Trim.Length > 0 Then
                            .Item(i, _flxCol.chalndt) = TXT_CHALN_DT.Text
                        Else
                            .Item(i, _flxCol.chalndt) = ""
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[ApplyChallanDetails]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me._COMNFNC.CloseProgressPanel(pHandle)
        End Try
    End Sub
    ''' <summary>
    ''' Builds a 13-column table for the report, with one row per visible ticked grid row. Values
    ''' are taken from the grid's display text and converted by the DataTable to each column's type.
    ''' The dd/MM/yyyy date text goes to a Date column and the 0.00 amounts go to Double columns. An
    ''' error shows a message and returns the rows added so far.
    ''' </summary>
    Private Function GeneratePrintData() As DataTable
        Dim table As New DataTable
        Dim row As DataRow = Nothing
        Dim pHandle As DevExpress.XtraSplashScreen.IOverlaySplashScreenHandle = Nothing
        Dim s_period As String = GetPeriod()
        Try
            Me.Cursor = Cursors.WaitCursor
            table.Columns.Add("TDSACOUNT_HEADER", GetType(String))
            table.Columns.Add("TDSACOUNT", GetType(String))
            table.Columns.Add("PARTY_HEADER", GetType(String))
            table.Columns.Add("PARTY", GetType(String))
            table.Columns.Add("PAN", GetType(String))
            table.Columns.Add("BILLDATE", GetType(Date))
            table.Columns.Add("BILL_NO", GetType(String))
            table.Columns.Add("TDSRATE", GetType(Double))
            table.Columns.Add("ONAMOUNT", GetType(Double))
            table.Columns.Add("TDSAMOUNT", GetType(Double))
            table.Columns.Add("CHALNNO", GetType(String))
            table.Columns.Add("CHALNDT", GetType(String))
            table.Columns.Add("REPPERIOD", GetType(String))
            With FLX_ENTRY
                pHandle = Me._COMNFNC.ShowProgressPanel(Me)
                For i As Integer = 1 To .Rows.Count - 1
                    If (.Rows(i).IsVisible) Then
                        If (.GetCellCheck(i, _flxCol.sel) = C1.Win.C1FlexGrid.CheckEnum.Checked) Then
                            row = table.NewRow
                            row("TDSACOUNT_HEADER") = .GetDataDisplay(i, _flxCol.tdsac_head)
                            row("TDSACOUNT") = .GetDataDisplay(i, _flxCol.book)
                            row("PARTY_HEADER") = .GetDataDisplay(i, _flxCol.party_head)
                            row("PARTY") = .GetDataDisplay(i, _flxCol.party)
                            row("PAN") = .GetDataDisplay(i, _flxCol.pan)
                            row("BILLDATE") = .GetDataDisplay(i, _flxCol.dt)
                            row("BILL_NO") = .GetDataDisplay(i, _flxCol.bno)
                            row("TDSRATE") = .GetDataDisplay(i, _flxCol.tdsperc)
                            row("ONAMOUNT") = .GetDataDisplay(i, _flxCol.tdsonamt)
                            row("TDSAMOUNT") = .GetDataDisplay(i, _flxCol.tdsamt)
                            row("CHALNNO") = .GetDataDisplay(i, _flxCol.chalnno)
                            row("CHALNDT") = .GetDataDisplay(i, _flxCol.chalndt)
                            ' Every row carries the same period label, computed once by GetPeriod
                            ' before the loop.
                            row("REPPERIOD") = s_period
                            table.Rows.Add(row)
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GeneratePrintData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            row = Nothing
            Me._COMNFNC.CloseProgressPanel(pHandle)
            Me.Cursor = Cursors.Default
        End Try
        Return table
    End Function
End Class
