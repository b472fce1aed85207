' Shows a modal picker of bills from billmaster (MenuType 10001) and returns the chosen bill's ID,
' with 0 meaning nothing was chosen. xShow stores the entry date, services object, connection and
' voucher number in fields, then sets up the grid with InitializeGrd and fills it with
' LoadExistedBills. The dialog opens only if that load returns True. Each edit of the search box
' reruns the same query through the stored fields, using the text as a bill-number prefix. Enter,
' double-click and the Load button all go through btnLoad_Click, which reads the hidden billid
' column into _BILLID, the value xShow returns.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

Public Class xtrabilllist
    ''' <summary>
    ''' Result handed back by xShow; 0 means no bill. It is set by btnLoad_Click or by the
    ''' single-match voucher shortcut in LoadExistedBills, and reset by Close.
    ''' </summary>
    Private _BILLID As Integer = 0
    ''' <summary>
    ''' Grid column indexes, filled in InitializeGrd; the on-screen order (Company at 1, Voucher at
    ''' 2) differs from the declaration order here.
    ''' </summary>
    Private Structure flxcol
        Dim SerialNo As Integer
        Dim VoucherNo As Integer
        Dim BillDate As Integer
        Dim BillNo As Integer
        Dim cust As Integer
        Dim supp As Integer
        Dim Company As Integer
        Dim Amount As Integer
        Dim LrNo As Integer
        Dim lrdate As Integer
        Dim tranport As Integer
        Dim billid As Integer
        Dim dhara As Integer
        Dim sdays As Integer
        Dim duedt As Integer
    End Structure
    ''' <summary>
    ''' Every field stays 0 until InitializeGrd runs, so any grid write before then would land in
    ''' column 0.
    ''' </summary>
    Dim flxcols As flxcol
    Dim _services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' The date, connection and voucher number are kept so TXT_SEARCH_TextChanged can rerun the
    ''' query with the same filter.
    ''' </summary>
    Private _EDATE As Date
    Private _CONN As MySqlConnection
    Private _VHNO As Integer
    Public Sub New()
        InitializeComponent()
        _BILLID = 0
    End Sub
    ''' <summary>
    ''' Returns 0 when setup or loading fails or the date has no bills. If vhno is given and exactly
    ''' one bill matches, it returns that ID without showing the dialog.
    ''' </summary>
    Public Function xShow(parant As Form, entrydate As Date, services As RaldaDor.Services.Fetch, mysqlconn As MySqlConnection, Optional vhno As Integer = 0) As Integer
        grpCtrl.Text = "Existed Bill on entry date " + Date.Parse(entrydate).ToString("dd/MM/yyyy")
        _services = services
        _EDATE = entrydate
        _CONN = mysqlconn
        _VHNO = vhno
        ' InitializeGrd must run first because it assigns the column indexes that LoadExistedBills
        ' writes through, and it needs _services, which is set above.
        If InitializeGrd() Then

            If LoadExistedBills(entrydate, vhno, mysqlconn, "") Then
                TXT_SEARCH.Select()
                TXT_SEARCH.Focus()
                ' Blocks until Load or Close shuts the form; _BILLID is read only after that.
                Me.ShowDialog(parant)
            End If

        End If
        Return _BILLID
    End Function
    Private Function InitializeGrd() As Boolean
        Dim functionReturnValue As Boolean = False
        Try
            With flxcols
                .SerialNo = 0
                .Company = 1
                .VoucherNo = 2
                .BillDate = 3
                .BillNo = 4
                .cust = 5
                .supp = 6
                .Amount = 7
                .billid = 8
                .LrNo = 9
                .lrdate = 10
                .tranport = 11
                .dhara = 12
                .sdays = 13
                .duedt = 14
            End With
            With flxbills
                ' One fixed header row, so data rows start at 1. This is why the fill loops begin
                ' i at 1 and the Up key stops at row 1.
                .Rows.Count = 1 : .Rows.Fixed = 1

                ' Fifteen columns cover indexes 0 to 14; column 0, the serial number, is fixed.
                .Cols.Count = 15 : .Cols.Fixed = 1
                .Cols(flxcols.SerialNo).Caption = "Sr.No"
                .Cols(flxcols.VoucherNo).Caption = "Voucher"
                .Cols(flxcols.BillDate).Caption = "Date"
                .Cols(flxcols.BillNo).Caption = "Bill"
                .Cols(flxcols.cust).Caption = "Customer"
                .Cols(flxcols.supp).Caption = "Supplier"
                .Cols(flxcols.Company).Caption = "COM"
                .Cols(flxcols.Amount).Caption = "Amount"
                .Cols(flxcols.LrNo).Caption = "LR No."
                .Cols(flxcols.lrdate).Caption = "LR Dt."
                .Cols(flxcols.tranport).Caption = "Transport"
                .Cols(flxcols.billid).Caption = "billid"
                .Cols(flxcols.dhara).Caption = "dhara"
                .Cols(flxcols.sdays).Caption = "sdays"
                .Cols(flxcols.duedt).Caption = "duedt"
                .Cols(flxcols.SerialNo).Width = 45
                .Cols(flxcols.VoucherNo).Width = 55
                .Cols(flxcols.BillDate).Width = 70
                .Cols(flxcols.BillNo).Width = 60
                .Cols(flxcols.BillNo).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Cols(flxcols.cust).Width = 200
                .Cols(flxcols.supp).Width = 200
                .Cols(flxcols.Company).Width = 50
                .Cols(flxcols.Amount).Width = 90
                .Cols(flxcols.LrNo).Width = 80
                .Cols(flxcols.LrNo).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
                .Cols(flxcols.lrdate).Width = 70
                ' This width is replaced by the fill calculation at the end of this block.
                .Cols(flxcols.tranport).Width = 10
                .Cols(flxcols.billid).Width = 100
                .Cols(flxcols.billid).Visible = False
                .Cols(flxcols.dhara).Visible = False
                .Cols(flxcols.sdays).Visible = False
                .Cols(flxcols.duedt).Visible = False
                ' The Transport column takes the leftover width: visible columns other than
                ' Transport are summed and 20 more is taken off. Example:
                ' 45+50+55+70+60+200+200+90+80+70 = 920, so a 1100-wide grid gives Transport 160.
                ' The hidden billid (100) is not counted.
                Dim ColWidth As Integer = 0
                Dim I As Integer
                For I = 0 To .Cols.Count - 1
                    If .Cols(I).Visible = True Then
                        If I <> flxcols.tranport Then
                            ColWidth = ColWidth + .Cols(I).Width
                        End If
                    End If
                Next
                .Cols(flxcols.tranport).Width = .Width - ColWidth - 20
            End With

            _services.SetFlexGridAppearance(Me)

            functionReturnValue = True
        Catch ex As Exception
            functionReturnValue = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadExistedBills]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return functionReturnValue
    End Function
    ''' <summary>
    ''' Works in two modes. With vhno 0 it lists bills created on edate and returns True only if
    ''' rows were found. Otherwise it filters by voucher number. There, no rows shows a message and
    ''' returns False. One row with no search text stores its ID in _BILLID and returns False, so
    ''' xShow skips the dialog. Any other count fills the grid and returns True.
    ''' </summary>
    Private Function LoadExistedBills(edate As Date, vhno As Integer, mysqlconn As MySqlConnection, Optional billno As String = "") As Boolean
        Dim functionReturnValue As Boolean = False
        Dim sqlstring As String = ""
        Dim i As Integer = 0
        Dim dtb As New System.Data.DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            If vhno = 0 Then
                ' The escaped billno is a LIKE prefix, so an empty search matches every non-null
                ' Bill. The date is written as yyyy/MM/dd for the comparison with CreatedOn.
                sqlstring = "SELECT `billmaster`.TrnasID AS ID,IFNULL(`companymaster`.CoShtName,'NOT FOUND') AS COM,IFNULL(CONCAT(supp.AcName,' [',supp.accode,']'),'NOT FOUND') AS SUPP,IFNULL(CONCAT(cust.AcName,' [',cust.accode,']'),'NOT FOUND') AS CUST,`billmaster`.Bill AS BNO,`billmaster`.BillDate AS BDT,`billmaster`.VoucherNo AS VHNO,`billmaster`.NetAmount AS AMT,ifnull(transportermaster.TrnsName,'NOT FOUND') as TRANPORT, `billmaster`.LRNumber AS LRNO,`billmaster`.LRDate AS LRDT,billmaster.Dhara,billmaster.PayDays,billmaster.duedate FROM `billmaster` LEFT OUTER JOIN `companymaster` ON (`billmaster`.CoID = `companymaster`.TrnasID) LEFT OUTER JOIN `accountmaster` supp ON (`billmaster`.mnuAcTransID = supp.TrnasID) LEFT OUTER JOIN `accountmaster` cust ON (`billmaster`.AcTrnasID = cust.TrnasID) LEFT OUTER JOIN `transportermaster` ON (`billmaster`.TranportrCode = transportermaster.TrnasID) WHERE (`billmaster`.Bill like '" + MySqlHelper.EscapeString(billno) + "%') and (`billmaster`.CreatedOn = '" + edate.ToString("yyyy/MM/dd") + "') and (billmaster.MenuType=10001) ORDER BY VHNO;"
            Else
                sqlstring = "SELECT `billmaster`.TrnasID AS ID,IFNULL(`companymaster`.CoShtName,'NOT FOUND') AS COM,IFNULL(CONCAT(supp.AcName,' [',supp.accode,']'),'NOT FOUND') AS SUPP,IFNULL(CONCAT(cust.AcName,' [',cust.accode,']'),'NOT FOUND') AS CUST,`billmaster`.Bill AS BNO,`billmaster`.BillDate AS BDT,`billmaster`.VoucherNo AS VHNO,`billmaster`.NetAmount AS AMT,ifnull(transportermaster.TrnsName,'NOT FOUND') as TRANPORT, `billmaster`.LRNumber AS LRNO,`billmaster`.LRDate AS LRDT,billmaster.Dhara,billmaster.PayDays,billmaster.duedate FROM `billmaster` LEFT OUTER JOIN `companymaster` ON (`billmaster`.CoID = `companymaster`.TrnasID) LEFT OUTER JOIN `accountmaster` supp ON (`billmaster`.mnuAcTransID = supp.TrnasID) LEFT OUTER JOIN `accountmaster` cust ON (`billmaster`.AcTrnasID = cust.TrnasID) LEFT OUTER JOIN `transportermaster` ON (`billmaster`.TranportrCode = transportermaster.TrnasID) WHERE (`billmaster`.Bill like '" + MySqlHelper.EscapeString(billno) + "%') and (`billmaster`.VoucherNo=" & vhno & ") and (billmaster.MenuType=10001) ORDER BY VHNO;"
            End If
            ' Only the first result table is used.
            dtb = _services.ExecuteQuery(sqlstring, mysqlconn).Tables(0)
            If vhno = 0 Then
                If dtb.Rows.Count > 0 Then
                    With flxbills
                        ' One extra row keeps the header row ahead of the data rows.
                        .Rows.Count = dtb.Rows.Count + 1
                        .BeginUpdate()
                        For Each drw As DataRow In dtb.Rows
                            i = i + 1
                            ' Serial numbers are zero-padded to three digits, for example row 7
                            ' shows "007".
                            .Item(i, flxcols.SerialNo) = i.ToString("000")
                            .Item(i, flxcols.VoucherNo) = drw("VHNO")
                            ' Dates go through a string round trip into dd/MM/yyyy; a value that
                            ' will not parse throws into the Catch, which reports it and returns
                            ' False.
                            .Item(i, flxcols.BillDate) = DateTime.Parse(drw("BDT").ToString()).ToString("dd/MM/yyyy")
                            .Item(i, flxcols.BillNo) = drw("BNO")
                            .Item(i, flxcols.cust) = drw("CUST")
                            .Item(i, flxcols.supp) = drw("SUPP")
                            .Item(i, flxcols.Company) = drw("COM")
                            ' Val turns the amount into a number shown with two decimals, for
                            ' example 1234.5 becomes "1234.50".
                            .Item(i, flxcols.Amount) = Val(drw("AMT")).ToString("0.00")
                            .Item(i, flxcols.LrNo) = drw("LRNO")
                            .Item(i, flxcols.lrdate) = DateTime.Parse(drw("LRDT").ToString()).ToString("dd/MM/yyyy")
                            .Item(i, flxcols.tranport) = drw("TRANPORT")
                            '''billid added
                            .Item(i, flxcols.billid) = Val(drw("ID"))
                            .Item(i, flxcols.dhara) = Val(drw("Dhara"))
                            .Item(i, flxcols.sdays) = Val(drw("PayDays"))
                            .Item(i, flxcols.duedt) = drw("duedate")
                        Next
                        .EndUpdate()
                    End With

                    functionReturnValue = True
                Else
                    ' Dropping to the header row clears results left from the previous search
                    ' text.
                    flxbills.Rows.Count = 1
                End If
            Else
                If dtb.Rows.Count > 0 Then
                    ' The single-match shortcut applies only to the first load with empty search
                    ' text; while the user types, even one match is listed in the grid.
                    If dtb.Rows.Count = 1 AndAlso billno = "" Then
                        ' Exit Function returns False, since functionReturnValue was never set,
                        ' and the Finally block still runs.
                        _BILLID = dtb.Rows(0)("ID")
                        Exit Function
                    Else
                        With flxbills
                            .Rows.Count = dtb.Rows.Count + 1
                            .BeginUpdate()
                            For Each drw As DataRow In dtb.Rows
                                i = i + 1
                                .Item(i, flxcols.SerialNo) = i.ToString("000")
                                .Item(i, flxcols.VoucherNo) = drw("VHNO")
                                .Item(i, flxcols.BillDate) = DateTime.Parse(drw("BDT").ToString()).ToString("dd/MM/yyyy")
                                .Item(i, flxcols.BillNo) = drw("BNO")
                                .Item(i, flxcols.cust) = drw("CUST")
                                .Item(i, flxcols.supp) = drw("SUPP")
                                .Item(i, flxcols.Company) = drw("COM")
                                .Item(i, flxcols.Amount) = Val(drw("AMT")).ToString("0.00")
                                .Item(i, flxcols.LrNo) = drw("LRNO")
                                .Item(i, flxcols.lrdate) = DateTime.Parse(drw("LRDT").ToString()).ToString("dd/MM/yyyy")
                                .Item(i, flxcols.tranport) = drw("TRANPORT")
                                '''billid added
                                .Item(i, flxcols.billid) = Val(drw("ID"))
                                .Item(i, flxcols.dhara) = Val(drw("Dhara"))
                                .Item(i, flxcols.sdays) = Val(drw("PayDays"))
                                .Item(i, flxcols.duedt) = drw("duedate")
                            Next
                            .EndUpdate()
                        End With
                        functionReturnValue = True
                    End If
                Else
                    ' In voucher mode the grid is not cleared here, so rows from an earlier search
                    ' stay visible.
                    XtraMessageBox.Show("Voucher number doesn't exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If
        Catch ex As Exception
            functionReturnValue = False
            XtraMessageBox.Show("[LoadExistedBills]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on every exit path, including the early Exit Function, so the wait cursor is
            ' always restored.
            dtb.Dispose()
            Me.Cursor = Cursors.Default
        End Try
        Return functionReturnValue
    End Function
    ''' <summary>
    ''' _BILLID is reset first so a failed attempt leaves 0. Row is below 1 when nothing or only the
    ''' header is selected. The form closes only when a non-zero ID is found.
    ''' </summary>
    Private Sub btnLoad_Click(sender As Object, e As EventArgs) Handles btnLoad.Click
        Dim intRow As Integer = flxbills.Row
        Try
            _BILLID = 0
            If intRow < 1 Then
                XtraMessageBox.Show("Invalid selection of bill.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' GetDataDisplay gives the cell text; Val turns it back into a number, so empty text
            ' gives 0.
            _BILLID = Val(flxbills.GetDataDisplay(intRow, flxcols.billid))
            If _BILLID = 0 Then
                XtraMessageBox.Show("Not a valid bill.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Else
                Me.Close()
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[SelectItem]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Setting 0 before closing makes xShow report that no bill was chosen.
        _BILLID = 0
        Me.Close()
    End Sub

    Private Sub flxbills_DoubleClick(sender As Object, e As EventArgs) Handles flxbills.DoubleClick
        ' Double-click and the Enter key both reuse the Load button, so the selection checks live
        ' in one place.
        btnLoad.PerformClick()
    End Sub

    Private Sub flxbills_KeyPress(sender As Object, e As KeyPressEventArgs) Handles flxbills.KeyPress
        ' Character code 13 is Enter.
        If Asc(e.KeyChar) = 13 Then
            btnLoad.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Arrow keys move the grid selection while focus stays in the search box, but only when no
    ''' modifier key is held. Down stops at the last row and Up stops at row 1, so the header is
    ''' never selected.
    ''' </summary>
    Private Sub TXT_SEARCH_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_SEARCH.KeyDown
        If e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Keys.Down Then
            If Not flxbills.Row = flxbills.Rows.Count - 1 Then
                flxbills.Row = flxbills.Row + 1
            End If

        End If
        If e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Keys.Up Then
            If Not flxbills.Row = 1 Then
                flxbills.Row = flxbills.Row - 1
            End If

        End If
        If e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Keys.Enter Then
            btnLoad.PerformClick()
        End If
    End Sub

    Private Sub TXT_SEARCH_TextChanged(sender As Object, e As EventArgs) Handles TXT_SEARCH.TextChanged
        ' Every keystroke queries the database again with the stored date or voucher number and
        ' the current text as the bill-number prefix; the return value is ignored because the
        ' dialog is already open.
        LoadExistedBills(_EDATE, _VHNO, _CONN, TXT_SEARCH.Text)
    End Sub
End Class
