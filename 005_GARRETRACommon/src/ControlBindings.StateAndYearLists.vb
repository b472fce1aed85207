' Fills DevExpress combo and checked-combo editors from MySQL lookups: state names, accounting
' years and menu types. Each method clears the editor, reads rows into a DataTable through a
' MySqlDataAdapter on the caller's connection, and adds one item per row. It then applies a shared
' look: skinned highlight, no free typing, a single-click drop-down and Enter moving focus on.
' Errors are not passed back to the caller; they are shown in a warning box tagged with the method
' name. The menu list has two paths: a restricted, locked list when the user has limited report
' access, otherwise a list chosen by menu type.
Option Explicit On
Imports System.ServiceProcess
Imports DevExpress.XtraEditors.Repository
Partial Public Class ControlBindings
    Inherits CtrlBindDispose

    ''' <summary>
    ''' Loads every state name, upper-cased and sorted, into a plain combo; SetIndexToZero
    ''' optionally preselects the first entry.
    ''' </summary>
    Public Sub SetStateComboList(ByVal pCmbList As DevExpress.XtraEditors.ComboBoxEdit, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, Optional SetIndexToZero As Boolean = False)
        Dim DT_Temp As New DataTable
        Dim QryStr As String = ""
        Try
            ' Clearing first lets the method be called again on the same editor without
            ' duplicating entries.
            Call pCmbList.Properties.Items.Clear()
            QryStr = "select StName from statemaster order by StName;"
            ' Fill opens the connection if it is closed and returns it to its earlier state, so
            ' the caller may pass an open or closed connection.
            Using DAapter As New MySql.Data.MySqlClient.MySqlDataAdapter(QryStr, pCONN)
                DAapter.Fill(DT_Temp)
            End Using
            For Each ROW As DataRow In DT_Temp.Rows
                ' Items are plain upper-cased strings, so any code that selects or compares by
                ' text must use upper case.
                Call pCmbList.Properties.Items.Add(ROW.Item("StName").ToString.ToUpper)
            Next
            If SetIndexToZero = True Then
                ' The count check keeps an empty statemaster table from setting an index that is
                ' out of range; the combo then has no selection.
                If pCmbList.Properties.Items.Count > 0 Then pCmbList.SelectedIndex = 0
            End If
            pCmbList.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
            ' HideTextEditor stops typing, so the value can only be one of the loaded items.
            pCmbList.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            pCmbList.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.SingleClick
            pCmbList.Properties.DropDownRows = 15
            pCmbList.EnterMoveNextControl = True
        Catch ex As Exception
            ' The exception is swallowed after the message, so the caller cannot tell that the
            ' list may be empty or partly filled.
            MessageBox.Show("[SetStateComboList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the distinct accounting years from the shared company table into a plain combo and
    ''' then selects CurrentYear through the helper.
    ''' </summary>
    Public Sub SetAcYearCmbBox(ByVal pCmbBoxEdit As DevExpress.XtraEditors.ComboBoxEdit, ByVal CurrentYear As String, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, Optional ByVal GSTimplement As Boolean = False)
        Dim DT_Temp As New DataTable
        Dim QryStr As String = ""
        Dim com As New comfunc
        Try
            Call pCmbBoxEdit.Properties.Items.Clear()
            ' GROUP BY collapses years shared by several companies into one entry each.
            If GSTimplement = False Then
                QryStr = "select coayear from defaultsas.existedcompanyinfo group by coayear order by coayear;"
            Else
                ' The GST branch keeps only years whose first four characters cast to 2017 or
                ' more. For example, a value beginning "2016" casts to 2016 and is dropped, while
                ' one beginning "2017" is kept.
                QryStr = "select coayear from defaultsas.existedcompanyinfo where (cast(substring(coayear,1,4) as signed)>=2017) group by coayear order by coayear;"
            End If
            Using DAapter As New MySql.Data.MySqlClient.MySqlDataAdapter(QryStr, pCONN)
                DAapter.Fill(DT_Temp)
            End Using
            For Each ROW As DataRow In DT_Temp.Rows
                ' The query returns the column as coayear; DataRow lookup by name falls back to a
                ' case-insensitive match, so "CoAYear" still finds it.
                Call pCmbBoxEdit.Properties.Items.Add(ROW.Item("CoAYear").ToString.ToUpper)
            Next
            pCmbBoxEdit.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
            pCmbBoxEdit.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            pCmbBoxEdit.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.SingleClick
            pCmbBoxEdit.Properties.DropDownRows = 15
            pCmbBoxEdit.EnterMoveNextControl = True
            ' Selection has to come after the items are added, because it looks for CurrentYear
            ' among them.
            Call com.SetComboSelectedIndex(pCmbBoxEdit, CurrentYear, False)
        Catch ex As Exception
            MessageBox.Show("[SetAcYearCmbBox]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Runs on success and on error, so the helper reference is released either way.
            com = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Builds a checked list of accounting years in which each item's value is a database name and
    ''' its text is the year. When selectcurrentyear is True, the year of the connection's current
    ''' database is checked.
    ''' </summary>
    Public Sub SetAccountingYearCheckedCombobox(checkedcombo As DevExpress.XtraEditors.CheckedComboBoxEdit, mysqlconn As MySql.Data.MySqlClient.MySqlConnection, Optional selectcurrentyear As Boolean = True)
        Dim DT_Temp As New DataTable
        Dim QryStr As String = ""
        Try
            ' Grouping by coayear gives one item per year, carrying a databasenme from that group.
            QryStr = "select coayear,databasenme from defaultsas.existedcompanyinfo group by coayear order by coayear;"
            ' The inner Try makes sure EndUpdate runs even when the query fails, so the editor is
            ' not left in update mode.
            checkedcombo.Properties.BeginUpdate()
            Try
            checkedcombo.Properties.Items.Clear()
            checkedcombo.Properties.SeparatorChar = ","c
            Using DAapter As New MySql.Data.MySqlClient.MySqlDataAdapter(QryStr, mysqlconn)
                DAapter.Fill(DT_Temp)
            End Using
            For Each ROW As DataRow In DT_Temp.Rows
                ' The arguments are value, display text, initial check state and enabled. Storing
                ' the database name as the value is what lets the current-year check below find
                ' its item.
                Call checkedcombo.Properties.Items.Add(ROW.Item("databasenme"), CStr(ROW.Item("coayear")), CheckState.Unchecked, True)
            Next
            Finally
                checkedcombo.Properties.EndUpdate()
            End Try
            checkedcombo.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
            checkedcombo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            checkedcombo.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.SingleClick
            ' With synchronization on, EditValue becomes the checked items' values joined by the
            ' comma separator set above, and setting EditValue checks the matching items.
            checkedcombo.Properties.SynchronizeEditValueWithCheckedItems = True
            checkedcombo.Properties.DropDownRows = 15
            checkedcombo.EnterMoveNextControl = True
            checkedcombo.Properties.IncrementalSearch = True
            If selectcurrentyear = True Then
                ' The connection's Database name is matched against the item values, so the year
                ' whose database is in use gets checked. If no item has that value, nothing is
                ' checked.
                checkedcombo.SetEditValue(mysqlconn.Database)
            End If
        Catch ex As Exception
            MessageBox.Show("[SetAccountingYearCheckedCombobox]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' The DataTable is disposed on every path because its rows are no longer needed once
            ' the items are added.
            If IsNothing(DT_Temp) = False Then DT_Temp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills a checked list of menu entries for a report filter. Items are shown as "DESCRIPTION
    ''' [PARENT]" in upper case, and the value of each item is its menutype.
    ''' </summary>
    Public Sub SetMenuCheckedCmbList(ByVal pCheckedCmb As DevExpress.XtraEditors.CheckedComboBoxEdit, ByVal pCONN As MySql.Data.MySqlClient.MySqlConnection, ByVal pMENUTYPES As Enumerations.MENUTYPES, userid As Integer, Optional IsAgency As Boolean = False, Optional EWay As Boolean = False)
        Dim DT_Temp As New DataTable
        Dim QryStr As String = ""
        Dim limitedmenu As String = ""
        Try
            Call pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","c
            pCheckedCmb.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
            pCheckedCmb.Properties.ShowDropDown = DevExpress.XtraEditors.Controls.ShowDropDown.SingleClick
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True

            ' A non-empty result switches to the restricted path. The string is placed inside the
            ' SQL IN list and also used as the editor value, so it is expected to be
            ' comma-separated menutype values.
            limitedmenu = _COMNFNC.GetLimitedAccessReportMenus(userid, pCONN)
            If limitedmenu.Trim.Length > 0 Then

                ' On the restricted path every allowed menu is checked and disabled and Select All
                ' is hidden, so the user cannot narrow or widen the set.
                pCheckedCmb.Properties.SelectAllItemVisible = False
                Dim pos As Integer = 0
                QryStr = "select menutype as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype in (" & limitedmenu & ")) order by menutype;"
                Using DAapter As New MySql.Data.MySqlClient.MySqlDataAdapter(QryStr, pCONN)
                    DAapter.Fill(DT_Temp)
                End Using
                For Each ROW As DataRow In DT_Temp.Rows
                    pos = pCheckedCmb.Properties.Items.Add(ROW.Item("id"), ROW.Item("menu").ToString.ToUpper())
                    pCheckedCmb.Properties.Items(pos).CheckState = CheckState.Checked
                    pCheckedCmb.Properties.Items(pos).Enabled = False
                Next
                ' The limited string is set as EditValue with the same comma separator;
                ' RefreshEditValue then updates the displayed text.
                pCheckedCmb.SetEditValue(limitedmenu)
                pCheckedCmb.RefreshEditValue()
                ' Exit Sub skips the type-based query and the extra items below, so opening stock,
                ' agency and journal extras never appear in the restricted list.
                Exit Sub
            End If

            ' Each case picks menutype ranges for one report family. An enumeration value with no
            ' case leaves QryStr empty.
            Select Case pMENUTYPES
                Case Enumerations.MENUTYPES.ALL
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster order by `menutype`;"
                Case Enumerations.MENUTYPES.GREY_PURCHASE
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 1100 and 1199) or (menutype between 4101 and 4199) order by `menutype`;"
                Case Enumerations.MENUTYPES.BILL_TRANS_WITH_OPENIG
                    ' Uses the same ranges as BILL_TRANS plus the single codes -100, -200 and
                    ' -2200.
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype=-100) or (menutype=-200) or (menutype=-2200) or (menutype between 100 and 199) or (menutype between 200 and 299) or (menutype between 601 and 699) " &
                             "or (menutype between 701 and 799) or (menutype between 801 and 899) or (menutype between 901 and 999) or (menutype between 1100 and 1199) or (menutype between 2201 and 2299) " &
                             "or (menutype between 2101 and 2199) or (menutype between 3200 and 3299) or (menutype between 4101 and 6199) or (menutype between 7101 and 7199) or (menutype between 8201 and 8299) " &
                             "or (menutype between 9201 and 9299) or (menutype between 10101 and 10199) or (menutype between 10201 and 10299) or (menutype between 100001 and 100099) or (menutype between 200001 and 200099) " &
                             "or (menutype between 2000001 and 2000099) or (menutype between 2000201 and 2000299) order by `menutype`;"
                Case Enumerations.MENUTYPES.BILL_TRANS
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 100 and 199) or (menutype between 200 and 299) or (menutype between 601 and 699) " &
                             "or (menutype between 701 and 799) or (menutype between 801 and 899) or (menutype between 901 and 999) or (menutype between 1100 and 1199) or (menutype between 2201 and 2299) " &
                             "or (menutype between 2101 and 2199) or (menutype between 3200 and 3299) or (menutype between 4101 and 6199) or (menutype between 7101 and 7199) or (menutype between 8201 and 8299) " &
                             "or (menutype between 9201 and 9299) or (menutype between 10101 and 10199) or (menutype between 10201 and 10299) or (menutype between 100001 and 100099) or (menutype between 200001 and 200099) " &
                             "or (menutype between 2000001 and 2000099) or (menutype between 2000201 and 2000299) order by `menutype`;"
                Case Enumerations.MENUTYPES.REC_PAY_TRANS
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 301 and 499) order by `menutype`;"
                Case Enumerations.MENUTYPES.REC_TRANS
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 401 and 499) order by `menutype`;"
                Case Enumerations.MENUTYPES.MILL_OUTWARDS
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 3200 and 3299) order by `menutype`;"

                Case Enumerations.MENUTYPES.MILL_INWARDS
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 4101 and 4199) order by `menutype`;"

                Case Enumerations.MENUTYPES.INWARD_OUTWARD
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 7101 and 7199) or (menutype between 101 and 199) or (menutype between 8201 and 8299) order by `menutype`;"
                Case Enumerations.MENUTYPES.OUTWARD_ONLY
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 8201 and 8299) order by `menutype`;"
                Case Enumerations.MENUTYPES.HANDWRK_OUT
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 5200 and 5299) order by `menutype`;"
                Case Enumerations.MENUTYPES.PURCHASEONLY
                    ' Purchases are 100–199 plus the single code -100.
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 100 and 199) or (menutype=-100) order by `menutype`;"
                Case Enumerations.MENUTYPES.SALESONLY
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 200 and 299) order by `menutype`;"
                Case Enumerations.MENUTYPES.JOURNALS
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 501 and 599) order by `menutype`;"
                Case Enumerations.MENUTYPES.OUTWARD_JOB
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 3201 and 3299) or (menutype between 5201 and 5299) or (menutype between 8201 and 8299) order by menutype;"
                Case Enumerations.MENUTYPES.INWARD_JOB
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 4101 and 4199) or (menutype between 6101 and 6199) or (menutype between 7101 and 7199) order by menutype;"
                Case Enumerations.MENUTYPES.EWAY_ENABLED
                    ' Only sales menus 201–299 whose ewaygen flag is not '0' are listed. The loop
                    ' below adds them already checked.
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 201 and 299) and (ewaygen<>'0') order by `menutype`;"
                Case Enumerations.MENUTYPES.PAY_TRANS
                    QryStr = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 301 and 399) order by `menutype`;"
                Case Enumerations.MENUTYPES.EINVOICE
                    ' Menus 201–299 and 701–799 are always included, while 801–899 and 901–999 are
                    ' included only when sw_gstr1 is '1'.
                    QryStr = "select menutype as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where ((menutype between 201 and 299) or (menutype between 701 and 799) or ((menutype between 801 and 899) and (sw_gstr1='1')) or ((menutype between 901 and 999) and (sw_gstr1='1'))) order by menutype;"
            End Select
            Using DAapter As New MySql.Data.MySqlClient.MySqlDataAdapter(QryStr, pCONN)
                DAapter.Fill(DT_Temp)
            End Using
            ' Extra items come before the query rows, in this order: opening stock, agency
            ' purchase, then auto finalize. This sets where they appear in the list.
            If pMENUTYPES = Enumerations.MENUTYPES.BILL_TRANS_WITH_OPENIG Then
                Call pCheckedCmb.Properties.Items.Add(-100, "OPENING STOCK", CheckState.Unchecked, True)
            End If
            If IsAgency = True Then
                ' Agency purchase, value 10001, is added checked for any menu type whenever
                ' IsAgency is True.
                Call pCheckedCmb.Properties.Items.Add(10001, "AGENCY PURCHASE", CheckState.Checked, True)
            End If
            If pMENUTYPES = Enumerations.MENUTYPES.JOURNALS Then
                Call pCheckedCmb.Properties.Items.Add(500, "AUTO FINALIZE", CheckState.Unchecked, True)
            End If

            For Each ROW As DataRow In DT_Temp.Rows
                ' EWAY_ENABLED rows start checked so every e-way menu is selected by default;
                ' every other type starts unchecked.
                If pMENUTYPES = Enumerations.MENUTYPES.EWAY_ENABLED Then
                    Call pCheckedCmb.Properties.Items.Add(ROW.Item("ID"), ROW.Item("MENU").ToString.ToUpper, CheckState.Checked, True)
                Else
                    Call pCheckedCmb.Properties.Items.Add(ROW.Item("ID"), ROW.Item("MENU").ToString.ToUpper, CheckState.Unchecked, True)
                End If
            Next
            If pMENUTYPES = Enumerations.MENUTYPES.JOURNALS Then
                ' Multiple journal, value 550, is appended after the query rows, so it sits at the
                ' bottom of the journal list, while auto finalize (500) is at the top.
                Call pCheckedCmb.Properties.Items.Add(550, "MULTIPLE JOURNAL", CheckState.Unchecked, True)
            End If
        Catch ex As Exception
            MessageBox.Show("[SetMenuCheckedCmbList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Disposal here also covers the restricted path, because Exit Sub inside Try still
            ' runs Finally.
            If IsNothing(DT_Temp) = False Then DT_Temp.Dispose()
        End Try
    End Sub


End Class
