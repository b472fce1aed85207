' Lists the add/less bill lines flagged for posting in the chosen companies and general-voucher
' menus, and on confirmation resets that flag for each listed row. The control is reached through
' the shared instance, which also creates the helper objects it uses. The company id and
' connection must be set before the control loads, because loading fills the filter lists from
' them. Loading enables saving only when rows come back; saving updates each row by its hidden ID
' and ALACID columns and then disables saving again.
Imports DevExpress.XtraEditors
Imports GARRETRA.Common

Public Class ucDelALPosting
    ''' <summary>
    ''' Shared helpers, assigned only inside the instance getter, so a control created with New
    ''' elsewhere finds them still Nothing.
    ''' </summary>
    Private Shared Comn As comfunc, CtrlBindings As ControlBindings

    Private _MysqlConn As MySql.Data.MySqlClient.MySqlConnection

    Private _CompanyID As Integer
    Public WriteOnly Property CompanyID() As Integer
        Set(value As Integer)
            _CompanyID = value
        End Set
    End Property


    Public WriteOnly Property MySqlConnection() As MySql.Data.MySqlClient.MySqlConnection
        Set(ByVal value As MySql.Data.MySqlClient.MySqlConnection)
            _MysqlConn = value
        End Set
    End Property

#Region "        Singleton pattern implementation        "
    Private Shared _instance As ucDelALPosting

    ''' <summary>
    ''' Creates one control, docked to fill, on the first get. The setter can replace it; setting it
    ''' to Nothing makes the next get build a fresh one.
    ''' </summary>
    Public Shared Property instance() As ucDelALPosting
        Get
            If _instance Is Nothing Then
                _instance = New ucDelALPosting
                _instance.Dock = DockStyle.Fill

                Comn = New GARRETRA.Common.comfunc
                CtrlBindings = New GARRETRA.Common.ControlBindings
            End If

            Return _instance
        End Get
        Set(ByVal value As ucDelALPosting)
            _instance = value
        End Set
    End Property

