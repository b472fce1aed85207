' Shows a modal picker of unreturned cheques for one company, read from recdtrn and joined twice
' to accountmaster (party and bank book), and returns the chosen row as a one-row DataTable. xShow
' stores the filters, lays out the grid and then loads it. The dialog appears only when more than
' one cheque matches; otherwise the current grid row becomes the result at once and the form is
' disposed. While the dialog is open, Enter, double-click or the select button run SelectCheque,
' which builds the result through GenerateData and closes. Escape or the cancel button set the
' result to Nothing.
Imports System
Imports System.Data
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

Public Class xtraChequeLister

#Region "Variables"
    Private _CONN As MySqlConnection

    ''' <summary>
    ''' Maps each result field to its grid column index. InitializeGrd fills it with 0 to 12 in
    ''' declaration order, and LoadChequeData and GenerateData reach cells only through it, so
    ''' moving a column means changing those assignments and Cols.Count together.
    ''' </summary>
    Private Structure fcol
        Dim MNUTYPE As Integer
        Dim VHNO As Integer
        Dim VHDT As Integer
        Dim CHQNO As Integer
        Dim CHQDT As Integer
        Dim CHQAMT As Integer
        Dim BANK As Integer
        Dim PARTY As Integer
        Dim PARTY_ID As Integer
        Dim VHID As Integer
        Dim BOOK As Integer
        Dim BOOK_ID As Integer
        Dim CHQ_RET As Integer
    End Structure

    ''' <summary>
    ''' Value handed back by xShow: Nothing after Escape or cancel, one row after a successful
    ''' selection, or the empty table made in New if the dialog is closed any other way.
    ''' </summary>
    Private _DATATABLE As DataTable
    Private _COMPANYID As Integer
    Private _CHEQUENO As String
    Private _MENUTYPE As Integer
    ''' <summary>
    ''' Zero means no voucher filter; when nonzero, the menu type is filtered together with it.
    ''' </summary>
    Private _VOUCHER As Integer
    Private _fcol As fcol

#End Region

