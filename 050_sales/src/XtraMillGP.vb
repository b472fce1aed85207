' Drives a sales invoice entry form from one MySQL connection that the constructor opens and that
' every later lookup and counter query shares. The constructor must run before XShow, and XShow
' calls CommonSettings, which reads the settings row for menutype, then fills the book, party and
' ship-to lookups and sets up the entry grids. If opening the connection or any settings step
' fails, CloseMe disposes the form instead of showing it. Later changes to the book or party
' refresh the pending count, and a party change also copies into ship-to.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors


Public Class XtraMillGP
    Dim services As RaldaDor.Services.Fetch
    Dim comn_func As GARRETRA.Common.comfunc
    Dim mysql_conn As MySqlConnection

    ''' <summary>
    ''' Menu settings; eptid, takawise and eway_enabled come from the menu row read in
    ''' CommonSettings.
    ''' </summary>
    Dim menutype As Integer
    Dim companyid As Integer
    Dim eptid As Integer
    Dim editmode As Boolean
    Dim takawise As Boolean
    Dim eway_enabled As Boolean

    ''' <summary>
    ''' If the connection cannot be opened, CloseMe disposes the form here, so XShow must check
    ''' IsDisposed before doing anything.
    ''' </summary>
    Public Sub New(ByVal database_name As String, company_id As Integer, menu_type As Integer)
        InitializeComponent()
        companyid = company_id
        menutype = menu_type
        editmode = False
        takawise = False
        eway_enabled = False

        services = New RaldaDor.Services.Fetch(database_name)
        comn_func = New GARRETRA.Common.comfunc

        Try
            mysql_conn = New MySqlConnection(services.GetConnectionString)
            mysql_conn.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            CloseMe()
        End Try
    End Sub

    Public Sub XShow(ByVal parant As Form)
        ' Guards against a form already disposed by a failed constructor.
        If Me.IsDisposed Then Return
        Me.MdiParent = parant

        ' The form is shown only when every settings step succeeded; otherwise it is disposed
        ' without appearing.
        If (CommonSettings()) Then
            TXT_INVOICE.Select()
            Me.Show()
        Else
            CloseMe()
        End If
    End Sub
    Private Function CommonSettings() As Boolean
        ' False is the default so that a run ending in the Catch reports failure.
        CommonSettings = False

        Dim _table As New DataTable
        Dim _bookid As Long = 0

        Try
            CMB_INVTYPE.SelectedIndex = 0
            LNK_INWARDS.Enabled = False

            _table = comn_func.GetMenuTypeData(menutype, mysql_conn)

            ' Each row overwrites the values, so with several rows the last one wins; with no rows
            ' _bookid and eptid stay 0 and both flags stay False.
            For Each dRow As DataRow In _table.Rows
                Me.Text = "Sales Invoice - " & dRow("menu_name")
                _bookid = dRow("book_id")
                eptid = dRow("ept_id")
                ' Only a stored 1 enables the flag; a value of 0 or 2 gives False.
                takawise = (dRow("taka_wise") = 1)
                eway_enabled = (dRow("gen_eway") = 1)
            Next

            ' False selects the menu-wide invoice count, not the party's pending count.
            SetEntryCounters(False)

            ' The result is kept even though SetEntryPad still runs after a False; an exception
            ' from SetEntryPad turns it back to False in the Catch.
            CommonSettings = SetAccountDetails(_bookid)

            comn_func.SetEntryPad(FLX_ENTRY, FLX_TOTAL, eptid, mysql_conn, menutype,
                                    False, False, False, "", "", "",
                                    False, False, False, False, False, False)

        Catch ex As Exception
            CommonSettings = False
            XtraMessageBox.Show("[CommonSettings]" & vbNewLine & ex.Message, My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(_table) Then
                _table.Dispose()
            End If
        End Try
    End Function
    ''' <summary>
    ''' party_changed selects which link is refreshed: LNK_INVLIST for the menu, LNK_PENDINGLST for
    ''' the chosen book and party.
    ''' </summary>
    Private Sub SetEntryCounters(ByVal party_changed As Boolean)
        If Not party_changed Then
            comn_func.GetTotalInvoiceOfMenu(LNK_INVLIST, menutype, companyid, mysql_conn)
        Else
            ' The book and party values are passed as they stand, so the party may still be
            ' Nothing right after the book is set.
            comn_func.GetTotalPendingInvoicesOfParty(LNK_PENDINGLST, SLOOKUP_BOOK.EditValue, SLOOKUP_PARTY.EditValue, companyid, mysql_conn)
        End If
    End Sub
    Private Function SetAccountDetails(ByVal book_acid As Long) As Boolean
        Try
            ' Column field names must match the columns of the table returned for each lookup.
            tvcol_book_acname.FieldName = "acname"
            SLOOKUP_BOOK.Properties.DataSource = comn_func.GetSearchLookUpAccountData(RaldaDor.Services.ACCOUNTTRTYPES.DEBTORS,
                                                                                      companyid, mysql_conn, False)
            SLOOKUP_BOOK.Properties.DisplayMember = "acname"
            ' With "trnasid" as ValueMember, EditValue holds that id, so the book id from the menu
            ' row selects the matching debtor account.
            SLOOKUP_BOOK.Properties.ValueMember = "trnasid"
            SLOOKUP_BOOK.EditValue = book_acid

            tvcol_party_acname.FieldName = "acname"
            tvcol_party_address.FieldName = "address"
            tvcol_party_city.FieldName = "city"
            tvcol_party_phone.FieldName = "phone"
            tvcol_party_balance.FieldName = "balance"

            ' Party and ship-to both load with ACCOUNTTRTYPES.NONE, so the same accounts are
            ' offered in both lookups.
            SLOOKUP_PARTY.Properties.DataSource = comn_func.GetSearchLookUpAccountData(RaldaDor.Services.ACCOUNTTRTYPES.NONE,
                                                                                       companyid, mysql_conn, False)
            SLOOKUP_PARTY.Properties.DisplayMember = "acname"
            SLOOKUP_PARTY.Properties.ValueMember = "trnasid"

            'Customer Address
            tvcol_shipto_acname.FieldName = "acname"
            tvcol_shipto_address.FieldName = "address"
            tvcol_shipto_city.FieldName = "city"
            tvcol_shipto_phone.FieldName = "phone"

            SLOOKUP_SHIPTO.Properties.DataSource = comn_func.GetSearchLookUpAccountData(RaldaDor.Services.ACCOUNTTRTYPES.NONE,
                                                                                       companyid, mysql_conn, False)
            SLOOKUP_SHIPTO.Properties.DisplayMember = "acname"
            SLOOKUP_SHIPTO.Properties.ValueMember = "trnasid"
            'Customer Address

            'Date 
            TXT_INV_DT.EditValue = Now.Date
            'Date 
            Return True
        Catch ex As Exception
            SetAccountDetails = False
            XtraMessageBox.Show("[SetAccountDetails]" & vbNewLine & ex.Message, My.Application.Info.Title,
                                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try
    End Function
    Private Sub CloseMe()
        Try
            ' The connection is disposed in Finally, so it is released even when Dispose throws;
            ' the empty Catch swallows any such error.
            services = Nothing
            comn_func = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(mysql_conn) Then
                If mysql_conn.State <> ConnectionState.Closed Then
                    mysql_conn.Dispose()
                End If
            End If
        End Try
    End Sub
    Private Sub XtraMillGP_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    ''' <summary>
    ''' One handler styles the popups of all three lookups; the find box and button are located by
    ''' the names "teFind" and "btFind" and skipped when not found.
    ''' </summary>
    Private Sub SLOOKUP_BOOK_Popup(sender As Object, e As EventArgs) Handles SLOOKUP_PARTY.Popup, SLOOKUP_BOOK.Popup, SLOOKUP_SHIPTO.Popup
        Dim editor As SearchLookUpEdit = CType(sender, SearchLookUpEdit)
        Dim form As Form = editor.GetPopupEditForm()
        Dim find_editor As TextEdit = CType(form.Controls.Find("teFind", True).FirstOrDefault(), TextEdit)
        Dim search_button As SimpleButton = CType(form.Controls.Find("btFind", True).FirstOrDefault(), SimpleButton)

        'Find Editor
        If Not IsNothing(find_editor) Then
            find_editor.Properties.Appearance.Font = New Font("Segoe UI Semibold", 9.75!, FontStyle.Bold)
        End If
        'Find Editor

        'Buttons
        If Not IsNothing(search_button) Then
            search_button.Text = "Search"
            search_button.Appearance.Font = New Font("Segoe UI Semibold", 9.75!, FontStyle.Bold)
        End If
        'Buttons
    End Sub
    ''' <summary>
    ''' Refreshes the party's pending count, then in a new entry copies the chosen party into
    ''' ship-to; in edit mode the stored ship-to is left as is.
    ''' </summary>
    Private Sub SLOOKUP_PARTY_EditValueChanged(sender As Object, e As EventArgs) Handles SLOOKUP_PARTY.EditValueChanged
        'Ledger Balance
        SetEntryCounters(True)
        'Ledger Balance

        'Ship to Address
        If Not editmode Then
            If Not IsNothing(SLOOKUP_PARTY.EditValue) Then
                SLOOKUP_SHIPTO.EditValue = SLOOKUP_PARTY.EditValue
            End If
        End If
        'Ship to Address
    End Sub

    Private Sub SLOOKUP_BOOK_EditValueChanged(sender As Object, e As EventArgs) Handles SLOOKUP_BOOK.EditValueChanged
        SetEntryCounters(True)
    End Sub
    Private Sub XtraMillGP_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Resize can fire before comn_func is assigned or after CloseMe clears it, hence the
        ' check.
        If Not IsNothing(comn_func) Then
            comn_func.SetEntryEditorColumnWidth(FLX_ENTRY, FLX_TOTAL, "desc1")
        End If
    End Sub
End Class
