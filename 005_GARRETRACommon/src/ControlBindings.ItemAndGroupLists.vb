' Fills DevExpress list editors (a checked list box, checked combo boxes and plain combo boxes)
' either with fixed entries or with rows read from MySQL through a MySqlDataAdapter on the
' caller's connection. Each method follows the same path: clear the editor, fill a local
' DataTable, copy each row into an item (value from the ID column, text from a name column), then
' apply a common display setup: skinned highlight, single-click drop-down, 15 drop-down rows and
' Enter moving to the next control. Errors are caught inside each method and shown in a message
' box tagged with a method name, so no exception reaches the caller. SetPurchaserComboList is the
' only method that returns a success flag. The company and transaction-type lists also depend on
' the inherited _COMNFNC helper.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors

Partial Public Class ControlBindings
    Inherits CtrlBindDispose
    ''' <summary>
    ''' Binds companies to the list box by name and checks the one whose ID equals pCOMPANYID.
    ''' Auditor users see only the companies returned by GetCompanyAllowedIDsOfUser, and fall back
    ''' to every company when that list is blank. All other users see every company.
    ''' </summary>
    Public Sub SetCompanyCheckedListBox(ByVal pChkListBox As CheckedListBoxControl, ByVal pCOMPANYID As Integer, ByVal pCONN As MySqlConnection, ByVal UserID As Integer)
        Dim COMBDATATABLE As New DataTable
        Dim SQL As String = ""
        Try
            pChkListBox.Items.Clear()
            If _COMNFNC.IsUserIsAuditor(UserID, pCONN) = True Then
                Dim allowedIDs As String = ""
                Using _PRIVILEGES As New Users.Privileges
                    allowedIDs = _PRIVILEGES.GetCompanyAllowedIDsOfUser(UserID, pCONN)
                End Using
                ' allowedIDs is pasted as-is into IN(...), so it has to be a comma-separated list
                ' of IDs. For example, "3,7" gives TrnasID in(3,7). A blank list would produce the
                ' invalid "in()", which is why it falls back to the unfiltered query.
                If allowedIDs.Trim.Length > 0 Then
                    SQL = "select `TrnasID` as ID,`CoName` as CONAME from companymaster where (TrnasID in(" & allowedIDs & ")) order by `CoName`;"
                Else
                    SQL = "select `TrnasID` as ID,`CoName` as CONAME from companymaster order by `CoName`;"
                End If
            Else
                SQL = "select `TrnasID` as ID,`CoName` as CONAME from companymaster order by `CoName`;"
            End If
            ' Fill opens the connection itself if it is closed and returns it to its earlier state
            ' afterwards, so the caller only has to supply it.
            Using COMBAdapter As New MySqlDataAdapter(SQL, pCONN)
                COMBAdapter.Fill(COMBDATATABLE)
            End Using
            ' Once bound, the list box's item positions follow the DataTable's row positions,
            ' which is what lets the loop below use row index i as the item index.
            pChkListBox.DataSource = COMBDATATABLE
            pChkListBox.DisplayMember = "CONAME"
            pChkListBox.ValueMember = "ID"
            For i As Integer = 0 To COMBDATATABLE.Rows.Count - 1
                ' The ID column's type comes from the database, so it is converted to Int64 before
                ' comparing with the widened pCOMPANYID. If no row matches, nothing is checked. If
                ' several rows share that ID, each of them is checked.
                If Convert.ToInt64(COMBDATATABLE.Rows(i)("ID")) = pCOMPANYID Then pChkListBox.SetItemChecked(i, True)
            Next
            pChkListBox.CheckOnClick = True
            pChkListBox.HighlightedItemStyle = HighlightStyle.Skinned
        Catch ex As Exception
            MessageBox.Show("[SetCompanyCheckedListBox]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the display text of every AC_TR_TYPES member, in the order Enum.GetNames returns them
    ''' (sorted by underlying value), and preselects the entry for OTHR. The text comes from
    ''' GetAccountTransactionString, not from the enum names.
    ''' </summary>
    Public Sub SetAccountTransactionCombo(ByVal combobox_edit As DevExpress.XtraEditors.ComboBoxEdit)
        Dim ParticularString As String = ""
        Dim enumarration As Enumerations.AC_TR_TYPES = Enumerations.AC_TR_TYPES.OTHR
        Dim names() As String
        Dim index As Integer = 0
        Dim indexOfOther As Integer = 0
        Try
            names = [Enum].GetNames(GetType(Enumerations.AC_TR_TYPES))
            With combobox_edit
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                For Each name As String In names
                    ' index is incremented before the item is added, so index - 1 is the
                    ' zero-based position of the item just added. For example, if OTHR is the
                    ' third name, index is 3 and indexOfOther becomes 2.
                    index = index + 1
                    enumarration = [Enum].Parse(GetType(Enumerations.AC_TR_TYPES), name)
                    ParticularString = _COMNFNC.GetAccountTransactionString(enumarration)
                    .Properties.Items.Add(ParticularString)
                    If (enumarration = Enumerations.AC_TR_TYPES.OTHR) Then
                        indexOfOther = index - 1
                    End If
                Next
                ' EndUpdate runs before SelectedIndex is set, so the selection is applied to the
                ' finished list.
                .Properties.EndUpdate()
                .SelectedIndex = indexOfOther
            End With
        Catch ex As Exception
            MessageBox.Show("[SetAccountTransactionCombo]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            names = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Builds a fixed, database-free list of three entries whose value and text are the same
    ''' string, all unchecked and enabled. The rest of the setup matches the other checked combo
    ''' lists.
    ''' </summary>
    Public Sub SetItemCheckedCombobox(ByVal pCheckedCmb As DevExpress.XtraEditors.CheckedComboBoxEdit)
        Dim COMBDATATABLE As New DataTable
        Dim SQL As String = ""
        Try
            pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","
            pCheckedCmb.Properties.Items.Add("GARMENTS", "GARMENTS", CheckState.Unchecked, True)
            pCheckedCmb.Properties.Items.Add("SUIT", "SUIT", CheckState.Unchecked, True)
            pCheckedCmb.Properties.Items.Add("SAREE", "SAREE", CheckState.Unchecked, True)
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            ' With syncing on and SeparatorChar set to ",", the edit value holds the checked
            ' values joined by commas, for example "GARMENTS,SAREE".
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.DropDownRows = 15
            pCheckedCmb.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetStockTypeCmbList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Lists stock types in TrnasID order, preceded by a NONE entry with value 0. The edit value
    ''' then starts at 0.
    ''' </summary>
    Public Sub SetStockTypeCmbList(ByVal pCheckedCmb As DevExpress.XtraEditors.CheckedComboBoxEdit, ByVal pCONN As MySqlConnection)
        Dim COMBDATATABLE As New DataTable
        Dim SQL As String = ""
        Try
            pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","
            SQL = "select `TrnasID` as ID,`stktypes` as STCKTYPE from stktype order by `TrnasID`;"
            Using COMBAdapter As New MySqlDataAdapter(SQL, pCONN)
                COMBAdapter.Fill(COMBDATATABLE)
            End Using

            ' NONE is added before the table rows, so it is always the first entry. Its value 0 is
            ' what SetEditValue(0) refers to below.
            pCheckedCmb.Properties.Items.Add(0, "NONE", CheckState.Unchecked, True)

            For Each dRow As DataRow In COMBDATATABLE.Rows
                pCheckedCmb.Properties.Items.Add(dRow("ID"), dRow("STCKTYPE"), CheckState.Unchecked, True)
            Next

            ' Sets the edit value to 0, the value of the NONE entry, so the control starts on NONE
            ' rather than empty.
            pCheckedCmb.SetEditValue(0)
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.DropDownRows = 15
            pCheckedCmb.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetStockTypeCmbList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Lists items only when pEntryMode is SALEORDER. Any other mode leaves SQL empty, skips the
    ''' query, and still applies the display setup to an empty list. An item appears if at least one
    ''' ctrans row links to it with MENU_TYPE 200001 in one of the given companies. GROUP BY keeps
    ''' each item once, and the text reads "NAME [CODE]".
    ''' </summary>
    Public Sub SetItemCheckedCmbList(ByVal pCheckedCmb As CheckedComboBoxEdit, ByVal pEntryMode As Enumerations.TRANSACTIONTYPE, ByVal pCOMPANYID As String, ByVal pCONN As MySqlConnection)
        Dim COMBDATATABLE As New DataTable
        Dim SQL As String = ""
        Try
            pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","
            ' Hides the built-in select-all entry, so the user has to tick items one by one.
            pCheckedCmb.Properties.SelectAllItemVisible = False
            Select Case pEntryMode
                Case Enumerations.TRANSACTIONTYPE.SALEORDER
                    ' pCOMPANYID is split on commas, and each piece is trimmed and run through
                    ' CLng, so " 3, 7" becomes "3,7". An empty or non-numeric piece, such as a
                    ' trailing comma, throws here and goes to the catch, which leaves the list
                    ' empty.
                    Dim companyIDList As String = String.Join(",", pCOMPANYID.Split(","c).Select(Function(id) CLng(id.Trim).ToString))
                    SQL = "SELECT itemmaster.`TRNASID` AS ID,CONCAT(itemmaster.ITEMNAME,' [', itemmaster.ITCODE , ']') AS ITEMNAME " &
                        "FROM itemmaster INNER JOIN ctrans ON (itemmaster.TRNASID = ctrans.ITEMCODE) " &
                        "AND (ctrans.`MENU_TYPE`=200001) " &
                        "AND (ctrans.`COMPANYID` IN (" & companyIDList & ")) " &
                        "GROUP BY itemmaster.`TRNASID` ORDER BY itemmaster.ITEMNAME; "

            End Select
            If SQL.Length > 0 Then
                Using COMBAdapter As New MySqlDataAdapter(SQL, pCONN)
                    COMBAdapter.Fill(COMBDATATABLE)
                End Using
            End If

            For Each dRow As DataRow In COMBDATATABLE.Rows
                pCheckedCmb.Properties.Items.Add(dRow("ID"), dRow("ITEMNAME"), CheckState.Unchecked, True)
            Next
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.DropDownRows = 15
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetItemCheckedCmbList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Works like SetItemCheckedCmbList, but lists designs joined through ctrans.ITEM_DSGNNO_ID,
    ''' shown as plain design names. ItemID 0 means no item filter. Any other value keeps only
    ''' designs used in ctrans rows for that item.
    ''' </summary>
    Public Sub SetDesignCheckedCmbList(ByVal pCheckedCmb As CheckedComboBoxEdit, ByVal pEntryMode As Enumerations.TRANSACTIONTYPE, ByVal pCOMPANYID As String, ByVal pCONN As MySqlConnection, Optional ByVal ItemID As Integer = 0)
        Dim COMBDATATABLE As New DataTable
        Dim SQL As String = ""
        Try
            pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","
            pCheckedCmb.Properties.SelectAllItemVisible = False
            Select Case pEntryMode
                Case Enumerations.TRANSACTIONTYPE.SALEORDER
                    Dim companyIDList As String = String.Join(",", pCOMPANYID.Split(","c).Select(Function(id) CLng(id.Trim).ToString))
                    If ItemID = 0 Then
                        SQL = "SELECT designmaster.`TRNASID` AS ID,designmaster.DESIGN AS DESIGN " &
                        "FROM designmaster INNER JOIN ctrans ON (designmaster.TRNASID = ctrans.ITEM_DSGNNO_ID) " &
                        "AND (ctrans.`MENU_TYPE`=200001) " &
                        "AND (ctrans.`COMPANYID` IN (" & companyIDList & ")) " &
                        "GROUP BY designmaster.`TRNASID` ORDER BY designmaster.DESIGN; "
                    Else
                        ' ItemID is an Integer, so it enters the SQL as a bare number. For
                        ' example, 42 gives ITEMCODE IN (42).
                        SQL = "SELECT designmaster.`TRNASID` AS ID,designmaster.DESIGN AS DESIGN " &
                        "FROM designmaster INNER JOIN ctrans ON (designmaster.TRNASID = ctrans.ITEM_DSGNNO_ID) " &
                        "AND (ctrans.`MENU_TYPE`=200001) " &
                        "AND (ctrans.`COMPANYID` IN (" & companyIDList & ")) " &
                        "AND (ctrans.ITEMCODE IN (" & ItemID & ")) " &
                        "GROUP BY designmaster.`TRNASID` ORDER BY designmaster.DESIGN; "
                    End If

            End Select
            If SQL.Length > 0 Then
                Using COMBAdapter As New MySqlDataAdapter(SQL, pCONN)
                    COMBAdapter.Fill(COMBDATATABLE)
                End Using
            End If

            For Each dRow As DataRow In COMBDATATABLE.Rows
                pCheckedCmb.Properties.Items.Add(dRow("ID"), dRow("DESIGN"), CheckState.Unchecked, True)
            Next
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.DropDownRows = 15
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetDesignCheckedCmbList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Reads user names (upper-cased for display) and uid values from a schema other than the
    ''' connection's default one. The connection's account therefore needs read access to that
    ''' schema for the list to fill.
    ''' </summary>
    Public Sub SetUserCheckedCmbList(ByVal pCheckedCmb As CheckedComboBoxEdit, ByVal pCONN As MySqlConnection, ByVal DBprefix As String)
        Dim COMBDATATABLE As New DataTable
        Dim SQL As String = ""
        Try
            pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","
            ' Backticks in the prefix are doubled so it stays inside the quoted schema name, and
            ' "& """ turns Nothing into an empty string. A prefix "abc" reads from
            ' `abcdefaultsas`.usermster. Users whose utype is 'GARRETRA' are left out.
            SQL = "select `uid` as ID,`uname` as USERNAME from `" & Replace(DBprefix & "", "`", "``") & "defaultsas`.usermster where (utype<>'GARRETRA') order by USERNAME;"
            Using COMBAdapter As New MySqlDataAdapter(SQL, pCONN)
                COMBAdapter.Fill(COMBDATATABLE)
            End Using

            For Each dRow As DataRow In COMBDATATABLE.Rows
                ' Only the display text is upper-cased. The order still comes from the SQL ORDER
                ' BY on the stored names.
                pCheckedCmb.Properties.Items.Add(dRow("ID"), dRow("USERNAME").ToString.ToUpper, CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.DropDownRows = 15
            pCheckedCmb.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetUserCheckedCmbList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Lists account groups as "NAME - TYPE", sorted by group type and then name, with their IDs as
    ''' item values. The adds are wrapped in BeginUpdate/EndUpdate so the editor redraws once.
    ''' </summary>
    Public Sub SetAccountGroupCheckedCmbList(ByVal checkedcombobox As CheckedComboBoxEdit, ByVal pCONN As MySqlConnection)
        Dim COMBDATATABLE As New DataTable
        Dim SQL As String = ""
        Try
            checkedcombobox.Properties.Items.Clear()
            checkedcombobox.Properties.BeginUpdate()
            checkedcombobox.Properties.SeparatorChar = ","
            SQL = "select trnasid as id,acgpname as grpname,acgptype from acgroupmaster order by acgptype,acgpname;"
            Using COMBAdapter As New MySqlDataAdapter(SQL, pCONN)
                COMBAdapter.Fill(COMBDATATABLE)
            End Using

            For Each dRow As DataRow In COMBDATATABLE.Rows
                checkedcombobox.Properties.Items.Add(dRow("id"), dRow("grpname").ToString.ToUpper & " - " & dRow("acgptype").ToString, CheckState.Unchecked, True)
            Next
            checkedcombobox.Properties.EndUpdate()
            checkedcombobox.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            checkedcombobox.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
            checkedcombobox.Properties.ShowDropDown = ShowDropDown.SingleClick
            checkedcombobox.Properties.SynchronizeEditValueWithCheckedItems = True
            checkedcombobox.Properties.DropDownRows = 15
            checkedcombobox.EnterMoveNextControl = True
            checkedcombobox.Properties.IncrementalSearch = True
        Catch ex As Exception
            MessageBox.Show("[SetAccountGroupCheckedCmbList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The DataTable is disposed whether or not the fill succeeds. This is fine because the
            ' item values and texts have already been copied into the editor.
            If IsNothing(COMBDATATABLE) = False Then COMBDATATABLE.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Fills a plain combo with upper-cased group names in type-then-name order. No IDs are stored,
    ''' so the selected text or index is all a caller can read back. The index follows the query's
    ''' row order.
    ''' </summary>
    Public Sub SetACGroupCmbList(ByVal pCmbList As ComboBoxEdit, ByVal pCONN As MySqlConnection, Optional ByVal SetIndexToZero As Boolean = False, Optional ByVal TextEditStyle As DevExpress.XtraEditors.Controls.TextEditStyles = TextEditStyles.DisableTextEditor)
        Dim COMBDATATABLE As New DataTable
        Dim SQL As String = ""
        Try
            pCmbList.Properties.Items.Clear()
            SQL = "select `TrnasID` as ID,`AcGpName` as GRPNAME from acgroupmaster order by AcGpType,AcGpName;"
            Using COMBAdapter As New MySqlDataAdapter(SQL, pCONN)
                COMBAdapter.Fill(COMBDATATABLE)
            End Using

            For Each dRow As DataRow In COMBDATATABLE.Rows
                pCmbList.Properties.Items.Add(dRow("GRPNAME").ToString.ToUpper)
            Next
            ' SelectedIndex is set only when the caller asks for it and at least one group exists,
            ' because setting index 0 on an empty list is not possible.
            If SetIndexToZero = True Then
                If pCmbList.Properties.Items.Count > 0 Then pCmbList.SelectedIndex = 0
            End If
            pCmbList.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            ' The text style comes from the parameter, which defaults to DisableTextEditor. This
            ' lets a caller allow typing in this one list.
            pCmbList.Properties.TextEditStyle = TextEditStyle
            pCmbList.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCmbList.Properties.DropDownRows = 15
            pCmbList.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetACGroupCmbList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a plain combo from a DataTable the caller has already loaded, using the named column's
    ''' text trimmed and upper-cased. A DBNull value becomes an empty item through ToString. If the
    ''' column name is missing, an exception is thrown after Clear and the combo is left empty.
    ''' </summary>
    Public Sub FillComboBoxEdit(ByVal d As DataTable, ByVal CmboBoxEdit As ComboBoxEdit, ByVal columnname As String, ByVal DisableTextEditor As Boolean)
        Try
            CmboBoxEdit.Properties.Items.Clear()
            For Each dRow As DataRow In d.Rows
                CmboBoxEdit.Properties.Items.Add(dRow(columnname).ToString.ToUpper.Trim)
            Next
            CmboBoxEdit.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            ' DisableTextEditor switches between a pick-only list and a Standard editor where the
            ' user can also type.
            If DisableTextEditor = True Then
                CmboBoxEdit.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
            Else
                CmboBoxEdit.Properties.TextEditStyle = TextEditStyles.Standard
            End If
            CmboBoxEdit.Properties.ShowDropDown = ShowDropDown.SingleClick
            CmboBoxEdit.Properties.DropDownRows = 15
            CmboBoxEdit.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[FillComboBoxEdit]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when at least one purchaser remains after leaving out OmitPurchaseID.
    ''' Passing an ID that matches no row leaves all purchasers in.
    ''' </summary>
    Public Function SetPurchaserComboList(ByVal pCmbList As ComboBoxEdit, ByVal pCONN As MySqlConnection, ByVal OmitPurchaseID As Integer) As Boolean
        Dim Result As Boolean = False
        Dim COMBDATATABLE As New DataTable
        Dim SQL As String = ""
        Try
            pCmbList.Properties.Items.Clear()
            SQL = "select pname from purchermst where (trnasid<>" & OmitPurchaseID & ") order by pname;"
            Using CombAdapter As New MySqlDataAdapter(SQL, pCONN)
                CombAdapter.Fill(COMBDATATABLE)
            End Using

            If COMBDATATABLE.Rows.Count > 0 Then
                ' A leading empty entry lets the user choose no purchaser. For example, with rows
                ' A and B the list becomes "", "A", "B".
                pCmbList.Properties.Items.Add("")
                For Each dRow As DataRow In COMBDATATABLE.Rows
                    pCmbList.Properties.Items.Add(dRow("pname").ToString.ToUpper)
                Next
                ' The display setup is applied only when rows were found. On the empty path, the
                ' combo stays cleared with its earlier settings and the method returns False after
                ' the error message.
                pCmbList.Properties.HighlightedItemStyle = HighlightStyle.Skinned
                pCmbList.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
                pCmbList.Properties.ShowDropDown = ShowDropDown.SingleClick
                pCmbList.Properties.DropDownRows = 15
                pCmbList.EnterMoveNextControl = True
                Result = True
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("There is no purchaser found! Add a purchaser in Purchaser Master.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            ' An exception during the query also produces False, so callers can treat both the
            ' empty case and the failure case the same way.
            Result = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetPurchaserComboList]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return Result
    End Function

End Class
