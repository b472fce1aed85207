' Sets up a purchase-return entry form and handles moving between saved vouchers. The constructor
' stores the company, year and user context and opens one MySQL connection, which every later
' query in the form reuses. XShow then binds the menu settings, and InitializeCtrl loads company
' options, the decimal format, the account lookups and fresh voucher and bill numbers. The form is
' shown only if InitializeObj succeeds. ManagePreNextButns and GetNextVoucherID both work off the
' number in VoucherNoEdit, and both can be limited to the selected party through SelectMoveCheck.
' CloseMe releases the helpers and closes the shared connection.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

Partial Public Class pretrnfrm
    Inherits DevExpress.XtraEditors.XtraForm

    Friend WithEvents totalAmountLabelItem As DevExpress.XtraLayout.SimpleLabelItem


    ''' <summary>
    ''' The connection is opened here and stays open for the life of the form, so XShow must be
    ''' called after construction. _MENUACID stays 0 until XShow supplies the menu's account.
    ''' </summary>
    Public Sub New(DataBaseName As String, CompanyID As Integer, AcYear As String, UserID As Integer, EPTID As Integer)
        InitializeComponent()
        _COMPANYID = CompanyID
        _USERID = UserID
        _ACYEAR = AcYear
        _EPTID = EPTID
        _MENUACID = 0
        Me.EDIT_MODE = False
        Me.REPEAT_PARTY_ACCOUNT = False
        Me.ROUNDOFF_NET_AMT = False
        Me.BARCODE_ENTRY = False
        Me.COMPANY_DESIMALS_FORMAT = "0.00"
        Me.AC_POSTING = "YES"
        Me.SINGLE_ACCOUNT_POSTING = False
        Me.DEFAULT_PARTY_ID = -1
        Me.MERGEROW = False

        ' Add any initialization after the InitializeComponent() call.
        Me.BillNoEdit.Tag = 0 'SAVEOK
        Me._BCKCOLOR = Color.SkyBlue
        Me.AddLessDSet = New DataSet
        Me.BILL_MOVE_SELECTED_ACTION = ""
        Me.NET_AMOUNT = 0
        Me.ACTUAL_NET_AMOUNT = 0
        Me.VALIDATOR = New GARRETRA.Validators.verify()
        Me.EvaluatEv = New ExpressionEv.ComputeExpressions
        Me._DSERIAL = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
        Me._common = New GARRETRA.Common.ControlBindings()
        Me._Services = New RaldaDor.Services.Fetch(DataBaseName)
        ' The connection string comes from the Fetch service for the given database name; Open is
        ' not wrapped in a Try, so a connection failure is raised to the caller of New.
        Me._CONN = New MySql.Data.MySqlClient.MySqlConnection(Me._Services.GetConnectionString)
        Me._CONN.Open()
    End Sub

    ''' <summary>
    ''' The menu fields must be set before InitializeCtrl, because AutoGenerations reads _MENU_TYPE
    ''' and _MENU_NAME and the account lookup is set to _MENUACID. ResizeColumns runs after Show.
    ''' </summary>
    Public Sub XShow(ByVal parant As Form, ByVal MenuName As String, MenuAcID As Integer, MenuType As Integer, MenuAcName As String)
        Me.MdiParent = parant
        Me._MENU_TYPE = MenuType
        Me._MENU_NAME = MenuName
        Me._MENU_AC_NAME = MenuAcName
        Me._MENUACID = MenuAcID
        InitializeCtrl()
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        If InitializeObj() = True Then
            RefreshAddLess()   'refresh the display methos
            RefreshItemList()
            Me.Show()
            ResizeColumns()
            Me.Cursor = Windows.Forms.Cursors.Default
        Else
            ' On failure the form is disposed without ever being shown, and the cursor is reset
            ' afterwards.
            Call CloseMe()
            Me.Cursor = Windows.Forms.Cursors.Default
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Any error here only shows a message box, so XShow still goes on to InitializeObj.
    ''' </summary>
    Private Sub InitializeCtrl()
        Try
            Me.lbl_NetAmt.Text = "0.00" 'net amount set to 0
            Me.btnPrint.Enabled = False
            Using _global As New GARRETRA.Options.GetOption(_COMPANYID, _ACYEAR, Me._CONN, "defaultsas")

                ' An option value of "1" makes the account lookup editable; any other value locks
                ' it to the menu's account and takes it out of the tab order.
                If _global.CO_PUR_MNU_EDIT = "1" Then
                    Me.lueAccount.Properties.ReadOnly = False
                    Me.lueAccount.TabStop = True
                Else
                    Me.lueAccount.Properties.ReadOnly = True
                    Me.lueAccount.TabStop = False
                End If
                ' Val of a non-numeric option gives 0, which replaces the -1 default set in the
                ' constructor.
                Me.DEFAULT_PARTY_ID = Val(_global.RT_DEF_SALE_PARTY)
            End Using

            'COMPANY_DESIMALS_FORMAT as "0." & String 
            'where String = reolace(space(GetCoDesimalsUsed()),No of Spaces with number of '0'))
            Me.COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Me._Services.GetCoDesimalsUsed(Me._COMPANYID, Me._CONN)), " ", "0")
            'SET THE PARTY AND ACCOUNT LOOKUP

            Me._common.SetAccountLookUp(Me.lueAccount, GARRETRA.Common.Enumerations.ACCOUNTTYPES.PURCHASE_SALES, Me._COMPANYID, Me._CONN)
            Me._common.SetAccountLookUp(Me.lueParty, GARRETRA.Common.Enumerations.ACCOUNTTYPES.Party, Me._COMPANYID, Me._CONN)
            ' This is set after the lookups are bound, so the value can match a lookup row.
            Me.lueAccount.EditValue = Me._MENUACID

            'SET VOUCHER DATE
            Me.BillDateBox.Text = Now.Date.ToString("dd/MM/yyyy")
            AutoGenerations()
        Catch ex As Exception
            XtraMessageBox.Show("[InitializeCtrl]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' GetVoucherInfo returns a semicolon-separated string: the first part is the voucher number
    ''' and the second is the bill number. For example, "15;15" fills both boxes with 15. Generation
    ''' counts as successful only when the first part is not blank.
    ''' </summary>
    Private Sub AutoGenerations()
        Dim VH_NO As String() = Me._Services.GetVoucherInfo(Me._MENU_TYPE, Me._COMPANYID, Me._CONN).Split(";"c)
        If VH_NO.Length > 0 AndAlso VH_NO(0).Trim <> "" Then
            Me.VoucherNoEdit.Text = VH_NO(0)
            Me.BillNoEdit.Text = VH_NO(1)
            Me.Text = "New Purchase Return " & Me._MENU_NAME & " [ Voucher " & VH_NO(0) & " ]"
            ' This runs after VoucherNoEdit is filled, because the button checks compare against
            ' that number.
            ManagePreNextButns()
        Else
            XtraMessageBox.Show("[AutoGenerations]" & vbCrLf & "Could not generate voucher Number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Turns on form skins, registers the bonus skin set and makes "Caramel" the default look for
    ''' the application.
    ''' </summary>
    Public Sub InitSkins()
        DevExpress.Skins.SkinManager.EnableFormSkins()
        DevExpress.UserSkins.BonusSkins.Register()
        DevExpress.LookAndFeel.UserLookAndFeel.Default.SetSkinStyle("Caramel")
    End Sub


    ''' <summary>
    ''' Errors during disposal are ignored, but the Finally block still closes the connection. The
    ''' state check keeps a second call, from FormClosing after a failed XShow, from closing an
    ''' already closed connection.
    ''' </summary>
    Private Sub CloseMe()
        Try
            Me.AddLessDSet.Dispose()
            Me.EvaluatEv = Nothing
            Me.VALIDATOR = Nothing
            Me._common = Nothing
            Me._Services = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(Me._CONN) Then
                If Me._CONN.State <> ConnectionState.Closed Then
                    Me._CONN.Close()
                End If
            End If
        End Try
    End Sub

    Private Sub Purchasefrm_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' HOME puts the caret at the start of the date text; the dark highlight set here is undone in
    ''' the Leave handler.
    ''' </summary>
    Private Sub txtBDT_Enter(sender As Object, e As EventArgs) Handles BillDateBox.Enter
        SendKeys.Send("{HOME}")
        sender.BackColor = Color.DarkGray
        sender.ForeColor = Color.White
    End Sub

    Private Sub txtBDT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles BillDateBox.KeyPress
        ' Pressing Enter (character 13) moves focus to the next control, the same as Tab.
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub txtBDT_Leave(sender As Object, e As EventArgs) Handles BillDateBox.Leave
        sender.BackColor = Color.White
        sender.ForeColor = Color.Black
    End Sub

    Private Sub btnClose_Click(sender As Object, e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Next is enabled when a billmaster row for this company and menu type has a higher VoucherNo.
    ''' If there is none, Next becomes a "New" button in edit mode and is disabled otherwise.
    ''' Previous is enabled only when a lower voucher exists. For example, if vouchers 10 to 15
    ''' exist, the current one is 15 and the form is not in edit mode, Next is disabled and Previous
    ''' is enabled.
    ''' </summary>
    Private Sub ManagePreNextButns()
        Dim _str_condition As String = ""
        Dim vhno As Integer = Val(Me.VoucherNoEdit.Text)
        Dim _VH As Integer = Val(Me.VoucherNoEdit.Text)
        Try

            ' When checked, both searches count only bills whose AcTrnasID matches the party in
            ' lueParty.
            If Me.SelectMoveCheck.Checked = True Then
                _str_condition = "AcTrnasID=" & Val(Me.lueParty.EditValue) & " AND VoucherNo>" & vhno.ToString & " AND CoID=" & Me._COMPANYID.ToString & " AND MenuType=" & Me._MENU_TYPE.ToString
            Else
                _str_condition = "VoucherNo>" & vhno.ToString & " And CoID = " & Me._COMPANYID.ToString & " And MenuType = " & Me._MENU_TYPE.ToString
            End If

            If Not (Me._Services.EntryExist("billmaster", _str_condition, Me._CONN, False) > 0) Then
                If Me.EDIT_MODE Then
                    Me.btnNext.Enabled = True
                    Me.btnNext.Text = "New [Ctrl+PgUp]"
                Else
                    Me.btnNext.Enabled = False
                    Me.btnNext.Text = "Next [Ctrl+PgUp]"
                End If
            Else
                Me.btnNext.Enabled = True
                Me.btnNext.Text = "Next [Ctrl+PgUp]"
            End If

            If Me.SelectMoveCheck.Checked = True Then
                _str_condition = "AcTrnasID=" & Val(Me.lueParty.EditValue) & " AND VoucherNo<" & _VH.ToString & " AND CoID=" & Me._COMPANYID.ToString & " AND MenuType=" & Me._MENU_TYPE.ToString
            Else
                _str_condition = "VoucherNo<" & _VH.ToString & " And CoID = " & Me._COMPANYID.ToString & " And MenuType = " & Me._MENU_TYPE.ToString
            End If

            If Not (Me._Services.EntryExist("billmaster", _str_condition, Me._CONN, False) > 0) Then
                Me.btnPrevious.Enabled = False
            Else
                Me.btnPrevious.Enabled = True
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ManagePreNextButns]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' With nextvh True this finds the smallest VoucherNo above the current one; with False it
    ''' finds the largest below it. As a side effect it writes the found number into VoucherNoEdit
    ''' and returns that bill's TrnasID. It returns 0 when nothing is found or an error occurs, and
    ''' then VoucherNoEdit is left as it was.
    ''' </summary>
    Private Function GetNextVoucherID(Optional nextvh As Boolean = True) As Integer
        Dim vhID As Integer = 0
        Dim refvnoid As Integer = 0
        Dim query As String = ""
        Dim READER As MySqlDataReader = Nothing
        Try
            If nextvh Then
                If Me.SelectMoveCheck.Checked = True Then
                    ' Rows are filtered and ordered on VoucherNo, so the step lands on the
                    ' adjacent voucher.
                    query = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE AcTrnasID=@AcTrnasID AND VoucherNo>" & Val(Me.VoucherNoEdit.Text).ToString & " AND CoID=" & Me._COMPANYID.ToString & " AND MenuType=" & Me._MENU_TYPE.ToString & " ORDER BY VoucherNo LIMIT 1;"
                Else
                    query = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE VoucherNo>" & Val(Me.VoucherNoEdit.Text).ToString & " AND CoID=" & Me._COMPANYID.ToString & " AND MenuType=" & Me._MENU_TYPE.ToString & " ORDER BY VoucherNo LIMIT 1;"
                End If
            Else
                If Me.SelectMoveCheck.Checked = True Then
                    query = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE  AcTrnasID=@AcTrnasID AND VoucherNo<" & Val(Me.VoucherNoEdit.Text).ToString & " AND CoID=" & Me._COMPANYID.ToString & " AND MenuType=" & Me._MENU_TYPE.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"
                Else
                    query = "SELECT TrnasID,VoucherNo FROM BILLMASTER WHERE VoucherNo<" & Val(Me.VoucherNoEdit.Text).ToString & " AND CoID=" & Me._COMPANYID.ToString & " AND MenuType=" & Me._MENU_TYPE.ToString & " ORDER BY VoucherNo DESC LIMIT 1;"
                End If
            End If
            Using cmd As New MySqlCommand(query, Me._CONN)
                ' The parameter is added in every branch, but only the party-filtered queries
                ' refer to @AcTrnasID.
                cmd.Parameters.AddWithValue("@AcTrnasID", Me.lueParty.EditValue)
                READER = cmd.ExecuteReader
                While READER.Read
                    If READER.HasRows Then
                        ' A row with a null TrnasID is skipped, so the earlier voucher number and
                        ' the 0 result remain.
                        If READER.IsDBNull(0) = False Then
                            Me.VoucherNoEdit.Text = READER.GetString("VoucherNo")
                            vhID = READER.GetInt32("TrnasID")
                        End If
                    End If
                End While
            End Using
        Catch ex As Exception
            vhID = 0
            XtraMessageBox.Show("[GetNextVoucherID]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(READER) Then
                READER.Close()
            End If
        End Try
        Return vhID
    End Function

    ''' <summary>
    ''' Looks up the bill with the highest VoucherNo for this company and menu type and puts its
    ''' account into lueParty. The left join gives AC_ID 0 when the account row is missing. If there
    ''' are no bills, no row is read and lueParty keeps its value. If several rows share the top
    ''' number, the last one read wins.
    ''' </summary>
    Private Sub SetLastBillParty()
        Dim _str_condition As String = ""
        Dim READER As MySqlDataReader = Nothing
        Try
            _str_condition = "SELECT billmaster.VoucherNo AS VH_NO,IFNULL(accountmaster.AcName, SPACE(1)) AS AC_NAME, IFNULL(accountmaster.TrnasID, 0) AS AC_ID " & _
                                "FROM billmaster LEFT OUTER JOIN accountmaster ON (billmaster.AcTrnasID = accountmaster.TrnasID) " & _
                                "WHERE (billmaster.VoucherNo = (SELECT MAX(billmaster.`VoucherNo`) FROM billmaster WHERE (billmaster.CoID =" & Me._COMPANYID.ToString & ") AND (billmaster.MenuType = " & Me._MENU_TYPE.ToString & "))) AND (billmaster.CoID =" & Me._COMPANYID.ToString & ") AND (billmaster.MenuType =" & Me._MENU_TYPE.ToString & ");"
            Using cmd As New MySqlCommand(_str_condition, Me._CONN)
                READER = cmd.ExecuteReader
                While READER.Read
                    If READER.HasRows Then
                        ' Column 0 is VH_NO, so the party is set only when the voucher number is
                        ' not null.
                        If READER.IsDBNull(0) = False Then
                            Me.lueParty.EditValue = READER.GetInt32("AC_ID")
                        End If
                    End If
                End While
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[SetLastBillParty]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(READER) Then READER.Close()
        End Try
    End Sub
End Class
