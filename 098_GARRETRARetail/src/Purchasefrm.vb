' A purchase-entry form that opens its own MySQL connection in the constructor and keeps it for
' the form's whole life, until CloseMe closes it when the form closes. Callers must construct it
' and then call XShow. XShow records the menu values, fills the lookups and the voucher number
' through InitializeCtrl and AutoGenerations, and shows the form only if InitializeObj succeeds.
' The voucher number in txtVHNO marks the current position for browsing bills. ManagePreNextButns
' checks billmaster for vouchers above or below it to enable navigation, and GetNextVoucherID
' moves it to the nearest one, limited to the lueParty party when chkbxSelMve is checked.
Imports MySql.Data.MySqlClient
Imports sysmanage

Partial Public Class Purchasefrm
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Sets the default edit and posting state, builds the helper objects, and opens the connection
    ''' last. If the connection string from the services object cannot be opened, the exception
    ''' leaves the constructor.
    ''' </summary>
    Public Sub New(DataBaseName As String, CompanyID As Integer, AcYear As String, UserID As Integer, EPTID As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _COMPANYID = CompanyID
        _USERID = UserID
        _ACYEAR = AcYear
        _EPTID = EPTID
        _MENUACID = 0
        EDIT_MODE = False
        SELCTED_SIZE = ""
        REPEAT_PARTY_ACCOUNT = False
        ROUNDOFF_NET_AMT = False
        BARCODE_ENTRY = False
        ' Two decimals is only the starting format. InitializeCtrl replaces it with the company's
        ' configured count.
        COMPANY_DESIMALS_FORMAT = "0.00"

        AC_POSTING = "YES"
        SINGLE_ACCOUNT_POSTING = False

        cmbTransport.Tag = 0

        txtBNO.Tag = 0
        _BCKCOLOR = Color.SkyBlue
        AddLessDSet = New DataSet

        BILL_MOVE_SELECTED_ACTION = ""
        ' Both amounts start at zero, which matches the "0.00" that InitializeCtrl puts in
        ' lbl_NetAmt.
        NET_AMOUNT = 0.0 : ACTUAL_NET_AMOUNT = 0.0
        VALIDATOR = New GARRETRA.Validators.verify
        EvaluatEv = New ExpressionEv.ComputeExpressions


        _DSERIAL = DriveInformation.GetDriveSerialNumber("C"c)


        _common = New GARRETRA.Common.ControlBindings
        _COMNFUNC = New GARRETRA.Common.comfunc
        _DATASERVER = New GARRETRA.Common.DataSaver

        _Services = New RaldaDor.Services.Fetch(DataBaseName)


        ' Every query method below passes _CONN and expects it to be open. The Finally block of
        ' CloseMe closes it.
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        _CONN.Open()
    End Sub


    ''' <summary>
    ''' The menu fields must be set before InitializeCtrl runs, because AutoGenerations reads
    ''' _MENU_TYPE and _MENU_NAME and lueAccount is preset to _MENUACID.
    ''' </summary>
    Public Sub XShow(parant As System.Windows.Forms.Form, MenuName As String, MenuAcID As Integer, MenuType As Integer, MenuAcName As String)
        Me.MdiParent = parant
        _MENU_TYPE = MenuType
        _MENU_NAME = MenuName
        _MENU_AC_NAME = MenuAcName
        _MENUACID = MenuAcID

        Call InitializeCtrl()

        Cursor = Cursors.WaitCursor

        ' When InitializeObj returns False the form is never shown, and CloseMe releases it
        ' straight away.
        If InitializeObj() = True Then

            RefreshAddLess()
            RefreshItemList()
            RefreshTransporter()


            Me.Show()

            ResizeColumns()
            Cursor = Cursors.Default

        Else
            CloseMe()
            Cursor = Cursors.Default
        End If

    End Sub
    ''' <summary>
    ''' Errors are caught and shown here, so XShow still goes on to InitializeObj even if part of
    ''' this setup failed.
    ''' </summary>
    Private Sub InitializeCtrl()
        Try


            ShowMRPGenerator(False)
            lbl_NetAmt.Text = "0.00"


            btnBarcode.Enabled = False


            ' An option value of "1" lets the user change the purchase account. Any other value
            ' locks lueAccount to the menu's account and removes it from the tab order.
            Using objOptions = New GARRETRA.Options.GetOption(_COMPANYID, _ACYEAR, _CONN, "defaultsas")
                If objOptions.CO_PUR_MNU_EDIT = "1" Then
                    lueAccount.Properties.ReadOnly = False
                    lueAccount.TabStop = True
                Else
                    lueAccount.Properties.ReadOnly = True
                    lueAccount.TabStop = False
                End If
            End Using

            ' Builds a format string from the company's decimal count. For 3, Space(3) gives three
            ' spaces and Replace turns them into "000", so the format is "0.000". A count of 0
            ' gives "0.".
            COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(_Services.GetCoDesimalsUsed(_COMPANYID, _CONN)), " ", "0")


            _common.SetAccountLookUp(Me.lueAccount, Common.Enumerations.ACCOUNTTYPES.PURCHASE_SALES, _COMPANYID, _CONN)
            _common.SetAccountLookUp(Me.lueParty, Common.Enumerations.ACCOUNTTYPES.TRADE_PARTY_ACCOUNTS, _COMPANYID, _CONN)
            _common.SetAccountLookUp(Me.luAgent, Common.Enumerations.ACCOUNTTYPES.BROKER, _COMPANYID, _CONN)

            ' The lookups are bound just above, so the menu's account id can resolve to a row.
            lueAccount.EditValue = _MENUACID


            ' Both dates default to today as dd/MM/yyyy text.
            txtBDT.Text = Now.Date.ToString("dd/MM/yyyy")
            txtLRDt.Text = Now.Date.ToString("dd/MM/yyyy")

            Call AutoGenerations()


        Catch ex As Exception

            DevExpress.XtraEditors.XtraMessageBox.Show("[InitializeCtrl]" & vbNewLine & ex.Message, My.Application.Info.Title,
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Only the first ';'-separated field is used, and it becomes the new voucher number. For
    ''' "125;…" the title reads "New Purchase &lt;menu&gt; [ Voucher 125 ]". Split always returns at
    ''' least one element, so the empty-first-field test is the one that decides. ManagePreNextButns
    ''' then treats 125 as the current position.
    ''' </summary>
    Private Sub AutoGenerations()
        Dim _value As String() = _Services.GetVoucherInfo(_MENU_TYPE, _COMPANYID, _CONN).Split(";"c)

        If _value.Length > 0 AndAlso _value(0).Trim <> "" Then
            txtVHNO.Text = _value(0)
            txtBNO.Text = ""

            Me.Text = "New Purchase " & _MENU_NAME & " [ Voucher " & _value(0) & " ]"
            ManagePreNextButns()
        Else
            DevExpress.XtraEditors.XtraMessageBox.Show("[AutoGenerations]" & vbNewLine & "Could not generate voucher Number.", My.Application.Info.Title,
                           MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If


    End Sub

    ''' <summary>
    ''' SetSkinStyle changes the default look and feel for the whole application, not just this
    ''' form.
    ''' </summary>
    Public Sub InitSkins()
        DevExpress.Skins.SkinManager.EnableFormSkins()
        DevExpress.UserSkins.BonusSkins.Register()
        DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle("Caramel")
    End Sub


    ''' <summary>
    ''' Runs from FormClosing and from the failure path in XShow. Exceptions during teardown are
    ''' swallowed, and the Finally block still closes the connection if it is open.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _COMNFUNC = Nothing : _DATASERVER = Nothing
            Me.CMB_SIZE.Dispose()
            AddLessDSet.Dispose()

            EvaluatEv = Nothing
            VALIDATOR = Nothing
            _common = Nothing
            _Services = Nothing


            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_CONN) Then
                If Not _CONN.State = ConnectionState.Closed Then
                    _CONN.Close()
                End If
            End If
        End Try

    End Sub

    Private Sub Purchasefrm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Shared by both date boxes. It puts the caret at the start and highlights the box, and the
    ''' Leave handler restores white and black. Because sender is typed Object, these properties are
    ''' set late-bound.
    ''' </summary>
    Private Sub txtBDT_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBDT.Enter, txtLRDt.Enter
        SendKeys.Send("{HOME}")
        sender.BackColor = Color.DarkGray
        sender.ForeColor = Color.White
    End Sub

    Private Sub txtBDT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBDT.KeyPress, txtLRDt.KeyPress
        ' Pressing Enter in a date box sends Tab, so entry moves on to the next control.
        If Asc(e.KeyChar) = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub txtBDT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBDT.Leave, txtLRDt.Leave
        sender.BackColor = Color.White
        sender.ForeColor = Color.Black
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns "0" when no party is chosen, so the filter text stays valid. An empty party gives
    ''' "AcTrnasID=0", which matches only bills with party id 0.
    ''' </summary>
    Private Function PartyFilterValue() As String
        If IsNothing(lueParty.EditValue) OrElse lueParty.EditValue.ToString.Trim = "" Then Return "0"
        Return lueParty.EditValue.ToString
    End Function

    'MOVE NEXT AND PREVIOUS WITHIN A PARTY
    Private Sub ManagePreNextButns()

        ' Both bounds are the current voucher number. Val reads leading digits, so "12A" gives 12
        ' and empty text gives 0.
        Dim MAXVHID As Integer = CInt(Val(txtVHNO.Text))
        Dim MINVHID As Integer = CInt(Val(txtVHNO.Text))
        Dim strQuery As String = ""

        Try

            If chkbxSelMve.Checked = True Then
                strQuery = "AcTrnasID=" & PartyFilterValue() & " AND VoucherNo>" & MAXVHID.ToString & " AND CoID=" & _COMPANYID.ToString & " AND MenuType=" & _MENU_TYPE.ToString
            Else
                strQuery = "VoucherNo>" & MAXVHID.ToString & " And CoID = " & _COMPANYID.ToString & " And MenuType = " & _MENU_TYPE.ToString
            End If

            ' If a later voucher exists in the same company and menu type, Next is enabled. With
            ' none later, edit mode shows "New" so the user can step past the last bill back to a
            ' new entry. Outside edit mode the button is disabled.
            If _Services.EntryExist("billmaster", strQuery, _CONN, False) > 0 Then
                btnNext.Enabled = True : btnNext.Text = "Next [Ctrl+PgUp]"
            Else
                If EDIT_MODE = True Then
                    btnNext.Enabled = True : btnNext.Text = "New [Ctrl+PgUp]"
                Else
                    btnNext.Enabled = False : btnNext.Text = "Next [Ctrl+PgUp]"
                End If
            End If

            If chkbxSelMve.Checked = True Then
                strQuery = "AcTrnasID=" & PartyFilterValue() & " AND VoucherNo<" & MINVHID.ToString & " AND CoID=" & _COMPANYID.ToString & " AND MenuType=" & _MENU_TYPE.ToString
            Else
                strQuery = "VoucherNo<" & MINVHID.ToString & " And CoID = " & _COMPANYID.ToString & " And MenuType = " & _MENU_TYPE.ToString
            End If

            ' Previous is enabled only when an earlier voucher exists under the same filter.
            If _Services.EntryExist("billmaster", strQuery, _CONN, False) > 0 Then
                btnPrevious.Enabled = True
            Else
                btnPrevious.Enabled = False
            End If

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ManagePreNextButns]" & vbNewLine & ex.Message, My.Application.Info.Title,
                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the TrnasID of the nearest voucher above the current one (nextvh True) or below it,
    ''' and writes that voucher number into txtVHNO. With current 10 and vouchers 7, 9 and 12, next
    ''' gives 12 and previous gives 9, through DESC LIMIT 1. When no voucher is found or an error
    ''' occurs, it returns 0 and leaves txtVHNO unchanged.
    ''' </summary>
    Private Function GetNextVoucherID(Optional nextvh As Boolean = True) As Integer
        Dim nextID As Integer = 0, prevID As Integer = 0
        Dim sqlQuery As String = ""

        Dim reader As MySqlDataReader = Nothing

        Try

            If nextvh = True Then
                If chkbxSelMve.Checked = True Then
                    ' Rows are filtered and ordered by VoucherNo. The row taken is the nearest
                    ' voucher after the current one, or before it in the descending queries.
                    sqlQuery = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE AcTrnasID=@party AND VoucherNo>" & Val(txtVHNO.Text).ToString & " AND CoID=" & _COMPANYID.ToString & " AND MenuType=" & _MENU_TYPE.ToString & " ORDER BY VoucherNo LIMIT 1;"
                Else
                    sqlQuery = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE VoucherNo>" & Val(txtVHNO.Text).ToString & " AND CoID=" & _COMPANYID.ToString & " AND MenuType=" & _MENU_TYPE.ToString & " ORDER BY VoucherNo LIMIT 1;"
                End If

            Else
                If chkbxSelMve.Checked = True Then
                    sqlQuery = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE  AcTrnasID=@party AND VoucherNo<" & Val(txtVHNO.Text).ToString & " AND CoID=" & _COMPANYID.ToString & " AND MenuType=" & _MENU_TYPE.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"
                Else
                    sqlQuery = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE VoucherNo<" & Val(txtVHNO.Text).ToString & " AND CoID=" & _COMPANYID.ToString & " AND MenuType=" & _MENU_TYPE.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"
                End If

            End If

            Using cmd = New MySqlCommand(sqlQuery, _CONN)
                ' Only the party-filtered queries reference @party, but the parameter is added on
                ' every path.
                cmd.Parameters.AddWithValue("@party", lueParty.EditValue)

                reader = cmd.ExecuteReader()

                ' LIMIT 1 means the loop runs at most once. A row whose TrnasID column is null is
                ' skipped, and 0 is returned.
                While reader.Read()
                    If reader.HasRows Then
                        If Not reader.IsDBNull(0) Then
                            txtVHNO.Text = reader.GetString("VoucherNo")
                            nextID = reader.GetInt32("TrnasID")
                        End If
                    End If
                End While

            End Using


        Catch ex As Exception
            nextID = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetNextVoucherID]" & vbNewLine & ex.Message, My.Application.Info.Title,
                           MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' Using disposes only the command, so the reader is closed here, including after an
            ' error.
            If Not IsNothing(reader) Then reader.Close()
        End Try
        Return nextID
    End Function
    ''' <summary>
    ''' Sets lueParty to the party of the highest voucher number for this company and menu type. The
    ''' LEFT JOIN with IFNULL yields AC_ID 0 when the bill's account is missing from accountmaster.
    ''' If there are no bills, lueParty keeps its value. If several bills share the top number, each
    ''' row is assigned in turn and the last one read wins.
    ''' </summary>
    Private Sub SetLastBillParty()
        Dim Sql As String = ""
        Dim _reader As MySqlDataReader = Nothing
        Try
            Sql = "SELECT billmaster.VoucherNo AS VH_NO,IFNULL(accountmaster.AcName, SPACE(1)) AS AC_NAME, IFNULL(accountmaster.TrnasID, 0) AS AC_ID" &
                    " FROM billmaster LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " &
                    "WHERE (billmaster.VoucherNo = (SELECT MAX(billmaster.`VoucherNo`) FROM billmaster WHERE (billmaster.CoID =" & _COMPANYID.ToString & ") AND (billmaster.MenuType = " & _MENU_TYPE.ToString & "))) AND (billmaster.CoID =" & _COMPANYID.ToString & ") AND (billmaster.MenuType =" & _MENU_TYPE.ToString & ");"

            Using command As New MySqlCommand(Sql, _CONN)
                _reader = command.ExecuteReader()
                While _reader.Read()
                    If _reader.HasRows Then
                        If Not _reader.IsDBNull(0) Then
                            lueParty.EditValue = _reader.GetInt32("AC_ID")
                        End If
                    End If
                End While
            End Using
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetLastBillParty]" & vbNewLine & ex.Message, My.Application.Info.Title,
                       MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(_reader) Then _reader.Close()
        End Try

    End Sub
End Class
