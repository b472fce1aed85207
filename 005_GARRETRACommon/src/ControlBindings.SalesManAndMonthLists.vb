' Fills DevExpress list editors with choices and reads choices back from them. Most lists come
' from MySQL tables through a data adapter on the caller's connection; others are built in code
' from fixed agency items, culture month names, an enum or a DataSet's column names. Each setup
' method loads its data, then either binds the table or copies its values into Items. It then
' applies the same settings: skinned highlighting, a single-click drop-down, a fixed row count,
' and Enter moving to the next control. Errors inside each Try block are shown in a message box
' tagged with a method name, so callers get no exception and the control may be left partly set
' up. SetCheckedComboString reads checked items from a checked combo and turns them into a quoted,
' comma-separated list.
Imports DevExpress.XtraEditors.Controls
Imports GARRETRA.Core
Imports DevExpress.Utils
Imports System.Windows.Forms
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.Data.Filtering
Partial Public Class ControlBindings
    Inherits CtrlBindDispose

    ''' <summary>
    ''' Checklist Combo Box
    ''' </summary>
    ''' <param name="pChkedCmbLst"></param>
    ''' <param name="pCONN"></param>
    ''' <param name="GSTModel">True - States List Alphabetically based on Code, False- Normal Way</param>
    ''' <remarks></remarks>
    Public Sub SetStateCheckedComboList(ByVal pChkedCmbLst As CheckedComboBoxEdit, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, Optional ByVal GSTModel As Boolean = False)

        Dim dt As New DataTable
        Dim strQuery As String = ""

        Try

            ' With GSTModel the display text becomes code-dash-name, and MySQL's ORDER BY picks
            ' that alias over the column, so the list sorts by code first (code "10", name "Alpha"
            ' gives "10-Alpha"). The WHERE tests the real StName column, so rows with an empty or
            ' NULL name are dropped only in this branch.
            If GSTModel = True Then
                strQuery = "select TrnasID, concat(ST_CODE,'-',StName) as StName from statemaster where (StName<>'') order by StName;"
            Else
                strQuery = "select TrnasID, StName from statemaster order by StName;"

            End If

            ' Fill opens the connection if it is closed and closes it again afterwards, so callers
            ' may pass an open or a closed connection.
            Using mysqlAdapt As New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, pCONN)
                mysqlAdapt.Fill(dt)
            End Using

            ' The table stays bound as the control's source, which is why it is not disposed here.
            pChkedCmbLst.Properties.DataSource = dt
            pChkedCmbLst.Properties.DisplayMember = "StName"
            ' Checked values are TrnasID keys, while the user sees the StName text.
            pChkedCmbLst.Properties.ValueMember = "TrnasID"

            'PARTIAL VIEW - ON TEXT EDITING SEARCH
            pChkedCmbLst.Properties.IncrementalSearch = True
            ' The text box cannot be typed in, so items are chosen only from the drop-down.
            pChkedCmbLst.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pChkedCmbLst.Properties.HighlightedItemStyle = HighlightStyle.Skinned

            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.ShowDropDown = ShowDropDown.SingleClick

            'SHOW ROW COUNTS
            pChkedCmbLst.Properties.DropDownRows = 15

            'Move Next Control
            pChkedCmbLst.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetStateCheckedComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' CheckList Combo Box
    ''' </summary>
    ''' <param name="pChkedCmbLst"></param>
    ''' <param name="pCONN"></param>
    ''' <remarks></remarks>
    Public Sub SetSalesManCheckedComboListMaster(ByVal pChkedCmbLst As CheckedComboBoxEdit, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection)

        Dim dt As New DataTable
        Dim strQuery As String = ""

        Try

            ' The list shows every salesman row, including empty names, and each is keyed by
            ' TrnasID.
            strQuery = "select TrnasID, SNAME from salesman order by SNAME;"

            Using mysqlAdapt As New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, pCONN)
                mysqlAdapt.Fill(dt)
            End Using

            pChkedCmbLst.Properties.DataSource = dt
            pChkedCmbLst.Properties.DisplayMember = "SNAME"
            pChkedCmbLst.Properties.ValueMember = "TrnasID"

            'PARTIAL VIEW - ON TEXT EDITING SEARCH
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pChkedCmbLst.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pChkedCmbLst.Properties.ShowDropDown = ShowDropDown.SingleClick
            pChkedCmbLst.Properties.IncrementalSearch = True

            'SHOW ROW COUNTS
            pChkedCmbLst.Properties.DropDownRows = 15

            'Move Next Control
            pChkedCmbLst.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetSalesManCheckedComboListMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Public Sub SetSalesManCheckedComboList(ByVal pChkedCmbLst As CheckedComboBoxEdit, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection)

        Dim dt As New DataTable
        Dim strQuery As String = ""

        Try

            ' Names come from the bills, not the salesman master, and are uppercased and made
            ' distinct, so each name appears once whatever case it was saved in.
            strQuery = "select DISTINCT upper(billmaster.salesman) as salesman from billmaster order by salesman;"

            Using mysqlAdapt As New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, pCONN)
                mysqlAdapt.Fill(dt)
            End Using

            pChkedCmbLst.Properties.DataSource = dt
            pChkedCmbLst.Properties.DisplayMember = "salesman"
            pChkedCmbLst.Properties.ValueMember = "salesman" 'Actually Trans id is useful but result will be change accordingly with date filter condition, so there is no use of Trans ID.

            'PARTIAL VIEW - ON TEXT EDITING SEARCH
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pChkedCmbLst.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pChkedCmbLst.Properties.ShowDropDown = ShowDropDown.SingleClick

            ' Keeps the editor's value in step with the boxes the user checks.
            pChkedCmbLst.Properties.SynchronizeEditValueWithCheckedItems = True
            'SHOW ROW COUNTS
            pChkedCmbLst.Properties.DropDownRows = 15

            'Move Next Control
            pChkedCmbLst.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetSalesManCheckedComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Public Sub SetSalesManComboList(ByVal pCmobList As ComboBoxEdit, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection)

        Dim dt As New DataTable
        Dim strQuery As String = ""

        Try

            ' Blank names are left out and each name is uppercased, so the text in the combo may
            ' differ in case from the stored value.
            strQuery = "select upper(SNAME) as SNAME from salesman where (SNAME<>'') group by SNAME order by SNAME;"

            Using mysqlAdapt As New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, pCONN)
                mysqlAdapt.Fill(dt)
            End Using

            With pCmobList

                ' Clearing first means repeat calls replace the list instead of appending to it.
                .Properties.Items.Clear()
                .Properties.BeginUpdate()

                ' Add Leading Blank
                .Properties.Items.Add("")

                For Each row As DataRow In dt.Rows
                    .Properties.Items.Add(row("SNAME"))
                Next

                .Properties.EndUpdate()

            End With

        Catch ex As Exception
            XtraMessageBox.Show("[SetSalesManComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Sub SetTransporterCheckedComboList(ByVal pChkedCmbLst As CheckedComboBoxEdit, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection)

        Dim dt As New DataTable
        Dim strQuery As String = ""

        Try

            ' Same pattern as the salesman master list, keyed by TrnasID and shown by TrnsName.
            strQuery = "select TrnasID, TrnsName from transportermaster order by TrnsName;"

            Using mysqlAdapt As New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, pCONN)
                mysqlAdapt.Fill(dt)
            End Using

            pChkedCmbLst.Properties.DataSource = dt
            pChkedCmbLst.Properties.DisplayMember = "TrnsName"
            pChkedCmbLst.Properties.ValueMember = "TrnasID"

            'PARTIAL VIEW - ON TEXT EDITING SEARCH
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pChkedCmbLst.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pChkedCmbLst.Properties.ShowDropDown = ShowDropDown.SingleClick
            pChkedCmbLst.Properties.IncrementalSearch = True

            'SHOW ROW COUNTS
            pChkedCmbLst.Properties.DropDownRows = 15

            'Move Next Control
            pChkedCmbLst.EnterMoveNextControl = True

            Exit Sub

        Catch ex As Exception
            MessageBox.Show("[SetTransporterCheckedComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub


    Public Sub SetTransporterComboList(ByVal pCmbEdit As ComboBoxEdit, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection)

        Dim dt As New DataTable
        Dim strQuery As String = ""

        Try

            ' GROUP BY leaves one entry per transporter name, and there is no leading blank here.
            strQuery = "select trnsname from transportermaster group by trnsname order by trnsname;"

            'PARTIAL VIEW - ON TEXT EDITING SEARCH
            With pCmbEdit

                Using mysqlAdapt As New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, pCONN)
                    mysqlAdapt.Fill(dt)
                End Using

                ' Names are copied into Items as plain values, so the table can be disposed in
                ' Finally without emptying the list.
                .Properties.Items.Clear()
                .Properties.BeginUpdate()

                For Each row As DataRow In dt.Rows
                    .Properties.Items.Add(row("trnsname"))
                Next

                .Properties.EndUpdate()
            End With

            ' Selects the first transporter, so the combo starts with a value.
            pCmbEdit.SelectedIndex = 0
            pCmbEdit.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            ' Standard style lets the user type a name that is not in the list.
            pCmbEdit.Properties.TextEditStyle = TextEditStyles.Standard
            pCmbEdit.Properties.ShowDropDown = ShowDropDown.SingleClick
            'SHOW ROW COUNTS
            pCmbEdit.Properties.DropDownRows = 15

            'Move Next Control
            pCmbEdit.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetTransporterComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dt.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Checklist Combo Box
    ''' </summary>
    ''' <param name="pChkedCmbLst"></param>
    ''' <param name="pCONN"></param>
    ''' <remarks></remarks>
    Public Sub SetPostMasterCheckedCombo(ByVal pChkedCmbLst As CheckedComboBoxEdit, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection)

        Dim dt As New DataTable
        Dim strQuery As String = ""

        Try

            ' Couriers are read from the register itself, one per distinct name, and the name
            ' serves as both value and display text.
            strQuery = "select courier from postreg group by courier order by courier;"

            Using mysqlAdapt As New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, pCONN)
                mysqlAdapt.Fill(dt)
            End Using

            pChkedCmbLst.Properties.DataSource = dt
            pChkedCmbLst.Properties.DisplayMember = "courier"
            pChkedCmbLst.Properties.ValueMember = "courier"

            'PARTIAL VIEW - ON TEXT EDITING SEARCH
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pChkedCmbLst.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pChkedCmbLst.Properties.ShowDropDown = ShowDropDown.SingleClick
            pChkedCmbLst.Properties.IncrementalSearch = True

            'SHOW ROW COUNTS
            pChkedCmbLst.Properties.DropDownRows = 15

            'Move Next Control
            pChkedCmbLst.EnterMoveNextControl = True

            Exit Sub

        Catch ex As Exception
            MessageBox.Show("[SetPostMasterCheckedCombo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Check State - Setup Checked List Control and return the selected String Value, with Single quote and Comma Seperated
    ''' </summary>
    ''' <param name="pChkedCmbLst"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SetCheckedComboString(ByVal pChkedCmbLst As CheckedComboBoxEdit) As String

        ' Quoted values are built up here. If nothing is checked the result stays empty, and on an
        ' error it returns whatever was built so far.
        Dim builder As String = ""

        Try

            With pChkedCmbLst

                For i As Integer = 0 To .Properties.Items.Count - 1
                    ' Only fully checked items count; unchecked and indeterminate ones are
                    ' skipped.
                    Select Case .Properties.Items(i).CheckState
                        Case CheckState.Checked
                            ' Each item's text is wrapped in single quotes with a trailing comma.
                            ' Checking "A" and "C" builds "'A','C',", and the trailing comma is
                            ' removed below.
                            builder += "'" & .Properties.Items(i).ToString & "',"
                    End Select
                Next

                'CHANGE FOR SELECTION PURPOSE ON GRID VIEWS.
                If builder.Trim.Length > 0 Then builder = Mid(builder, 1, builder.Length - 1)

            End With

        Catch ex As Exception
            MessageBox.Show("[SetCheckedComboString]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        Return builder

    End Function

    Public Sub SetAgencyItemCheckedCombo(ByVal pCheckedCmb As CheckedComboBoxEdit, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection)

        Dim dt As New DataTable
        Dim strQuery As String = ""

        Try
            ' Clearing first keeps repeat calls from duplicating the fixed items.
            pCheckedCmb.Properties.Items.Clear()
            ''PARTIAL VIEW - ON TEXT EDITING SEARCH
            pCheckedCmb.Properties.SeparatorChar = ","c
            ' A blank first item, then three fixed categories, each using the same string as value
            ' and text, all unchecked and enabled.
            pCheckedCmb.Properties.Items.Add("", "", CheckState.Unchecked, True)
            pCheckedCmb.Properties.Items.Add("DRESS", "DRESS", CheckState.Unchecked, True)
            pCheckedCmb.Properties.Items.Add("GARMENTS", "GARMENTS", CheckState.Unchecked, True)
            pCheckedCmb.Properties.Items.Add("SAREE", "SAREE", CheckState.Unchecked, True)
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            ' With SeparatorChar set to a comma, the editor text lists the checked values joined
            ' by commas.
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick

            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True

            'SHOW ROW COUNTS
            pCheckedCmb.Properties.DropDownRows = 25

            'Move Next Control
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetAgencyItemCheckedCombo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Public Sub SetSalesManLookUp(ByVal pLookup As LookUpEdit, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection)

        Dim dt As DataTable = New DataTable()
        ' The columns are aliased ID and SALES_MAN. The column setup, display member and value
        ' member below all depend on these names and their order.
        Dim strQuery As String = "select TrnasID AS ID,SNAME AS `SALES_MAN` from salesman order by SNAME;"

        Try

            Using daIC As MySql.Data.MySqlClient.MySqlDataAdapter = New MySql.Data.MySqlClient.MySqlDataAdapter(strQuery, pCONN)
                ' The query gets as long to run as the connection is allowed to connect.
                daIC.SelectCommand.CommandTimeout = pCONN.ConnectionTimeout
                daIC.Fill(dt)
            End Using

            pLookup.Properties.Columns.Clear()

            ' One lookup column is made per result column, captioned by its alias. ID is hidden,
            ' so only SALES_MAN shows in the popup.
            For Each col As DataColumn In dt.Columns
                Dim _lookupcol = New LookUpColumnInfo(col.ColumnName)
                _lookupcol.Caption = col.ColumnName
                Select Case col.ColumnName.ToUpper
                    Case "ID"
                        _lookupcol.Visible = False
                    Case Else
                        _lookupcol.Visible = True
                End Select

                pLookup.Properties.Columns.Add(_lookupcol)

            Next


            ' The old source is cleared before the new table is bound, so a repeat call rebinds to
            ' the fresh rows.
            pLookup.Properties.DataSource = Nothing
            pLookup.Properties.DataSource = dt

            'Show Value Member
            pLookup.Properties.DisplayMember = "SALES_MAN"
            pLookup.Properties.ValueMember = "ID"

            'Configuration
            pLookup.Properties.BestFitMode = BestFitMode.BestFitResizePopup
            pLookup.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pLookup.Properties.HotTrackItems = True
            pLookup.Properties.ImmediatePopup = True
            pLookup.Properties.TextEditStyle = TextEditStyles.Standard
            ' The search mode comes from the class-level _SearchMode rather than being fixed here.
            pLookup.Properties.SearchMode = _SearchMode
            pLookup.Properties.CaseSensitiveSearch = False
            pLookup.Properties.HeaderClickMode = HeaderClickMode.ColumnSorting
            pLookup.Properties.ShowDropDown = ShowDropDown.SingleClick

            ' Index 1 is SALES_MAN because ID is selected first, so typing searches by name.
            ' Reordering the query would change this.
            pLookup.Properties.AutoSearchColumnIndex = 1

            'SHOW ROW COUNTS
            pLookup.Properties.DropDownRows = 15
            pLookup.Properties.UseCtrlScroll = True

            'Move Next Control
            pLookup.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetSalesManLookUp]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Combo Box - Filter
    ''' </summary>
    ''' <param name="pCmbEdit"></param>
    ''' <param name="pDSet"></param>
    ''' <remarks></remarks>
    Public Sub SetConditionComboList(ByVal pCmbEdit As ComboBoxEdit, ByVal pDSet As DataSet)

        Dim trColumn As DataColumn

        ' Existing items are kept, so each call appends another NONE and another set of column
        ' names.
        Dim cmbItems As ComboBoxItemCollection = pCmbEdit.Properties.Items
        Dim dt As DataTable = New DataTable()

        ' BeginUpdate runs before the Try, and EndUpdate sits in Finally, so the pair matches even
        ' when filling fails.
        cmbItems.BeginUpdate()

        Try

            ' Only the first table of the DataSet supplies the column names.
            dt = pDSet.Tables(0)

            ' NONE goes first so that index 0 below means no column is chosen. Each column name is
            ' then added in upper case, so "BillNo" appears as "BILLNO".
            cmbItems.Add("NONE")
            For Each trColumn In dt.Columns
                cmbItems.Add(trColumn.ColumnName.ToUpper)
            Next

            pCmbEdit.SelectedIndex = 0
            pCmbEdit.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCmbEdit.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pCmbEdit.Properties.ShowDropDown = ShowDropDown.SingleClick
            'SHOW ROW COUNTS
            pCmbEdit.Properties.DropDownRows = 15

            'Move Next Control
            pCmbEdit.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetConditionComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            cmbItems.EndUpdate()
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Bind Both Value and Name with Primary Value
    ''' </summary>
    ''' <param name="combo"></param>
    ''' <remarks></remarks>
    Public Sub SetValuationMethodCombo(ByVal combo As ComboBoxEdit)

        ' GetValues gives the enum members in value order, and each is read as an Integer.
        Dim ValMeths As Integer() = [Enum].GetValues(GetType(Enumerations.CostMethod))

        Try

            With combo.Properties
                .BeginUpdate()

                'Delete Existing Items
                .Items.Clear()

                'Add the Item List in the Enum.
                For Each val As Integer In ValMeths
                    ' Only the member name is added, so the combo's text is the method name, not
                    ' its number.
                    .Items.Add(CType(val, Enumerations.CostMethod).ToString)
                Next

                .EndUpdate()
            End With

            ' Starts on the first enum member.
            combo.SelectedIndex = 0

        Catch ex As Exception
            XtraMessageBox.Show("[GetLastSavedFile]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Sub SetMonthNameCheckedCombo(ByVal pCheckedCmb As CheckedComboBoxEdit, Optional ByVal SelectAll As Boolean = False, Optional ByVal SelectCurrentMonth As Boolean = False)

        Dim pMonth As Integer = 0

        Try

            pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","c

            ' The culture's month-name list can end with an empty entry. The trim check skips it,
            ' so pMonth runs 1 to 12 for a twelve-month calendar.
            For Each mname As String In System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.MonthNames
                If mname.Trim.Length > 0 Then
                    pMonth += 1
                    ' The month number is the item's value and the uppercased name its text, so
                    ' January gives value 1 shown as "JANUARY". SelectAll decides whether every
                    ' item starts checked.
                    pCheckedCmb.Properties.Items.Add(pMonth, mname.ToUpper, CType(CInt(IIf(SelectAll, CheckState.Checked, CheckState.Unchecked)), CheckState), True)
                End If
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.HideTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True

            'SHOW ROW COUNTS
            pCheckedCmb.Properties.DropDownRows = 25

            'Move Next Control
            pCheckedCmb.EnterMoveNextControl = True

            'CURRNET MONTH
            If SelectCurrentMonth = True Then pCheckedCmb.SetEditValue(Now.Month)

        Catch ex As Exception
            XtraMessageBox.Show("[SetMonthNameCheckedCombo - 1]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Public Sub SetMonthNameCombo(ByVal combo As ComboBoxEdit, ByVal tablename As String, ByVal periodcolumn As String, sortcolumn As String, companyid As Integer,
                                 ByVal mysqlconn As MySql.Data.MySqlClient.MySqlConnection)

        Dim curmonth As Integer = 0
        Dim strQuery As String = ""
        Dim Dt As New DataTable

        Try

            ' Table and column names are joined straight into the SQL. For tablename "billmaster",
            ' periodcolumn "pmonth", sortcolumn "pdate" and companyid 5 this gives "select pmonth
            ' as mname from billmaster where (coid=5) group by pmonth order by pdate;".
            strQuery = "select " & periodcolumn & " as mname from " & tablename & " where (coid=" & companyid & ") group by " & periodcolumn & " order by " & sortcolumn & ";"
            ' Loaded through _COMNFNC.GetData, unlike the other lists, which use their own data
            ' adapter.
            Dt = _COMNFNC.GetData(strQuery, mysqlconn, False)

            With combo.Properties

                .BeginUpdate()

                'Delete Existing Items
                .Items.Clear()

                ' Add Leading Blank
                .Items.Add("")

                For Each month As DataRow In Dt.Rows
                    .Items.Add(month("mname"))
                Next

                .EndUpdate()
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[SetMonthNameCombo - 1]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Dt is replaced by the GetData result, so it is checked for Nothing before being
            ' disposed.
            If (IsNothing(Dt)) = False Then Dt.Dispose()
        End Try

    End Sub

End Class