#Region "Form Initialization"
    Public Sub New(ByVal mysqlconn As MySqlConnection)
        InitializeComponent()
        _CONN = mysqlconn
        _DATATABLE = New DataTable
    End Sub

    ''' <summary>
    ''' The form is disposed whether or not the dialog is shown, so each instance serves one call.
    ''' With zero or one match no dialog appears: GenerateData runs on the grid as loaded, and zero
    ''' rows give back an empty table without columns.
    ''' </summary>
    Public Function xShow(ByVal parant As System.Windows.Forms.Form, ByVal CompanyID As Integer, Optional ByVal ChequeNo As String = "", Optional ByVal MenuType As Integer = 0, Optional ByVal Voucher As Integer = 0) As DataTable
        Me.Text = "Select Cheque"
        _CHEQUENO = ChequeNo
        _COMPANYID = CompanyID
        _MENUTYPE = MenuType
        _VOUCHER = Voucher
        InitializeGrd()
        If LoadChequeData() = True Then
            Me.FLX.Select()
            Me.FLX.Focus()
            Me.ShowDialog(parant)
        Else
            GenerateData()
            CloseMe()
        End If
        Return _DATATABLE
    End Function

    Private Sub InitializeGrd()
        Dim FLEXWIDTH As Integer = 0
        Try
            With _fcol
                .MNUTYPE = 0
                .VHNO = 1
                .VHDT = 2
                .CHQNO = 3
                .CHQDT = 4
                .CHQAMT = 5
                .BANK = 6
                .PARTY = 7
                .PARTY_ID = 8
                .VHID = 9
                .BOOK = 10
                .BOOK_ID = 11
                .CHQ_RET = 12
            End With
            With FLX
                .AllowEditing = False
                ' One fixed header row, so data rows start at index 1; SelectCheque and
                ' GenerateData rely on this when they reject row 0.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 13
                .Cols.Fixed = 0

                .Cols(_fcol.MNUTYPE).Caption = "TYPE"

                .Cols(_fcol.VHNO).Caption = "VH.NO"
                .Cols(_fcol.VHDT).Caption = "DATE"
                .Cols(_fcol.CHQNO).Caption = "CHEQUE"
                .Cols(_fcol.CHQDT).Caption = "CHEQUE DT"
                .Cols(_fcol.CHQAMT).Caption = "AMOUNT"
                .Cols(_fcol.BANK).Caption = "BANK"
                .Cols(_fcol.PARTY).Caption = "PARTY"
                .Cols(_fcol.PARTY_ID).Caption = "PARTYID"
                .Cols(_fcol.VHID).Caption = "VHID"
                .Cols(_fcol.BOOK).Caption = "BOOK"
                .Cols(_fcol.BOOK_ID).Caption = "BOOK_ID"
                .Cols(_fcol.CHQ_RET).Caption = "CHQ_RET"

                .Cols(_fcol.VHNO).Width = 80
                .Cols(_fcol.VHDT).Width = 80
                .Cols(_fcol.CHQNO).Width = 100
                .Cols(_fcol.CHQDT).Width = 80
                .Cols(_fcol.CHQAMT).Width = 90
                .Cols(_fcol.BANK).Width = 120
                .Cols(_fcol.PARTY).Width = 100

                .Cols(_fcol.MNUTYPE).Visible = False

                .Cols(_fcol.VHID).Visible = False
                .Cols(_fcol.PARTY_ID).Visible = False
                .Cols(_fcol.BOOK).Visible = False
                .Cols(_fcol.BOOK_ID).Visible = False
                .Cols(_fcol.CHQ_RET).Visible = False

                ' PARTY takes whatever width the other visible columns leave. Those add up to
                ' 80+80+100+80+90+120 = 550, so a grid 800 wide gives PARTY 800 - 550 - 20 = 230.
                For ii As Integer = 0 To (.Cols.Count - 1)
                    If .Cols(ii).Visible Then
                        If Not ii = _fcol.PARTY Then
                            FLEXWIDTH += .Cols(ii).Width
                        End If
                    End If
                Next
                .Cols(_fcol.PARTY).Width = Me.FLX.Width - FLEXWIDTH - 20

            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeGrd]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
    End Sub

    Private Function LoadChequeData() As Boolean
        LoadChequeData = False
        Dim SQLStr As String = ""
        Dim dsReader As New DataTable
        Dim ind As Integer = 0
        Dim VoucherCondition As String = ""

        With dsReader
            Try
                ' Voucher number and menu type are filtered only as a pair, and only when a
                ' voucher was passed.
                If Not (_VOUCHER = 0) Then
                    VoucherCondition = "(recdtrn.VoucherNo=" & _VOUCHER & ") and (recdtrn.mnuType=" & _MENUTYPE & ") and "
                End If

                SQLStr = "SELECT recdtrn.`VoucherNo` AS VHNO,recdtrn.`TransDate` AS VHDT,recdtrn.`mnuType` AS MNUTYPE,recdtrn.CHQ_RET,"
                SQLStr = SQLStr + "recdtrn.`CHQ_NO` AS CHQNO,recdtrn.`Amount` AS CHQAMT,"
                ' A cheque date whose year is 0 is replaced by the voucher's TransDate, so the
                ' cheque date column shows the voucher date instead.
                SQLStr = SQLStr + "CAST(CASE WHEN YEAR(recdtrn.CHQ_DT)=0 THEN recdtrn.TransDate ELSE recdtrn.`CHQ_DT` END AS DATE) AS CHQDT,"
                SQLStr = SQLStr + "recdtrn.`BANK`,"
                ' The LEFT join keeps a cheque whose party account is missing, labelled '[ACCOUNT
                ' NOT FOUND]' with PARTY_ID 0.
                SQLStr = SQLStr + "IFNULL(concat(accountmaster.AcName,' [',accountmaster.accode,']'),'[ACCOUNT NOT FOUND]') as PARTY,"
                SQLStr = SQLStr + "IFNULL(accountmaster.TrnasID,0) AS PARTY_ID, "
                SQLStr = SQLStr + "recdtrn.`TrnasID` AS VHID, "
                SQLStr = SQLStr + "IFNULL(concat(book.AcName,' [',book.accode,']'),'[ACCOUNT NOT FOUND]') as BOOK,"
                SQLStr = SQLStr + "IFNULL(book.TrnasID,0) AS BOOK_ID "
                SQLStr = SQLStr + "FROM recdtrn LEFT OUTER JOIN accountmaster ON (recdtrn.AcTransID = accountmaster.TrnasID) "
                SQLStr = SQLStr + "LEFT OUTER JOIN accountmaster book ON (recdtrn.mnuAcTransID = book.TrnasID) "
                ' The cheque-number test is added only for a nonblank ChequeNo; the @CHQNO
                ' parameter is added regardless.
                SQLStr = SQLStr + "WHERE " & VoucherCondition & IIf(_CHEQUENO.Trim.Length = 0, "", " (recdtrn.`CHQ_NO`=@CHQNO) and ")
                SQLStr = SQLStr + " (recdtrn.`CompanyID`=" & _COMPANYID & ") "

                ' Keeps only cheques not marked returned, and only those whose book is a BANK
                ' account. Because this tests book in the WHERE clause, rows with no matching book
                ' account are excluded despite the LEFT join.
                SQLStr = SQLStr + "and (recdtrn.CHQ_RET='0') "
                SQLStr = SQLStr + "and (book.ac_tr_type='BANK');"

                Using cmd = New MySqlDataAdapter(SQLStr, _CONN)
                    ' Uses the connection's timeout, in seconds, as the query timeout.
                    cmd.SelectCommand.CommandTimeout = _CONN.ConnectionTimeout
                    cmd.SelectCommand.Parameters.AddWithValue("@CHQNO", _CHEQUENO)
                    cmd.Fill(dsReader)
                End Using

                With FLX
                    .BeginUpdate()
                    ' One grid row per result plus the header; ind is incremented before each
                    ' write, so the first result lands in row 1.
                    .Rows.Count = dsReader.Rows.Count + 1
                    Dim rowreader As DataRow
                    For Each rowreader In dsReader.Rows
                        ind = ind + 1
                        .Item(ind, _fcol.MNUTYPE) = rowreader("MNUTYPE")
                        .Item(ind, _fcol.VHNO) = rowreader("VHNO")
                        ' Dates and the amount go into the grid as display text, for example an
                        ' amount of 1250 becomes "1250.00", and GenerateData reads that text back.
                        .Item(ind, _fcol.VHDT) = DateTime.Parse(rowreader("VHDT")).ToString("dd/MM/yyyy")
                        .Item(ind, _fcol.CHQNO) = rowreader("CHQNO")
                        .Item(ind, _fcol.CHQDT) = DateTime.Parse(rowreader("CHQDT")).ToString("dd/MM/yyyy")

                        .Item(ind, _fcol.CHQAMT) = Val(rowreader("CHQAMT")).ToString("0.00")
                        .Item(ind, _fcol.BANK) = rowreader("BANK")
                        .Item(ind, _fcol.PARTY) = rowreader("PARTY")
                        .Item(ind, _fcol.PARTY_ID) = Val(rowreader("PARTY_ID"))
                        .Item(ind, _fcol.VHID) = Val(rowreader("VHID"))
                        .Item(ind, _fcol.BOOK) = rowreader("BOOK")
                        .Item(ind, _fcol.BOOK_ID) = Val(rowreader("BOOK_ID"))
                        .Item(ind, _fcol.CHQ_RET) = Val(rowreader("CHQ_RET"))
                    Next
                    .EndUpdate()

                End With
                LBL_MSG.Text = dsReader.Rows.Count.ToString + " item(s) found "
                ' Returns True only for two or more rows, which is what makes xShow show the
                ' dialog; a single match is returned without asking.
                LoadChequeData = (dsReader.Rows.Count > 1)
            Catch ex As Exception
                ' On a query or fill error the grid keeps whatever rows were set so far, and xShow
                ' goes straight to GenerateData.
                LoadChequeData = False
                DevExpress.XtraEditors.XtraMessageBox.Show("[LoadChequeData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                dsReader.Dispose()
            End Try
        End With
        Return LoadChequeData
    End Function

#End Region

#Region "Cleanup Events"
    ''' <summary>
    ''' Every close, whether by Escape, cancel, selection or the window's close box, ends in
    ''' CloseMe, so the form cannot be shown again.
    ''' </summary>
    Private Sub xtraBillLister_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub CloseMe()
        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private Sub xtraBillLister_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        ' Escape and Enter act only when no modifier key is held.
        If (Not e.Control) And (Not e.Shift) And (Not e.Alt) And (e.KeyCode = Keys.Escape) Then
            _DATATABLE = Nothing
            Me.Close()
        ElseIf (Not e.Control) And (Not e.Shift) And (Not e.Alt) And (e.KeyCode = Keys.Enter) Then
            Me.BTN_SELECT.PerformClick()
        End If
    End Sub
#End Region

#Region "Functionality"

    Private Sub BTN_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        ' BTN_OK is captioned "Cancel [Esc]": like Escape, it returns Nothing.
        _DATATABLE = Nothing
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the result from the grid's current row. It returns False and leaves the table empty
    ''' when the grid has no data rows or the header row is current; SelectCheque then keeps the
    ''' dialog open.
    ''' </summary>
    Private Function GenerateData() As Boolean
        GenerateData = False
        Dim SELECTEDROW As Integer = FLX.Row
        Dim ROWDATA As DataRow
        Try
            ' Reset drops columns as well as rows, so the schema is rebuilt on each call and no
            ' earlier result survives.
            _DATATABLE.Reset()
            _DATATABLE.Clear()
            If (FLX.Rows.Count > 1) AndAlso (SELECTEDROW > 0) Then
                With _DATATABLE
                    .Columns.Add("MNUTYPE", GetType(Integer)).DefaultValue = 0
                    .Columns.Add("VHNO", GetType(Integer)).DefaultValue = 0
                    .Columns.Add("VHDT", GetType(Date))
                    .Columns.Add("CHQNO", GetType(String)).DefaultValue = ""
                    .Columns.Add("CHQDT", GetType(Date))
                    .Columns.Add("CHQAMT", GetType(Double)).DefaultValue = 0.0
                    .Columns.Add("BANK", GetType(String)).DefaultValue = ""
                    .Columns.Add("PARTY", GetType(String)).DefaultValue = ""
                    .Columns.Add("PARTY_ID", GetType(Integer)).DefaultValue = 0
                    .Columns.Add("VHID", GetType(Integer)).DefaultValue = 0
                    .Columns.Add("BOOK", GetType(String)).DefaultValue = ""
                    .Columns.Add("BOOK_ID", GetType(Integer)).DefaultValue = 0
                    .Columns.Add("CHQ_RET", GetType(Integer)).DefaultValue = 0
                End With
                ROWDATA = _DATATABLE.NewRow()
                ROWDATA("MNUTYPE") = FLX.Item(SELECTEDROW, _fcol.MNUTYPE)
                ROWDATA("VHNO") = FLX.Item(SELECTEDROW, _fcol.VHNO)
                ' The grid holds dates as dd/MM/yyyy text, and that text is parsed with the same
                ' pattern before assignment.
                ROWDATA("VHDT") = DateTime.ParseExact(CStr(FLX.Item(SELECTEDROW, _fcol.VHDT)), "dd/MM/yyyy", System.Globalization.CultureInfo.CurrentCulture)
                ROWDATA("CHQNO") = FLX.Item(SELECTEDROW, _fcol.CHQNO)
                ROWDATA("CHQDT") = DateTime.ParseExact(CStr(FLX.Item(SELECTEDROW, _fcol.CHQDT)), "dd/MM/yyyy", System.Globalization.CultureInfo.CurrentCulture)
                ' CHQAMT arrives as the grid's "0.00" text and is stored into a Double column.
                ROWDATA("CHQAMT") = FLX.Item(SELECTEDROW, _fcol.CHQAMT)
                ROWDATA("BANK") = FLX.Item(SELECTEDROW, _fcol.BANK)
                ROWDATA("PARTY") = FLX.Item(SELECTEDROW, _fcol.PARTY)
                ROWDATA("PARTY_ID") = FLX.Item(SELECTEDROW, _fcol.PARTY_ID)
                ROWDATA("VHID") = FLX.Item(SELECTEDROW, _fcol.VHID)
                ROWDATA("BOOK") = FLX.Item(SELECTEDROW, _fcol.BOOK)
                ROWDATA("BOOK_ID") = FLX.Item(SELECTEDROW, _fcol.BOOK_ID)
                ROWDATA("CHQ_RET") = FLX.Item(SELECTEDROW, _fcol.CHQ_RET)
                _DATATABLE.Rows.Add(ROWDATA)
                GenerateData = True
            End If
        Catch ex As Exception
            GenerateData = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[GenerateData]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ROWDATA = Nothing
        End Try
    End Function

    Private Sub BTN_SELECT_Click(sender As Object, e As EventArgs) Handles BTN_SELECT.Click
        SelectCheque()
    End Sub

    Private Sub SelectCheque()
        ' A current row below 1 means the header or no selection. The dialog also stays open if
        ' GenerateData fails.
        If Not (FLX.Row < 1) Then
            If GenerateData() = True Then
                Me.Close()
            End If
        End If
    End Sub

    Private Sub FLX_DoubleClick(sender As Object, e As EventArgs) Handles FLX.DoubleClick
        SelectCheque()
    End Sub

    Private Sub FLX_KeyPress(sender As Object, e As KeyPressEventArgs) Handles FLX.KeyPress
        ' Enter arrives here as carriage return, code 13, which equals Keys.Enter.
        If Asc(e.KeyChar) = Keys.Enter Then
            SelectCheque()
        End If
    End Sub

#End Region

End Class
