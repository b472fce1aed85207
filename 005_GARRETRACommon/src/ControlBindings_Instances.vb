' Fills DevExpress combo and checked-combo editors on a WinForms form with choices read from MySQL
' or from an enumeration. Most methods follow the same path: build a SELECT, load rows into a
' DataTable through _COMNFNC.GetData or a MySqlDataAdapter, clear the editor's item list, add one
' item per row, then set how the editor displays and drops down. The only things the methods share
' are the caller's connection and _COMNFNC; each method keeps its own DataTable. Errors raised
' inside each Try are caught and shown in a message box tagged with the method name, so an editor
' can be left partly filled.
Option Explicit On

Imports System.Data
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports MySql.Data.MySqlClient
Partial Public Class ControlBindings
    Inherits CtrlBindDispose

    ''' <summary>
    ''' Lists the member names of the MonthValues enumeration in the order Enum.GetValues returns
    ''' them, which is ascending by underlying value, and then selects the first one.
    ''' </summary>
    Public Sub SetMonthNameCombo(ByVal combo As ComboBoxEdit)
        ' This line runs before the Try, so an exception here reaches the caller instead of the
        ' message box.
        Dim moveValues As Integer() = [Enum].GetValues(GetType(Enumerations.MonthValues))

        Try
            With combo.Properties
                .BeginUpdate()
                .Items.Clear()

                For Each month As Integer In moveValues
                    ' Each Integer is cast back to the enumeration so that ToString gives the
                    ' member name rather than the number.
                    .Items.Add(CType(month, Enumerations.MonthValues).ToString)
                Next

                .EndUpdate()

                combo.SelectedIndex = 0
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetMonthNameCombo - 2]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each distinct value of one column becomes an unchecked, enabled checked-combo item, with the
    ''' raw value as the item value and its string form as the caption. The method adds the WHERE
    ''' keyword itself, so WhereConditionWithOutWhere holds only the condition text, for example
    ''' status='A'.
    ''' </summary>
    Public Sub SetDistinctColumn(pCheckedCmb As CheckedComboBoxEdit, TableName As String, ColumnName As String, mySqlConn As MySqlConnection, Optional WhereConditionWithOutWhere As String = "")
        Dim DTDis As New DataTable
        Dim sql As String = ""

        Try
            If WhereConditionWithOutWhere.Trim.Length = 0 Then
                ' Ordering by lpad left-pads values with zeros so numeric text sorts by magnitude:
                ' '9' becomes '0000000009' and sorts before '0000000010'. Because MySQL LPAD cuts
                ' longer values down to the given width, values longer than 10 characters are
                ' compared only on their first 10. The filtered query pads to 15 instead.
                sql = "select distinct `" & ColumnName & "` as COL1 from `" & TableName & "` order by lpad(`" & ColumnName & "`,10,'0');"
            Else
                sql = "select distinct `" & ColumnName & "` as COL1 from `" & TableName & "` " _
                    & "where " & WhereConditionWithOutWhere & " order by lpad(`" & ColumnName & "`,15,'0');"
            End If

            DTDis = _COMNFNC.GetData(sql, mySqlConn, False)

            With pCheckedCmb
                .Properties.Items.Clear()
                ' The comma joins the checked items' values in the editor text and EditValue.
                .Properties.SeparatorChar = ","c

                For Each dr As DataRow In DTDis.Rows
                    ' Blank values are skipped. A NULL also gives an empty string through
                    ' ToString, so the CType on the next line never sees a DBNull.
                    If dr("COL1").ToString.Trim.Length > 0 Then
                        .Properties.Items.Add(dr("COL1"), CType(dr("COL1"), String), CheckState.Unchecked, True)
                    End If
                Next

                .Properties.HighlightedItemStyle = HighlightStyle.Skinned
                .Properties.TextEditStyle = TextEditStyles.DisableTextEditor
                .Properties.ShowDropDown = ShowDropDown.SingleClick
                ' Keeps EditValue equal to the comma-joined values of the checked items, so
                ' callers can read the selection from EditValue alone.
                .Properties.SynchronizeEditValueWithCheckedItems = True
                .Properties.IncrementalSearch = True
                .Properties.DropDownRows = 25
                .EnterMoveNextControl = True
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetDistinctColumn]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success and failure alike, releasing the table returned by GetData.
            DTDis.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills a plain combo with every stktypes value from the stktype table, selects the first one,
    ''' and makes the editor pick-only.
    ''' </summary>
    Public Sub SetStockTypeComboList(ByVal pCmbEdit As ComboBoxEdit, ByVal pCONN As MySqlConnection)
        Dim stktmp As New DataTable
        Dim sql As String = ""
        Dim c As ComboBoxEdit

        Try
            sql = "select stktypes from stktype order by stktypes;"

            ' c is only a local alias of the caller's editor. Setting it to Nothing further down
            ' does not affect the control itself.
            c = pCmbEdit

            With c
                .Properties.Items.Clear()
                .Properties.BeginUpdate()

                Using reader As New MySqlDataAdapter(sql, pCONN)
                    ' A data adapter opens a closed connection for the Fill and closes it again,
                    ' while an already open connection is left open.
                    reader.Fill(stktmp)
                End Using

                For Each dr As DataRow In stktmp.Rows
                    .Properties.Items.Add(dr("stktypes"))
                Next

                .Properties.EndUpdate()
            End With

            c = Nothing

            ' Selection and behaviour settings come after EndUpdate so that they apply to the
            ' finished list.
            pCmbEdit.SelectedIndex = 0
            pCmbEdit.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCmbEdit.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
            pCmbEdit.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCmbEdit.Properties.DropDownRows = 15
            pCmbEdit.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetStockTypeComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            stktmp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the schemas whose names begin with garretra that this connection can see. The list
    ''' shows either the raw schema names or their period text.
    ''' </summary>
    Public Sub SetRunningDatabases(ByVal combo As ComboBoxEdit, ByVal mysqlconn As MySqlConnection, Optional ShowAsAccountingPeriod As Boolean = False)
        Dim sql As String = ""
        Dim DT As New DataTable

        Try
            ' Only schemas whose names start with garretra are listed. ac_period strips every "garretra"
            ' from the name and joins its first four characters and the next four with a dash, so
            ' a schema named garretra20232024 shows as 2023-2024.
            sql = "select schema_name,concat(substring(replace(schema_name,'garretra',''),1,4),'-',substring(replace(schema_name,'garretra',''),5,4)) as ac_period from information_schema.schemata where (schema_name like 'garretra%') order by schema_name;"
            With combo.Properties

                .BeginUpdate()
                .Items.Clear()

                Using reader As New MySqlDataAdapter(sql, mysqlconn)
                    reader.Fill(DT)
                End Using

                For Each dr As DataRow In DT.Rows
                    ' Both choices come from the same query ordered by schema_name, so a given
                    ' index points at the same schema whichever text is shown. With the period
                    ' text, though, the items do not hold the schema name itself.
                    If Not ShowAsAccountingPeriod Then
                        .Items.Add(dr("schema_name"))
                    Else
                        .Items.Add(dr("ac_period"))
                    End If
                Next

                ' Raw names start at the first schema in name order. Period text starts at the
                ' last one, which for names like the example above is the latest period.
                If Not ShowAsAccountingPeriod Then
                    combo.SelectedIndex = 0
                Else
                    combo.SelectedIndex = combo.Properties.Items.Count - 1
                End If

                .EndUpdate()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetRunningDatabases]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(DT) Then
                DT.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Fills a plain combo with one item per distinct value of a column. GROUP BY on the single
    ''' selected column gives one row per value, and a NULL forms its own group. When no table is
    ''' given, the student table is read.
    ''' </summary>
    Public Sub GetDistinctList(ByVal columnname As String, ByVal CMBCTRL As ComboBoxEdit, ByVal mysqlConn As MySqlConnection, Optional ByVal TableName As String = "")
        Dim sql As String = ""
        Dim DT As New DataTable

        Try
            If TableName.Trim.Length = 0 Then
                sql = "select `" & columnname & "` from `student` group by `" & columnname & "` order by `" & columnname & "`;"
            Else
                sql = "select `" & columnname & "` from `" & TableName & "` group by `" & columnname & "` order by `" & columnname & "`;"
            End If

            DT = _COMNFNC.GetData(sql, mysqlConn, False)

            With CMBCTRL
                .Properties.Items.Clear()
                .Properties.BeginUpdate()

                For Each dr As DataRow In DT.Rows
                    ' The column is read by the name passed in. Because the query selects that
                    ' bare column, the result column carries exactly that name.
                    .Properties.Items.Add(dr(columnname))
                Next

                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[GetDistinctList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DT.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Like SetDistinctColumn, but WhereCondition is inserted word for word between the table and
    ''' GROUP BY, so it must carry its own WHERE keyword, for example where active=1. WhereCondition
    ''' is ignored when TableName is empty, because the student query does not use it.
    ''' </summary>
    Public Sub GetDistinctCheckedCombo(ByVal columnname As String, ByVal pCheckedCmb As CheckedComboBoxEdit, ByVal mysqlConn As MySqlConnection _
                                       , Optional ByVal TableName As String = "", Optional WhereCondition As String = "")
        Dim sql As String = ""
        Dim DT As New DataTable

        Try
            If TableName.Trim.Length = 0 Then
                sql = "select `" & columnname & "` from `student` group by `" & columnname & "` order by `" & columnname & "`;"
            Else
                sql = "select `" & columnname & "` from `" & TableName & "` " & WhereCondition & " group by `" & columnname & "` order by `" & columnname & "`;"
            End If

            DT = _COMNFNC.GetData(sql, mysqlConn, False)

            With pCheckedCmb
                .Properties.Items.Clear()
                .Properties.SeparatorChar = ","c

                For Each dr As DataRow In DT.Rows
                    ' Blank values are not filtered here. A NULL value makes CType to String throw
                    ' InvalidCastException, which goes to the message box with the earlier rows
                    ' already added.
                    .Properties.Items.Add(dr(columnname), CType(dr(columnname), String), CheckState.Unchecked, True)
                Next

                .Properties.HighlightedItemStyle = HighlightStyle.Skinned
                .Properties.TextEditStyle = TextEditStyles.DisableTextEditor
                .Properties.ShowDropDown = ShowDropDown.SingleClick
                .Properties.SynchronizeEditValueWithCheckedItems = True
                .Properties.IncrementalSearch = True
                .Properties.DropDownRows = 25
                .EnterMoveNextControl = True
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[GetDistinctCheckedCombo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DT.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Builds a student checklist whose item value is the trnasid column and whose caption is the
    ''' upper-cased name followed by the code in brackets. For example, name asha and code S01 gives
    ''' ASHA [S01].
    ''' </summary>
    Public Sub SetStudentCheckedCombo(ByVal pCheckedCmb As CheckedComboBoxEdit, ByVal pCONN As MySqlConnection)
        Dim stktmp As New DataTable
        Dim sql As String = ""
        Dim ssql As String = ""

        Try
            pCheckedCmb.Properties.SeparatorChar = ","c

            ' BeginUpdate on the item collection is matched by the EndUpdate in the Finally, so
            ' the list is released even when the query or the loop fails.
            With pCheckedCmb.Properties.Items
                .BeginUpdate()
                .Clear()
            End With

            ' MySQL CONCAT returns NULL if st_name or code is NULL. ToString then turns that into
            ' an empty caption, so such a student appears as a blank item.
            sql = "select trnasid as id, concat(st_name,' [',code,']') as studnt from student order by st_name;"

            Using reader As New MySqlDataAdapter(sql, pCONN)
                reader.Fill(stktmp)
            End Using

            For Each dr As DataRow In stktmp.Rows
                pCheckedCmb.Properties.Items.Add(dr("id"), CType(dr("studnt").ToString.ToUpper, String), CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetStudentCheckedCombo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            pCheckedCmb.Properties.Items.EndUpdate()
            stktmp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lists accounts whose ac_tr_type is CLNT, each shown as the account name followed by the city
    ''' name in brackets.
    ''' </summary>
    Public Sub SetCorporateClientCombo(ByVal combobox_edit As ComboBoxEdit, ByVal mysqlconn As MySqlConnection, Optional ByVal CurrentText As String = "")
        Dim sql As String = ""
        Dim DT As New DataTable

        Try
            sql = "select concat(acname,' [',cityname,']') as acname from accountmaster where (ac_tr_type='CLNT') order by acname;"
            DT = _COMNFNC.GetData(sql, mysqlconn, False)

            With combobox_edit
                .Properties.Items.Clear()
                .Properties.BeginUpdate()

                For Each dr As DataRow In DT.Rows
                    .Properties.Items.Add(dr("acname"))
                Next

                .Properties.EndUpdate()
            End With

            ' Puts back the caller's earlier text after the list is rebuilt. An empty or blank
            ' CurrentText leaves the editor text as it is.
            If CurrentText.Trim.Length > 0 Then
                combobox_edit.Text = CurrentText
            End If
        Catch ex As Exception
            MessageBox.Show("[SetCorporateClientCombo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(DT) Then
                DT.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The table is qualified with the defaultsas schema, so the query reads the same table
    ''' whatever default schema the connection has. The method works like SetCorporateClientCombo.
    ''' </summary>
    Public Sub SetCorporateDepartmentCombo(ByVal combobox_edit As ComboBoxEdit, ByVal mysqlconn As MySqlConnection, Optional ByVal CurrentText As String = "")
        Dim sql As String = ""
        Dim DT As New DataTable

        Try
            sql = "select dep_name from defaultsas.cor_wo group by dep_name order by dep_name;"
            DT = _COMNFNC.GetData(sql, mysqlconn, False)

            With combobox_edit
                .Properties.Items.Clear()
                .Properties.BeginUpdate()

                For Each dr As DataRow In DT.Rows
                    .Properties.Items.Add(dr("dep_name"))
                Next

                .Properties.EndUpdate()
            End With

            If CurrentText.Trim.Length > 0 Then
                combobox_edit.Text = CurrentText
            End If
        Catch ex As Exception
            MessageBox.Show("[SetCorporateDepartmentCombo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(DT) Then
                DT.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds a checklist of the add/less codes found in garretra_agency. The item value is the
    ''' code and the caption is its label.
    ''' </summary>
    Public Sub SetAgencyLedgerALTypeCheckedCombo(ByVal c As CheckedComboBoxEdit, ByVal mysqlConn As MySqlConnection)
        Dim al_tmp As New DataTable
        Dim sql As String = ""

        Try
            c.Properties.Items.Clear()

            ' Code 0 is labelled PURCHASE, -1 is labelled PAYMENT, and any other code takes
            ' aldescptn from addless_master, with a single space in place of a NULL label. Because
            ' of the inner join, a code appears only when addless_master has a row whose trnasid
            ' equals it, and this holds for 0 and -1 as well.
            sql = "select ifnull((case when garretra_agency.alcode=0 then 'PURCHASE' else case when garretra_agency.alcode=-1 then 'PAYMENT' else addless_master.aldescptn end end),space(1)) as al,ifnull(garretra_agency.alcode,0) as alcd from garretra_agency inner join addless_master on (addless_master.trnasid=garretra_agency.alcode) group by garretra_agency.alcode order by garretra_agency.alcode;"
            Using reader As New MySqlDataAdapter(sql, mysqlConn)
                reader.Fill(al_tmp)
            End Using

            For Each dr As DataRow In al_tmp.Rows
                c.Properties.Items.Add(dr("alcd"), CType(dr("al"), String), CheckState.Unchecked, True)
            Next

            c.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            c.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
            c.Properties.ShowDropDown = ShowDropDown.SingleClick
            c.Properties.SynchronizeEditValueWithCheckedItems = True
            c.Properties.DropDownRows = 15
            c.EnterMoveNextControl = True
            c.Properties.IncrementalSearch = True
        Catch ex As Exception
            MessageBox.Show("[SetAgencyLedgerALTypeCheckedCombo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a plain combo with each distinct actiontype found in the logs table.
    ''' </summary>
    Public Sub SetActionLogTypeCombo(ByVal combobox_edit As ComboBoxEdit, ByVal mysqlconn As MySqlConnection)
        Dim sql As String = ""
        Dim DT As New DataTable

        Try
            sql = "select actiontype from logs group by actiontype order by actiontype;"
            DT = _COMNFNC.GetData(sql, mysqlconn, False)

            With combobox_edit
                .Properties.Items.Clear()
                .Properties.BeginUpdate()

                ' An empty entry is placed at index 0, ahead of all the logged values.
                .Properties.Items.Add("")

                For Each dr As DataRow In DT.Rows
                    .Properties.Items.Add(dr("actiontype"))
                Next

                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            MessageBox.Show("[SetActionLogTypeCombo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(DT) Then
                DT.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as SetActionLogTypeCombo, applied to the parentmenu column of logs, with an
    ''' empty entry first.
    ''' </summary>
    Public Sub SetActionLogParentMenuCombo(ByVal combobox_edit As ComboBoxEdit, ByVal mysqlconn As MySqlConnection)
        Dim sql As String = ""
        Dim DT As New DataTable

        Try
            sql = "select parentmenu from logs group by parentmenu order by parentmenu;"
            DT = _COMNFNC.GetData(sql, mysqlconn, False)

            With combobox_edit
                .Properties.Items.Clear()
                .Properties.BeginUpdate()

                .Properties.Items.Add("")

                For Each dr As DataRow In DT.Rows
                    .Properties.Items.Add(dr("parentmenu"))
                Next

                .Properties.EndUpdate()
            End With
        Catch ex As Exception
            MessageBox.Show("[SetActionLogParentMenuCombo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            If Not IsNothing(DT) Then
                DT.Dispose()
            End If
        End Try
    End Sub

End Class
