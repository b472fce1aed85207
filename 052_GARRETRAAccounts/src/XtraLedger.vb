' Shows an account ledger form as an MDI child, with its own MySQL connection that the helper
' objects use to fill its filter controls and account lookups. Callers construct it with a
' database name and then call XShowMe with the parent form, company, user, year and an optional
' account. XShowMe stores these values and runs SetControls, and shows the form only if setup
' succeeds. A change to the checked company list reloads both account lookups. CloseMe releases
' the helpers and the connection.
Imports MySql.Data.MySqlClient


Public Class XtraLedger

    Dim mysqlConn As MySqlConnection

    Dim garretraServices As RaldaDor.Services.Fetch
    Dim garretraCtrlBind As GARRETRA.Common.ControlBindings
    Dim garretraComon As GARRETRA.Common.comfunc
    Dim garretraVerify As GARRETRA.Validators.verify

    ''' <summary>
    ''' These stay at their defaults until XShowMe sets them, and SetControls reads company_id and
    ''' user_id, so XShowMe must run before any setup.
    ''' </summary>
    Dim company_id, user_id As Integer
    Dim ac_year As String
    Dim account_id As Integer

    Public Sub New(ByVal databasename As String)
        InitializeComponent()

        garretraServices = New RaldaDor.Services.Fetch(databasename)
        garretraCtrlBind = New GARRETRA.Common.ControlBindings
        garretraComon = New GARRETRA.Common.comfunc
        garretraVerify = New GARRETRA.Validators.verify

        Try
            mysqlConn = New MySqlConnection(garretraServices.GetConnectionString)
            mysqlConn.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" + Environment.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            CloseMe()
        End Try
    End Sub

    Public Sub XShowMe(ByVal parent As Form,
                       ByVal companyid As Integer,
                       ByVal userid As Integer,
                       ByVal acyear As String,
                       Optional ByVal accountid As Integer = 0)

        If Me.IsDisposed Then Exit Sub

        Me.Text = "Account Ledger"

        MdiParent = parent
        company_id = companyid
        user_id = userid
        ac_year = acyear
        account_id = accountid

        ' If setup fails, the form is closed rather than shown with half-filled controls.
        If SetControls() Then
            Me.Show()
            LookUpAccount.Select()
        Else
            CloseMe()
        End If
    End Sub

    Private Function SetControls() As Boolean

        Dim Outcome As Boolean = False

        Try
            TabCtrl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False

            ' Both combos get a selection before the company list is filled, because the company
            ' change handler reads CmbLedgerType.SelectedIndex when it reloads the lookups.
            CmbLedgerType.SelectedIndex = 0
            CmbFilter.SelectedIndex = 0

            garretraCtrlBind.SetCompanyCheckedCmbList(
                CheckedCmbCompany,
                company_id,
                mysqlConn,
                user_id,
                "",
                False,
                True,
                "")

            garretraCtrlBind.SetAccountingYearCheckedCombobox(CheckedCmbYear,
                                                         mysqlConn,
                                                         True)

            garretraCtrlBind.SetAccountGroupCheckedCmbList(CheckedCmbGroup,
                                                      mysqlConn)

            ' The default date range is the selected company's period, fetched over the same
            ' connection.
            DateFrom.EditValue = garretraVerify.GetCompanyPediodStart(company_id, mysqlConn, 0, "")
            DateTo.EditValue = garretraVerify.GetCompanyPediodEnd(company_id, mysqlConn, 0, "")

            garretraServices.SetFlexGridAppearance(Me, Nothing, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter, False)


            Outcome = True
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetControls]" & Environment.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

        Return Outcome

    End Function


    Private Sub SetAccountList()

        tvcol_party_acname.FieldName = "acname"
        tvcol_party_address.FieldName = "address"
        tvcol_party_city.FieldName = "city"
        tvcol_party_phone.FieldName = "phone"
        tvcol_party_balance.FieldName = "balance"

        ' Clearing the data source before assigning the new one makes the lookup rebind to the
        ' freshly fetched rows.
        LookUpAccount.Properties.DataSource = Nothing
        ' The ledger-type flag is True only when the second entry (index 1) of CmbLedgerType is
        ' selected.
        LookUpAccount.Properties.DataSource = garretraComon.GetSearchLookUpLedgerData(CStr(CheckedCmbCompany.EditValue), CmbLedgerType.SelectedIndex = 1, mysqlConn)
        LookUpAccount.Properties.DisplayMember = "acname"
        ' The value column is named "trnasid" and must match that column name in the returned
        ' data.
        LookUpAccount.Properties.ValueMember = "trnasid"

    End Sub

    Private Sub SetReferenceAccountList()

        tvcol_party_acname1.FieldName = "acname"
        tvcol_party_address1.FieldName = "address"
        tvcol_party_city1.FieldName = "city"
        tvcol_party_phone1.FieldName = "phone"
        tvcol_party_balance1.FieldName = "balance"

        LookUpReference.Properties.DataSource = Nothing
        ' Always passes False, so the reference list does not follow the ledger type choice.
        LookUpReference.Properties.DataSource = garretraComon.GetSearchLookUpLedgerData(CStr(CheckedCmbCompany.EditValue), False, mysqlConn)
        LookUpReference.Properties.DisplayMember = "acname"
        LookUpReference.Properties.ValueMember = "trnasid"

    End Sub

    ''' <summary>
    ''' Reached on a failed connection, on failed setup and on FormClosing, which BtnClose triggers
    ''' through Close.
    ''' </summary>
    Private Sub CloseMe()

        Try

            garretraServices = Nothing
            garretraCtrlBind = Nothing
            garretraComon = Nothing
            garretraVerify = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)


        Catch ex As Exception
            'close anyway
        Finally
            ' Runs even if Dispose throws; mysqlConn is Nothing when constructing the
            ' MySqlConnection itself failed.
            If Not IsNothing(mysqlConn) Then mysqlConn.Dispose()
        End Try

    End Sub

#Region "Form control"

    Private Sub XtraLedger_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
#End Region

    Private Sub BtnClose_Click(sender As Object, e As EventArgs) Handles BtnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fires on every change to the checked companies and refetches both lookup lists for the new
    ''' selection.
    ''' </summary>
    Private Sub CheckedCmbCompany_EditValueChanged(sender As Object, e As EventArgs) Handles CheckedCmbCompany.EditValueChanged
        SetAccountList()
        SetReferenceAccountList()
    End Sub
End Class