#End Region

    Private Sub ucAddDelALPosting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        SetCtrls()
    End Sub

    Private Sub SetCtrls()
        ' Saving stays off until a load returns rows.
        BtnSaveData.Enabled = False

        CtrlBindings.SetCompanyCheckedCmbList(Me.CmbCompany, _CompanyID, _MysqlConn, 0, "", False, True, "")
        CtrlBindings.SetMenuCheckedCmbList(Me.CmbMenus, _MysqlConn, Enumerations.MENUTYPES.GeneralVoucher, 0, False, False)
    End Sub

    Private Sub BtnLoadData_Click(sender As Object, e As EventArgs) Handles BtnLoadData.Click
        ' Both filter boxes must show some text before the query runs.
        If CmbCompany.Text.Trim.Length > 0 And CmbMenus.Text.Trim.Length > 0 Then
            BtnSaveData.Enabled = LoadData()
        Else
            XtraMessageBox.Show("Invalid filter specifications.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub


    Private Function LoadData() As Boolean
        LoadData = False
        Dim sqlstr As String = ""
        Dim user As System.Data.DataTable = New System.Data.DataTable
        ' The checked lists' values become quoted, escaped SQL lists so they can be placed into
        ' the IN clauses.
        Dim coids As String = ToSqlInList(CStr(CmbCompany.EditValue))
        Dim mnutypes As String = ToSqlInList(CStr(CmbMenus.EditValue))

        Try
            ' Only lines with behavior add or less and postinaccount '1' are listed. Grouping by
            ' the line id gives one row per line even if the joins repeat it. SaveData reads the
            ' ID and ALACID aliases by name, so renaming them breaks saving.
            sqlstr = "select billmaster.voucherno as VHNO,bill_add_less_trans.description as PARTICULARS,accountmaster.acname as BOOK,bill_add_less_trans.trnasid as ID,bill_add_less_trans.actransid as ALACID from billmaster left join bill_add_less_trans on (bill_add_less_trans.billtransid=billmaster.trnasid) left join accountmaster on (accountmaster.trnasid=billmaster.mnuactransid) where " &
                "(bill_add_less_trans.behavior in ('add','less')) and (bill_add_less_trans.postinaccount='1') and (billmaster.coid in (" & coids & ")) and (billmaster.menutype in (" & mnutypes & ")) group by bill_add_less_trans.trnasid order by billmaster.coid, billmaster.menutype, billmaster.voucherno;"
            user = Comn.GetData(sqlstr, _MysqlConn, False)
            GridCtrl.DataSource = user
            With GridCtrl
                .DataSource = Nothing
                .BeginUpdate()
                .DataSource = user
                .EndUpdate()
            End With


            If user.Rows.Count > 0 Then
                GrdView.OptionsView.ColumnAutoWidth = False
                GrdView.OptionsView.ShowGroupPanel = False
                GrdView.OptionsView.ShowAutoFilterRow = True
                GrdView.OptionsBehavior.Editable = False
                GrdView.BestFitColumns()

                ' ID and ALACID are hidden from view but stay in the data source for SaveData.
                For Each datacol As DataColumn In user.Columns
                    Select Case datacol.ColumnName.ToLower
                        Case "id", "alacid"
                            GrdView.Columns.Item(datacol.ColumnName).Visible = False

                        Case Else

                    End Select
                Next datacol

                LoadData = True
            Else
                XtraMessageBox.Show("There is no data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If


        Catch ex As Exception
            LoadData = False
            XtraMessageBox.Show("[LoadData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(user) = False Then : user.Dispose() : End If
        End Try
    End Function

    ''' <summary>
    ''' Splits a comma-separated value, trims each part, escapes it and wraps it in single quotes,
    ''' so "3, 7" becomes '3','7'. A null input is treated as empty.
    ''' </summary>
    Private Function ToSqlInList(ByVal values As String) As String
        Dim items As New List(Of String)
        If values Is Nothing Then values = ""
        For Each item As String In values.Split(","c)
            items.Add("'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(item.Trim) & "'")
        Next item
        Return String.Join(",", items)
    End Function

    Private Sub BtnSaveData_Click(sender As Object, e As EventArgs) Handles BtnSaveData.Click
        If XtraMessageBox.Show("Are you sure you want to continue?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            SaveData()
            ' The button is disabled even when the save failed, so the user must load again before
            ' another save.
            BtnSaveData.Enabled = False
        End If
    End Sub

    Private Function SaveData() As Boolean
        SaveData = False
        Dim sqlstr As String = ""
        Dim trnasid As Integer = 0
        Dim actransid As Integer = 0
        Dim splash As DevExpress.XtraSplashScreen.IOverlaySplashScreenHandle = Nothing, postinaccount As String = "0"

        Try
            splash = Comn.ShowProgressPanel(Me)
            Cursor = Cursors.WaitCursor


            ' One command is reused for every row, with its parameters bound again for each row.
            sqlstr = "update bill_add_less_trans set postinaccount=@postinaccount where (trnasid=@trnasid); commit;"
            With GrdView
                Using mycomm As MySql.Data.MySqlClient.MySqlCommand = New MySql.Data.MySqlClient.MySqlCommand(sqlstr, _MysqlConn)
                    ' Row handles 0 to DataRowCount - 1 cover the data rows the view currently
                    ' holds, so rows hidden by the auto-filter row are not updated.
                    For i As Integer = 0 To .DataRowCount - 1
                        trnasid = .GetRowCellValue(i, "ID")
                        actransid = .GetRowCellValue(i, "ALACID")

                        ' A line with an account transaction id gets "0" and one without gets
                        ' "-1"; for example, ALACID 42 gives "0" and ALACID 0 gives "-1".
                        If actransid > 0 Then : postinaccount = "0" : Else : postinaccount = "-1" : End If
                        mycomm.Parameters.AddWithValue("@postinaccount", postinaccount)

                        mycomm.Parameters.AddWithValue("@trnasid", trnasid)
                        mycomm.ExecuteNonQuery()
                        ' Clearing is needed because otherwise AddWithValue would add a second
                        ' parameter with the same name on the next row.
                        mycomm.Parameters.Clear()
                    Next i
                End Using
            End With

            SaveData = True

        Catch ex As Exception
            SaveData = False
            XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on both success and failure, so the progress panel and wait cursor are always
            ' removed after the loop.
            Comn.CloseProgressPanel(splash)
            Cursor = Cursors.Default
        End Try
    End Function


End Class
