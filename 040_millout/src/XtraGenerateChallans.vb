' Prepares mill outward challans for one purchase bill. The constructor opens a MySQL connection,
' and XShow stores the company, user, bill, book, voucher and year in fields that SetControls then
' relies on. SetControls fills the outward menu, the send-to party lookup, the sort order and the
' challan count before the form is shown modally. Picking an outward menu entry reloads the book
' account, the challanEptId and the print layouts. CloseMe releases the helpers and the
' connection, both when setup fails and when the form closes.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Tile
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common
Imports ExpressionEv
Imports GARRETRA.Options
Imports GARRETRA.Printing

Partial Public Class XtraGenerateChallan
    Inherits DevExpress.XtraEditors.XtraForm

    Private company_id As Integer = 0
    Private user_id As Integer = 0
    ''' <summary>
    ''' The gpurch_ fields come only from XShow and stay fixed while the form is open.
    ''' </summary>
    Private gpurch_billid As Integer = 0
    Private gpurch_bookid As Integer = 0
    Private gpurch_rate As Double = 0
    Private gpurch_hsncode As String = ""
    Private gpurch_gstrate As Double = 0
    Private gpurch_voucher As Integer = 0
    ''' <summary>
    ''' Set from the selected outward menu row, and reset to 0 whenever the menu changes.
    ''' </summary>
    Private challanEptId As Integer = 0
    Private ac_year As String = ""
    Private driveSerial As String = ""

    Public Sub New(databasename As String)
        InitializeComponent()
        garretraServices = New RaldaDor.Services.Fetch(databasename)
        garretraComon = New GARRETRA.Common.comfunc
        garretraCtrlBinding = New GARRETRA.Common.ControlBindings
        garretraValidator = New GARRETRA.Validators.verify

        Try
            ' If opening fails, the error is shown and CloseMe disposes the form and the
            ' connection.
            mysqlConn = New MySqlConnection(garretraServices.GetConnectionString)
            mysqlConn.Open()

        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" + vbCrLf + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try

    End Sub

    ''' <summary>
    ''' The fields are assigned before SetControls because it reads company_id, ac_year and
    ''' gpurch_bookid. ShowDialog blocks until the form closes, and CloseMe runs when setup fails.
    ''' </summary>
    Public Sub XShow(parent As Form, companyid As Integer, gpurchbillid As Integer, gpurchbookid As Integer, userid As Integer, acyear As String, gpurchvoucher As Integer)
        Me.Text = "Generate Mill Outward Challans"
        company_id = companyid
        user_id = userid
        gpurch_billid = gpurchbillid
        gpurch_bookid = gpurchbookid
        gpurch_voucher = gpurchvoucher
        ac_year = acyear

        If (SetControls()) Then
            LoadTakaData()
            LookupSendTo.Select()
            Me.ShowDialog(parent)
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Errors while disposing are swallowed, and the Finally block still disposes the connection.
    ''' This also runs from FormClosing, so it can be reached more than once.
    ''' </summary>
    Private Sub CloseMe()
        Try
            garretraPrinter = Nothing
            garretraServices = Nothing
            garretraComon = Nothing
            garretraCtrlBinding = Nothing
            garretraOption = Nothing
            garretraValidator = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If (Not IsNothing(mysqlConn)) Then
                mysqlConn.Dispose()
            End If
        End Try
    End Sub

    Private Sub XtraDirectOutward_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    ''' <summary>
    ''' Returns True only if every step completes without an exception. The options object needs the
    ''' connection opened in the constructor.
    ''' </summary>
    Private Function SetControls() As Boolean
        SetControls = False

        Try
            garretraOption = New GARRETRA.Options.GetOption(company_id, ac_year, mysqlConn, "defaultsas")
            PanelCtrl.Visible = False
            BtnSave.Enabled = False
            CheckPrint.Checked = True
            garretraServices.SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)
            garretraCtrlBinding.SetMenuComboList(CmbOutwardMenu, "mill outward", mysqlConn, gpurch_bookid)
            ' Selecting the first menu entry can raise SelectedIndexChanged, which loads that
            ' entry's book account and layouts.
            CmbOutwardMenu.SelectedIndex = 0
            TxtDate.EditValue = Now.Date
            SetSendToPartyList()
            CmbSortOrder.SelectedIndex = 3
            ' Both calls pass a count of 0, so the combo is left with the single "1" entry.
            SetChallanCounter()

            SetPurchaseMasterData()
            SetChallanCounter(0)
            ' Selects the "1" entry, which the calls above always leave first.
            CmbNoOfChallans.SelectedIndex = 0
            SetControls = True

        Catch ex As Exception
            SetControls = False
            XtraMessageBox.Show("[SetControls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Function

#Region "Outward Master"


    ''' <summary>
    ''' Rebuilds the list from scratch. "1" always sits at value 0, and a positive count adds a
    ''' second entry at value 1 and selects it. For example, count 3 gives "1" and "3" with "3"
    ''' selected, while 0 or less leaves only "1".
    ''' </summary>
    Private Sub SetChallanCounter(Optional count As Integer = 0)
        Dim repoItemCmb As ImageComboBoxEdit

        Try
            repoItemCmb = CmbNoOfChallans
            repoItemCmb.Properties.BeginUpdate()
            repoItemCmb.Properties.Items.Clear()

            repoItemCmb.Properties.Items.Add("1", 0, 4)
            If (count > 0) Then
                repoItemCmb.Properties.Items.Add(count.ToString(), 1, 5)
                repoItemCmb.SelectedIndex = 1
            End If
            repoItemCmb.Properties.EndUpdate()
            repoItemCmb = Nothing

        Catch ex As Exception
            XtraMessageBox.Show("[SetChallanCounter]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub SetSendToPartyList()
        tvcol_party_acname.FieldName = "acname"
        tvcol_party_address.FieldName = "address"
        tvcol_party_city.FieldName = "city"
        tvcol_party_phone.FieldName = "phone"
        tvcol_party_balance.FieldName = "balance"
        ' Creditor accounts feed the lookup; the display and value members must match the returned
        ' column names exactly as spelled.
        LookupSendTo.Properties.DataSource = garretraComon.GetSearchLookUpAccountData(RaldaDor.Services.ACCOUNTTRTYPES.CREDITORS, company_id, mysqlConn, True)
        LookupSendTo.Properties.DisplayMember = "acname"
        LookupSendTo.Properties.ValueMember = "trnasid"
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' F5 and F9 fire only with no modifier, and S only with Ctrl alone. Each key simply presses
    ''' the matching button.
    ''' </summary>
    Private Sub XtraDirectOutward_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        If Not e.Control And Not e.Alt And Not e.Shift And e.KeyCode = Keys.F5 Then
            BtnLoadTaka.PerformClick()
        End If

        If e.Control And Not e.Alt And Not e.Shift And e.KeyCode = Keys.S Then
            BtnSave.PerformClick()
        End If

        If Not e.Control And Not e.Alt And Not e.Shift And e.KeyCode = Keys.F9 Then
            BtnCancel.PerformClick()
        End If

    End Sub

#End Region

    Private Sub CmbOutwardMenu_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CmbOutwardMenu.SelectedIndexChanged
        SetOutwardMenuData()
    End Sub

    ''' <summary>
    ''' The outputs are cleared first, so a menu text with no matching row leaves zeros and empty
    ''' text and returns False. When several rows match, the last row's values win.
    ''' </summary>
    Private Function SetOutwardMenuData() As Boolean
        SetOutwardMenuData = False
        Dim qrystr As String = ""
        Dim data As System.Data.DataTable = New System.Data.DataTable
        Dim retAccountId As Integer = 0

        Try
            CmbOutwardMenu.Tag = 0
            TxtBookAccount.Tag = 0
            TxtBookAccount.Text = ""
            challanEptId = 0

            data = garretraComon.GetMenuData(CmbOutwardMenu.Text, "mill outward", mysqlConn)
            For Each rows As DataRow In data.Rows
                CmbOutwardMenu.Tag = rows("menu_type")

                TxtBookAccount.Tag = rows("book_id")
                TxtBookAccount.Text = CStr(rows("book_ac"))
                challanEptId = CInt(rows("ept_id"))
                garretraComon.LoadRepxLayouts(CmbLayout, Nothing, Enumerations.PRINTMODEL.MILLCHALLAN, CInt(CmbOutwardMenu.Tag), company_id, mysqlConn, Enumerations.PRINTOPTION.NONE, "", True, False)
                SetOutwardMenuData = True
            Next

        Catch ex As Exception
            XtraMessageBox.Show("[SetMenuData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The table is disposed whether the lookup succeeds or fails.
            If (Not IsNothing(data)) Then
                data.Dispose()
            End If
        End Try
    End Function

End Class
