' Edits the extra account settings of one party: settlement percent and date, tax flag, agent
' name, commission mode and basis, percentage, SMS days, stock type, calculation mode and alias.
' The constructor opens one MySQL connection that every query and the party lister share until
' CloseMe closes it. xShow sets defaults and shows the form. Picking a party in TXT_PARTY stores
' its ID in the Tag, and leaving that box loads the party's saved values. BTN_SAVE validates, then
' writes two updates: shared settings go to the whole party group, and stock type, mode and alias
' go to the chosen party only.
Imports GARRETRA.Common
Public Class xtraPartyOptns

    Private _Services As RaldaDor.Services.Fetch
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _CompanyID As Integer
    ''' <summary>
    ''' If the connection cannot be opened, the error is shown and CloseMe disposes the form, so a
    ''' later xShow call returns without showing anything.
    ''' </summary>
    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _Services = New RaldaDor.Services.Fetch(databasename)
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub
    ''' <summary>
    ''' Runs on failed construction and on FormClosing; the Finally block closes the shared
    ''' connection even when Dispose throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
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
    ''' Save stays disabled until a party is picked in TXT_PARTY; the company ID set here scopes
    ''' every later party lookup.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form,ByVal companyid As Integer)
        If Me.IsDisposed Then Exit Sub
        Me.Text = "Master Other Options"


        Me.BTN_SAVE.Enabled = False
        _CompanyID = companyid

        ' Stock types are loaded before the combo defaults are set, so the list is ready when a
        ' party's stored stock type is written into the combo.
        LoadStockTypes()
        Me.CMB_CAL_MODE.SelectedIndex = 0
        Me.CAL_COM_ON.SelectedIndex = 1

        Me.CMB_COM_MOD.SelectedIndex = 4
        Me.TXT_SETL_DT.Value = Now.Date.ToString("dd/MM/yyy")
        Me.Show(parant)
    End Sub
    ''' <summary>
    ''' Refills the stock type drop-down from stktype in name order and blanks its text;
    ''' BeginUpdate/EndUpdate hold off redrawing while items are added.
    ''' </summary>
    Private Sub LoadStockTypes()
        Dim sqlSTR As String = ""
        Dim Tmp As New DataTable
        Try
            sqlSTR = "select * from stktype order by stktypes;"
            Tmp = _Services.ExecuteQuery(sqlSTR, _CONN).Tables(0)
            With Me.CMB_STK_TYPE
                .Text = "" : .Properties.BeginUpdate()
                .Properties.Items.Clear()
                For Each dr As DataRow In Tmp.Rows
                    .Properties.Items.Add(dr.Item("stktypes"))
                Next
                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadStockTypes]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Tmp.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Returns the TrnasID for a stock type name, creating the type if the user agrees. It returns
    ''' 0 for a blank name, a declined prompt, a failed insert or any exception, and SaveData writes
    ''' that 0 as the party's stock type.
    ''' </summary>
    Private Function GetStockTypeID(ByVal StockType As String) As Integer
        Dim Res As Integer = 0
        Dim strSql As String = ""
        Dim Tmp As New DataTable
        Try
            If StockType.Trim.Length > 0 Then
                strSql="select * from stktype where (stktypes='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(StockType) & "');"
                Tmp = _Services.ExecuteQuery(strSql,_conn).Tables(0)
                If Tmp.Rows.Count > 0 Then
                    Res = Tmp.Rows(0).Item("TrnasID")
                Else
                    If DevExpress.XtraEditors.XtraMessageBox.Show("Stock Type doesn't exist. Do you want to add it as new?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        ' The new name has / ` ' and \ removed, is trimmed and uppercased, so "
                        ' a/b " is stored as "AB"; the lookup above used the raw text, so a later
                        ' search for " a/b " still finds nothing.
                        StockType = StockType.Replace("/","").Replace("`","").Replace("'","").Replace("\","").Trim.ToUpper
                        ' The new ID comes from GetMaxNo, and the insert commits in the same
                        ' statement.
                        Res = _Services.GetMaxNo("stktype", "TrnasID", "",_conn)
                        strSql = "insert into stktype (TrnasID,stktypes) values (" & Res & ",'" & StockType & "'); commit;"
                        If _Services.ExecuteQuery(strSql,True,_conn) = False Then
                            Res = 0
                        End If
                    Else
                        Res = 0
                    End If
                End If
            End If
        Catch ex As Exception
            Res = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[GetStockTypeID]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Tmp.Dispose()
        End Try
        Return Res
    End Function
    Private Sub xtraPartyOptns_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub BTN_CLOSE_Click(sender As System.Object, e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' F9 with no modifier closes the form; Ctrl+S alone triggers Save. Any other modifier mix is
    ''' ignored.
    ''' </summary>
    Private Sub xtraPartyOptns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.F9 Then
                Me.BTN_CLOSE.PerformClick()
            End If
        End If
        If e.Control = True And e.Shift = False And e.Alt = False Then
            If e.KeyCode = Keys.S Then
                Me.BTN_SAVE.PerformClick()
            End If
        End If
    End Sub
    Private Sub xtraPartyOptns_Load(sender As Object, e As EventArgs) Handles Me.Load
    End Sub
    ''' <summary>
    ''' Letters A to Z open the account lister seeded with the typed key, Space opens it seeded with
    ''' the current text, and Enter opens it only when no party ID is set yet. A chosen row fills
    ''' the name, puts P_ID in the Tag and enables Save. The sent TAB moves focus away, which fires
    ''' TXT_PARTY_Leave and loads or clears the other fields.
    ''' </summary>
    Private Sub TXT_PARTY_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_PARTY.KeyPress
        Dim Tmp As DataTable, frm As Listers.acLister

        ' The key is uppercased before Asc, so lowercase letters also fall into 65 To 90.
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case 65 To 90
                e.Handled = True
                frm = New Listers.acLister(_CONN)
                Tmp = frm.xShow(Me.MdiParent, e.KeyChar, Enumerations.ACCOUNTTYPES.ALL, 0, _CompanyID,False,0,"")
                ' A Nothing result means the lister was closed without a choice; the old text and
                ' Tag stay as they were.
                If Not IsNothing(Tmp) Then
                    Me.TXT_PARTY.Text = Tmp.Rows(0).Item("PARTY")
                    Me.TXT_PARTY.Tag = Tmp.Rows(0).Item("P_ID")
                    Me.BTN_SAVE.Enabled = True
                End If
                frm.Dispose()
                SendKeys.Send("{TAB}")
            Case 32
                e.Handled = True
                frm = New Listers.acLister(_CONN)
                Tmp = frm.xShow(Me.MdiParent, Me.TXT_PARTY.Text, Enumerations.ACCOUNTTYPES.ALL, 0, _CompanyID,False,0,"")
                If Not IsNothing(Tmp) Then
                    Me.TXT_PARTY.Text = Tmp.Rows(0).Item("PARTY")
                    Me.TXT_PARTY.Tag = Tmp.Rows(0).Item("P_ID")
                    Me.BTN_SAVE.Enabled = True
                End If
                frm.Dispose()
                SendKeys.Send("{TAB}")
            Case 13
                ' With a party already chosen, Enter just moves on instead of reopening the
                ' lister.
                If Val(Me.TXT_PARTY.Tag)=0 Then
                    e.Handled = True
                    frm = New Listers.acLister(_CONN)
                    Tmp = frm.xShow(Me.MdiParent, Me.TXT_PARTY.Text, Enumerations.ACCOUNTTYPES.ALL, 0, _CompanyID,False,0,"")
                    If Not IsNothing(Tmp) Then
                        Me.TXT_PARTY.Text = Tmp.Rows(0).Item("PARTY")
                        Me.TXT_PARTY.Tag = Tmp.Rows(0).Item("P_ID")
                        Me.BTN_SAVE.Enabled = True
                    End If
                    frm.Dispose()
                End If
                SendKeys.Send("{TAB}")

        End Select
    End Sub
    ''' <summary>
    ''' Enter in the date box only moves focus on; the key itself is not marked handled.
    ''' </summary>
    Private Sub TXT_SETL_DT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_SETL_DT.KeyPress
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub
    ''' <summary>
    ''' Fills the fields from the accountmaster row with this ID. The left join turns a missing
    ''' stock type into a single space, and the date is read as text so IsDate can check it.
    ''' </summary>
    Private Sub LoadPartyExistedData(ByVal id As Integer)
        Dim sqlsTR As String = ""
        Dim Tmp As New DataTable
        Try
            sqlsTR = "select accountmaster.setlmnt_perc,cast(accountmaster.setlmnt_dt as char) as setlmnt_dt,accountmaster.incstax,ifnull(stktype.stktypes,space(1)) as stockType,accountmaster.stk_cal_mod,accountmaster.acalias, accountmaster.COM_MODE,accountmaster.PERSN_AG,accountmaster.AG_COMM_ON,accountmaster.grper,accountmaster.smsdays from accountmaster left join stktype on (stktype.TrnasID=accountmaster.STKTYPE) where (accountmaster.TrnasID=" & id & ");"
            Tmp=_Services.ExecuteQuery(sqlsTR,_conn).Tables(0)
            ' With no matching row, every field keeps its current value and only the focus moves.
            If Tmp.Rows.Count > 0 Then
                If IsDate(Tmp.Rows(0).Item("SETLMNT_DT")) Then
                    ' An unparsable date, or a stored date equal to 26/05/1979, is shown as
                    ' today's date instead.
                    If Date.Parse(Tmp.Rows(0).Item("SETLMNT_DT")).ToString("dd/MM/yyyy") = "26/05/1979" Then
                        Me.TXT_SETL_DT.Text = Now.Date.ToString("dd/MM/yyyy")
                    Else
                        Me.TXT_SETL_DT.Text = Date.Parse(Tmp.Rows(0).Item("SETLMNT_DT")).ToString("dd/MM/yyyy")
                    End If
                Else
                    Me.TXT_SETL_DT.Text = Now.Date.ToString("dd/MM/yyyy")
                End If
                Me.TXT_SETL_PERC.Text = Val(Tmp.Rows(0).Item("setlmnt_perc"))
                Me.CHK_INCSTAX.Checked = IIf(Val(Tmp.Rows(0).Item("incstax")) = 1, True, False)
                Me.CMB_STK_TYPE.Text = Tmp.Rows(0).Item("stockType")
                Me.CMB_CAL_MODE.Text = Tmp.Rows(0).Item("stk_cal_mod")
                Me.TXT_AC_ALIAS.Text = Tmp.Rows(0).Item("acalias")
                ' COM_MODE and AG_COMM_ON are stored as the combo indexes that SaveData writes, so
                ' they map straight back to SelectedIndex.
                Me.CMB_COM_MOD.SelectedIndex = Val(Tmp.Rows(0).Item("COM_MODE"))
                Me.TXT_NAME.Text = Tmp.Rows(0).Item("persn_ag")
                Me.CAL_COM_ON.SelectedIndex = Val(Tmp.Rows(0).Item("AG_COMM_ON"))
                Me.TXT_RGPERC.Text = Tmp.Rows(0).Item("grper")
                Me.TXT_SMSDAYS.Text = Tmp.Rows(0).Item("smsdays")
            End If
            Me.TXT_SETL_PERC.SelectAll()
            Me.TXT_SETL_PERC.Focus()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadPartyExistedData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Tmp.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Resets the numeric fields, date and tax flag and reloads stock types. The party Tag, alias,
    ''' agent name and combos are left as they were.
    ''' </summary>
    Private Sub ClearCtrls()
        Try
            Me.TXT_SETL_DT.Text = Now.Date.ToString("dd/MM/yyyy")
            Me.TXT_SETL_PERC.Text = 0
            Me.TXT_RGPERC.Text = 0
            Me.TXT_SMSDAYS.Text = 0
            Me.CHK_INCSTAX.Checked = False
            LoadStockTypes()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ClearCtrls]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only when both updates succeed. The second update runs only after the first
    ''' succeeds, and GetStockTypeID may prompt to create a new stock type between the two.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim Res As Boolean = False
        Dim id As Integer =Val(Me.TXT_PARTY.Tag)
        Dim sqlStr As String = ""
        Dim groupids As String = ""
        Dim comfunc As New GARRETRA.Common.comfunc

        Dim _stkid As Integer = 0
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Gives the comma-separated ID list that fills the IN clause, so the first update
            ' reaches every account in the party's group.
            groupids = comfunc.GetPartyGroupIDs(id, _CONN)
            ' The date is re-parsed from the text box and written as yyyy/MM/dd. Text fields are
            ' escaped, numeric fields go through Val, so "12.5x" becomes 12.5 and blank becomes 0.
            sqlStr = "update accountmaster set setlmnt_perc=" & Val(Me.TXT_SETL_PERC.Text) & ",setlmnt_dt='" & Date.Parse(Me.TXT_SETL_DT.Text).ToString("yyyy/MM/dd") & "',incstax='" & IIf(Me.CHK_INCSTAX.Checked, "1", "0") & "'," _
                      & "persn_ag='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Me.TXT_NAME.Text.Trim().ToUpper()) & "'," _
                      & "com_mode=" & Me.CMB_COM_MOD.SelectedIndex & "," _
                      & "ag_comm_on='" & Me.CAL_COM_ON.SelectedIndex & "'," _
                      & "grper=" & Val(Me.TXT_RGPERC.Text) & "," _
                      & "smsdays=" & Val(Me.TXT_SMSDAYS.Text) & " " _
                      & "where (trnasid in (" & groupids & ")); commit;"
            If _Services.ExecuteQuery(sqlStr, True,_conn) Then
                _stkid=GetStockTypeID(Me.CMB_STK_TYPE.Text)
                ' Stock type, calculation mode and alias apply to the selected party alone, which
                ' keeps the alias unique per account.
                sqlStr = "update accountmaster set stktype=" & _stkid & ",stk_cal_mod='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Me.CMB_CAL_MODE.Text) & "',acalias='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Me.TXT_AC_ALIAS.Text.Trim) & "' where (trnasid in (" & id & ")); commit;"
                Res = _Services.ExecuteQuery(sqlStr, True,_conn)
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Res = False
        Finally
            comfunc = Nothing
            Me.Cursor = Cursors.Default
        End Try
        Return Res
    End Function
    ''' <summary>
    ''' Checks run in order and stop at the first failure, which focuses the offending field: party
    ''' ID set, date parsable, then the alias not used by any other account.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim Res As Boolean = False
        Try
            If Val(Me.TXT_PARTY.Tag) = 0 Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid party reference ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.TXT_PARTY.SelectAll()
                Me.TXT_PARTY.Focus()
            ElseIf Not IsDate(Me.TXT_SETL_DT.Text) Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Invalid date or date format ", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.TXT_SETL_DT.SelectAll()
                Me.TXT_SETL_DT.Focus()
            Else
                If Me.TXT_AC_ALIAS.Text.Trim.Length>0 Then
                    ' The own row is excluded by TrnasID, so re-saving a party with its current
                    ' alias passes.
                    If _Services.EntryExist("accountmaster", "acalias='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(Me.TXT_AC_ALIAS.Text) & "' and TrnasID<>" & Val(Me.TXT_PARTY.Tag),_conn,False) > 0 Then
                        DevExpress.XtraEditors.XtraMessageBox.Show("Account alias name is already exist.", My.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                        Me.TXT_AC_ALIAS.SelectAll()
                        Me.TXT_AC_ALIAS.Focus()
                    Else
                        Res = True
                    End If
                Else
                    Res=True
                End If
            End If
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[ValidateData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Res = False
        End Try
        Return Res
    End Function
    ''' <summary>
    ''' After a successful save, Yes clears the fields and returns to the party box for another
    ''' entry; No closes the form.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As System.Object, e As System.EventArgs) Handles BTN_SAVE.Click
        If ValidateData() Then
            If SaveData() Then
                If DevExpress.XtraEditors.XtraMessageBox.Show("Data have been updated. Do you have more entries?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    ClearCtrls() : Me.TXT_PARTY.SelectAll() : Me.TXT_PARTY.Focus()
                Else
                    Me.BTN_CLOSE.PerformClick()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Runs whenever focus leaves the party box, including after the TAB sent by the lister keys,
    ''' so the other fields always match the Tag.
    ''' </summary>
    Private Sub TXT_PARTY_Leave(sender As Object, e As EventArgs) Handles TXT_PARTY.Leave
        If Val(Me.TXT_PARTY.Tag) > 0 Then
            LoadPartyExistedData(Me.TXT_PARTY.Tag)
        Else
            ClearCtrls()
        End If
    End Sub
    Private Sub TXT_SETL_DT_TextChanged(sender As Object, e As EventArgs) Handles TXT_SETL_DT.TextChanged
    End Sub
End Class
