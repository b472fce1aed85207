' Fills DevExpress combo boxes, checked combo boxes and a list box with menu, user and item rows
' read from MySQL, and looks up rows in an in-memory menu table. Each filler builds a SQL string,
' runs it through _COMNFNC.GetData or a MySqlDataAdapter, and adds one control item per returned
' row between BeginUpdate and EndUpdate. Comma-separated id lists from callers pass through
' ToSqlValueList before they go into IN clauses, and single text values go through
' MySqlHelper.EscapeString. Errors are not rethrown: each method shows a warning box tagged with
' its own name, which can leave the control unchanged, empty or partly filled.
Imports DevExpress
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports MySql.Data.MySqlClient

Partial Public Class ControlBindings
    Inherits CtrlBindDispose

#Region "Setup crtl list"

    ''' <summary>
    ''' Lists the menudesc values under one parent menu for one reference account, in menutype
    ''' order; a Nothing parentmenu is matched as an empty string, and referenceac is an Integer, so
    ''' it goes into the SQL unquoted.
    ''' </summary>
    Public Sub SetMenuComboList(ByVal pCmbEdit As DevExpress.XtraEditors.ComboBoxEdit, ByVal parentmenu As String, ByVal pCONN As MySqlConnection, ByVal referenceac As Integer)
        Dim strSql As String = ""
        Dim dt As New DataTable
        Try
            strSql = "select menudesc from menumaster where (parantmenu='" & MySqlHelper.EscapeString(If(parentmenu, "")) & "') and (ref_account=" & referenceac & ") order by menutype;"
            dt = _COMNFNC.GetData(strSql, pCONN, False)
            With pCmbEdit
                ' The items are cleared only after the query has returned, so when GetData throws
                ' the combo keeps its previous list.
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                For Each drd As DataRow In dt.Rows
                    .Properties.Items.Add(drd("menudesc"))
                Next
                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            MessageBox.Show("[SetMenuComboList 03]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The items hold the cell values themselves, so disposing the table does not empty the
            ' control.
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub

    Public Sub SetMenuParentComboList(ByVal combobxEdit As DevExpress.XtraEditors.ComboBoxEdit, ByVal mysqlconn As MySqlConnection)
        Dim strSql As String = ""
        Dim datatbl As New DataTable
        Try
            ' Upper-cases each parent name and shows 'purchase' as 'GREY PURCHASE'; grouping on
            ' the alias gives one entry per distinct display name. SetMenuCheckedComboList maps
            ' "GREY PURCHASE" back to "PURCHASE" before it queries, so the two methods must keep
            ' the same pair of names.
            strSql = "select upper(case when parantmenu='purchase' then 'grey purchase' else parantmenu end) as parentmenu from menumaster group by parentmenu order by menutype,parentmenu;"
            datatbl = _COMNFNC.GetData(strSql, mysqlconn, False)
            With combobxEdit
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                For Each drd As DataRow In datatbl.Rows
                    .Properties.Items.Add(drd("parentmenu"))
                Next
                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            MessageBox.Show("[SetMenuParentComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Not IsNothing(datatbl) Then datatbl.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Lists only the menu types that have transactions for the given companies under a parent
    ''' menu. The transaction table depends on the parent: recdtrn for PAYMENTS and RECEIPTS,
    ''' journaltrn for JOURNALS, billmaster for any other parent. companyids is a comma-separated
    ''' list, and parentmenu must not be Nothing, because the Case Else branch calls Trim on it.
    ''' </summary>
    Public Sub SetMenuCheckedComboList(ByVal checkedcmbboxedit As DevExpress.XtraEditors.CheckedComboBoxEdit, ByVal parentmenu As String, ByVal companyids As String, ByVal mysqlconn As MySqlConnection)
        Dim datatbl As New DataTable
        Dim strsql As String = ""
        Try
            With checkedcmbboxedit
                ' BeginUpdate comes first and EndUpdate sits in Finally, so the control leaves
                ' update mode even when the query fails.
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                ' The match is case-sensitive and expects the upper-case names produced by
                ' SetMenuParentComboList; for example "GREY PURCHASE" becomes "PURCHASE" and then
                ' takes the billmaster branch.
                If parentmenu = "GREY PURCHASE" Then parentmenu = "PURCHASE"
                Select Case (parentmenu)
                    Case "PAYMENTS", "RECEIPTS"
                        strsql = "select menumaster.menutype,upper(menumaster.menudesc) as menudesc from recdtrn inner join menumaster on (menumaster.menutype=recdtrn.mnutype) where (recdtrn.companyid in (" & ToSqlValueList(companyids) & ")) and (menumaster.parantmenu='" & MySqlHelper.EscapeString(parentmenu) & "') group by menutype order by menutype;"
                    Case "JOURNALS"
                        strsql = "select menumaster.menutype,upper(menumaster.menudesc) as menudesc from journaltrn inner join menumaster on (menumaster.menutype=journaltrn.mnutype) where (journaltrn.companyid in (" & ToSqlValueList(companyids) & ")) and (menumaster.parantmenu='" & MySqlHelper.EscapeString(parentmenu) & "') group by menutype order by menutype;"
                    Case Else
                        ' An empty or blank parent drops the parantmenu filter, so every menu type
                        ' with bills for the companies is listed.
                        If parentmenu.Trim.Length > 0 Then
                            strsql = "select menumaster.menutype,upper(menumaster.menudesc) as menudesc from billmaster inner join menumaster on (menumaster.menutype=billmaster.menutype) where (billmaster.coid in (" & ToSqlValueList(companyids) & ")) and (menumaster.parantmenu='" & MySqlHelper.EscapeString(parentmenu) & "') group by menutype order by menutype;"
                        Else
                            strsql = "select menumaster.menutype,upper(menumaster.menudesc) as menudesc from billmaster inner join menumaster on (menumaster.menutype=billmaster.menutype) where (billmaster.coid in (" & ToSqlValueList(companyids) & ")) group by menutype order by menutype;"
                        End If
                End Select
                datatbl = _COMNFNC.GetData(strsql, mysqlconn, False)
                For Each drd As DataRow In datatbl.Rows
                    ' Each item stores menutype as its value and the upper-cased description as
                    ' its text, and starts unchecked and enabled.
                    .Properties.Items.Add(drd("menutype"), drd("menudesc"), CheckState.Unchecked, True)
                Next
                ' The typed text editor is switched off so that values can only be picked by
                ' checking items. The list opens on a single click, shows 25 rows and searches as
                ' the user types, and Enter moves focus to the next control.
                .Properties.HighlightedItemStyle = HighlightStyle.Skinned
                .Properties.TextEditStyle = TextEditStyles.DisableTextEditor
                .Properties.ShowDropDown = ShowDropDown.SingleClick
                .Properties.IncrementalSearch = True
                .Properties.DropDownRows = 25
                .EnterMoveNextControl = True
            End With
        Catch ex As Exception
            MessageBox.Show("[SetMenuCheckedComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            checkedcmbboxedit.Properties.EndUpdate()
            If Not IsNothing(datatbl) Then datatbl.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the given comma-separated menu types, reading menumaster from the named database or,
    ''' when no name is given, from the connection's current database. Backticks in the name are
    ''' doubled so that it stays one quoted identifier. The text appends the parent, so menudesc
    ''' 'Sales Bill' with parantmenu 'sales' shows as 'SALES BILL [SALES]'.
    ''' </summary>
    Public Sub SetMenuCheckedComboList(ByVal checkedcmbboxedit As DevExpress.XtraEditors.CheckedComboBoxEdit, ByVal mysqlconn As MySqlConnection, ByVal menytypes As String, Optional ByVal databasename As String = "")
        Dim strsql As String = ""
        Dim datatbl As New DataTable
        Try
            With checkedcmbboxedit
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                If databasename.Trim.Length = 0 Then databasename = mysqlconn.Database
                strsql = "select menutype,upper(concat(menudesc,' [',parantmenu,']')) as menudesc from `" & databasename.Replace("`", "``") & "`.menumaster where (menumaster.menutype in (" & ToSqlValueList(menytypes) & ")) order by menumaster.menutype,menumaster.menudesc;"
                datatbl = _COMNFNC.GetData(strsql, mysqlconn, False)
                For Each drd As DataRow In datatbl.Rows
                    .Properties.Items.Add(drd("menutype"), drd("menudesc"), CheckState.Unchecked, True)
                Next
                .Properties.HighlightedItemStyle = HighlightStyle.Skinned
                .Properties.TextEditStyle = TextEditStyles.DisableTextEditor
                .Properties.ShowDropDown = ShowDropDown.SingleClick
                .Properties.IncrementalSearch = True
                .Properties.DropDownRows = 25
                .EnterMoveNextControl = True
            End With
        Catch ex As Exception
            MessageBox.Show("[SetMenuCheckedComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            checkedcmbboxedit.Properties.EndUpdate()
            If Not IsNothing(datatbl) Then datatbl.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lists every menu type with no filter, using the same "DESC [PARENT]" text as the overload
    ''' above.
    ''' </summary>
    Public Sub SetMenuCheckedComboList(ByVal checkedcmbboxedit As DevExpress.XtraEditors.CheckedComboBoxEdit, ByVal mysqlconn As MySqlConnection)
        Dim strSql As String = ""
        Dim datatbl As New DataTable
        Try
            With checkedcmbboxedit
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                strSql = "select menutype,upper(concat(menudesc,' [',parantmenu,']')) as menudesc from menumaster order by menumaster.menutype,menumaster.menudesc;"
                datatbl = _COMNFNC.GetData(strSql, mysqlconn, False)
                For Each drd As DataRow In datatbl.Rows
                    .Properties.Items.Add(drd("menutype"), drd("menudesc"), CheckState.Unchecked, True)
                Next
                .Properties.HighlightedItemStyle = HighlightStyle.Skinned
                .Properties.TextEditStyle = TextEditStyles.DisableTextEditor
                .Properties.ShowDropDown = ShowDropDown.SingleClick
                .Properties.IncrementalSearch = True
                .Properties.DropDownRows = 25
                .EnterMoveNextControl = True
            End With
        Catch ex As Exception
            MessageBox.Show("[SetMenuCheckedComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            checkedcmbboxedit.Properties.EndUpdate()
            If Not IsNothing(datatbl) Then datatbl.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills a plain list box with the "DESC [PARENT]" text of every menu, in menutype order; the
    ''' items carry only that text and no menutype value.
    ''' </summary>
    Public Sub SetMenuListBox(ByVal ListBox As DevExpress.XtraEditors.ListBoxControl, ByVal pCONN As MySqlConnection)
        Dim strSql As String = ""
        Dim dt As New DataTable
        Try
            strSql = "select upper(concat(MenuDesc,' [',ParantMenu,']')) as MenuDesc from menumaster order by MenuType;"
            dt = _COMNFNC.GetData(strSql, pCONN, False)
            With ListBox
                .Items.Clear()
                .BeginUpdate()
                For Each Ds As DataRow In dt.Rows
                    .Items.Add(Ds("MenuDesc"))
                Next
                .EndUpdate()
            End With
        Catch ex As Exception
            MessageBox.Show("[SetMenuListBox]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' As the class's default property, instance(parent, desc) returns the DTBLE_MENU rows whose
    ''' ParantMenu and MNU_DESC both match, or an empty array when none do. Nothing counts as an
    ''' empty string, and single quotes are doubled for the DataTable.Select filter, so "Cash'A"
    ''' becomes 'Cash''A'.
    ''' </summary>
    Default Public ReadOnly Property GetMenuData(ByVal parantMenu As String, ByVal menuDesc As String) As DataRow()
        Get
            Return DTBLE_MENU.Select("ParantMenu='" & If(parantMenu, "").Replace("'", "''") & "' AND MNU_DESC='" & If(menuDesc, "").Replace("'", "''") & "'")
        End Get
    End Property


    Public Sub SetUserCheckedComboList(ByVal checkedcmbboxedit As DevExpress.XtraEditors.CheckedComboBoxEdit, ByVal mysqlconn As MySqlConnection)
        Dim strSql As String = ""
        Dim datatbl As New DataTable
        Try
            With checkedcmbboxedit
                .Properties.BeginUpdate()
                .Properties.Items.Clear()
                ' The database name defaultsas is written into the query, so users are read from
                ' there whatever database the connection currently uses.
                strSql = "select usermster.uid,upper(usermster.uname) as uname from defaultsas.usermster order by usermster.uname;"
                datatbl = _COMNFNC.GetData(strSql, mysqlconn, False)
                For Each drd As DataRow In datatbl.Rows
                    .Properties.Items.Add(drd("uid"), drd("uname"), CheckState.Unchecked, True)
                Next
                .Properties.HighlightedItemStyle = HighlightStyle.Skinned
                .Properties.TextEditStyle = TextEditStyles.DisableTextEditor
                .Properties.ShowDropDown = ShowDropDown.SingleClick
                .Properties.IncrementalSearch = True
                .Properties.DropDownRows = 25
                .EnterMoveNextControl = True
            End With
        Catch ex As Exception
            MessageBox.Show("[SetUserCheckedComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            checkedcmbboxedit.Properties.EndUpdate()
            If Not IsNothing(datatbl) Then datatbl.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lists items as ID/ITEM pairs, limited to the given comma-separated subgrpid list when
    ''' IGroups is not blank. It fills through a MySqlDataAdapter, which opens a closed connection
    ''' for the fill and closes it again afterwards.
    ''' </summary>
    Public Sub SetItemCheckedCmbList(ByVal pCheckedCmb As DevExpress.XtraEditors.CheckedComboBoxEdit, ByVal pCONN As MySqlConnection, Optional IGroups As String = "")
        Dim dt As New DataTable
        Dim qry As String = ""
        Try
            ' With a comma separator and SynchronizeEditValueWithCheckedItems on, the EditValue is
            ' the comma-joined IDs of the checked items, for example "3, 7", and it stays in step
            ' as the checks change.
            pCheckedCmb.Properties.SeparatorChar = ","c
            pCheckedCmb.Properties.BeginUpdate()
            pCheckedCmb.Properties.Items.Clear()

            If IGroups.Trim.Length > 0 Then
                qry = "select `TRNASID` as ID,`ITEMNAME` as ITEM from itemmaster where (subgrpid in (" & ToSqlValueList(IGroups) & ")) order by `ITEMNAME`;"
            Else
                qry = "select `TRNASID` as ID,`ITEMNAME` as ITEM from itemmaster order by `ITEMNAME`;"
            End If

            Using adp As New MySqlDataAdapter(qry, pCONN)
                adp.Fill(dt)
            End Using

            For Each dr As DataRow In dt.Rows
                pCheckedCmb.Properties.Items.Add(dr.Item("ID"), dr.Item("ITEM"), CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetItemCheckedCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' EndUpdate sits in Finally here, so it runs whether or not the fill succeeded.
            pCheckedCmb.Properties.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Lists item codes, with trnasid as each item's value and itcode as its text, sorted by code.
    ''' </summary>
    Public Sub SetItemCodeCheckedCmbList(ByVal pCheckedCmb As DevExpress.XtraEditors.CheckedComboBoxEdit, ByVal pCONN As MySqlConnection)
        Dim dt As New DataTable
        Dim qry As String = ""
        Try
            pCheckedCmb.Properties.SeparatorChar = ","c
            pCheckedCmb.Properties.BeginUpdate()
            pCheckedCmb.Properties.Items.Clear()

            qry = "select trnasid as id,itcode from itemmaster order by itcode;"

            Using adp As New MySqlDataAdapter(qry, pCONN)
                adp.Fill(dt)
            End Using

            For Each dr As DataRow In dt.Rows
                pCheckedCmb.Properties.Items.Add(dr.Item("id"), dr.Item("itcode"), CheckState.Unchecked, True)
            Next
            ' EndUpdate runs here only after a successful fill, before the display settings are
            ' applied, because this method has no Finally block.
            pCheckedCmb.Properties.EndUpdate()

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetItemCodeCheckedCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Lists each distinct non-empty itemdesc once; rows with NULL fail the &lt;&gt; '' test and
    ''' are left out as well. The description is both value and text, so the EditValue holds the
    ''' description strings themselves.
    ''' </summary>
    Public Sub SetItemDescriptionCheckedCmbList(ByVal pCheckedCmb As DevExpress.XtraEditors.CheckedComboBoxEdit, ByVal pCONN As MySqlConnection)
        Dim dt As New DataTable
        Dim qry As String = ""
        Try
            pCheckedCmb.Properties.SeparatorChar = ","c
            pCheckedCmb.Properties.BeginUpdate()
            pCheckedCmb.Properties.Items.Clear()

            qry = "select itemdesc from itemmaster where (itemdesc<>'') group by itemdesc order by itemdesc;"

            Using adp As New MySqlDataAdapter(qry, pCONN)
                adp.Fill(dt)
            End Using

            For Each dr As DataRow In dt.Rows
                pCheckedCmb.Properties.Items.Add(dr.Item("itemdesc"), dr.Item("itemdesc"), CheckState.Unchecked, True)
            Next
            pCheckedCmb.Properties.EndUpdate()

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetItemDescriptionCheckedCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Turns a comma-separated list into quoted, escaped SQL literals for an IN clause. Each part
    ''' is trimmed, loses one pair of surrounding single quotes, is skipped when empty, and is then
    ''' escaped and re-quoted, so "1, '2',,3" becomes "'1','2','3'". Nothing or an empty string
    ''' gives an empty result, and values that contain commas cannot be passed because the input is
    ''' split on every comma.
    ''' </summary>
    Private Shared Function ToSqlValueList(ByVal values As String) As String
        Dim items As New System.Collections.Generic.List(Of String)
        For Each part As String In If(values, "").Split(","c)
            Dim v As String = part.Trim()
            ' The length check keeps a lone "'" (which both starts and ends with a quote) from
            ' reaching Substring with a negative length; it is escaped and kept as a value
            ' instead.
            If v.Length >= 2 AndAlso v.StartsWith("'") AndAlso v.EndsWith("'") Then v = v.Substring(1, v.Length - 2)
            If v.Length = 0 Then Continue For
            items.Add("'" & MySqlHelper.EscapeString(v) & "'")
        Next
        Return String.Join(",", items)
    End Function
#End Region

End Class
