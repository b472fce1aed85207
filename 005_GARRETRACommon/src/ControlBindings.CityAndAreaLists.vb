' Fills DevExpress editors on Windows Forms from MySQL master tables, and reads one stored report
' setting as text, using a connection the caller passes in. Each filler runs one fixed query and
' fills a DataTable with a MySqlDataAdapter. It then either copies the rows into a combo's item
' list or binds the table to a lookup or checked combo. It also applies the same display options:
' skinned highlighting, single-click drop-down, 15 visible rows, and Enter moving focus on. Every
' method catches its own exceptions and shows them in a message box tagged with the method name,
' so callers never see an exception and a control can be left partly set up. Both lookup fillers
' take their search mode from the shared _SearchMode field.
Imports System.Windows.Forms
Imports System.Text
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls

Imports MySql.Data.MySqlClient
Imports MySql.Data
Partial Public Class ControlBindings
    Inherits CtrlBindDispose

    ''' <summary>
    ''' Loads the distinct haste descriptions as plain text items, so the combo carries names only
    ''' and no ids. The first item is preselected.
    ''' </summary>
    Public Sub SetHateComboList(ByVal pCmbEdit As DevExpress.XtraEditors.ComboBoxEdit, _
                                ByVal pCONN As MySqlConnection)
        Dim vTable As New DataTable
        Dim vSQL As String = ""

        Try
            ' GROUP BY on the selected column alone collapses repeated descriptions to one entry
            ' each, and ORDER BY keeps the list alphabetical.
            vSQL = "select hastedesc from hastemaster " & _
                   "group by hastedesc " & _
                   "order by hastedesc;"

            With pCmbEdit
                ' Items are cleared before the query runs, so a failed query leaves the combo
                ' empty rather than holding the old list.
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                Using mDataAdapter As New MySqlDataAdapter(vSQL, pCONN)
                    mDataAdapter.Fill(vTable)
                End Using
                For Each lcRow As DataRow In vTable.Rows
                    .Properties.Items.Add(lcRow.Item("hastedesc"))
                Next
            End With
            ' Selects the alphabetically first description as the default value.
            pCmbEdit.SelectedIndex = 0
            pCmbEdit.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
            ' Standard text style still lets the user type a value that is not in the list, unlike
            ' the company-type combo below.
            pCmbEdit.Properties.TextEditStyle = Controls.TextEditStyles.Standard
            pCmbEdit.Properties.ShowDropDown = Controls.ShowDropDown.SingleClick
            pCmbEdit.Properties.DropDownRows = 15
            pCmbEdit.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetHateComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' EndUpdate runs in Finally so the list repaints whether or not the query succeeded.
            ' The table can be disposed because its values were already copied into Items.
            pCmbEdit.Properties.EndUpdate()
            vTable.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns one saved report column, chosen by pSAVEDITEMS, for the rep_master row whose TrnasID
    ''' equals pRepfrmid. It returns an empty string when no row matches, the column is NULL, or the
    ''' query fails.
    ''' </summary>
    Public Function GetSavedValues(ByVal pRepfrmid As Integer, _
                                   ByVal pCONN As MySqlConnection, _
                                   ByVal pSAVEDITEMS As Enumerations.SAVEDITEMS) As String
        Dim vValue As String = ""
        Dim RDR As MySqlDataReader = Nothing
        Dim vSQL As String = ""
        Try
            ' Each case differs only in the selected column. All cases read the same table in the
            ' defaultsas schema and filter on the same key.
            Select Case pSAVEDITEMS
                Case Enumerations.SAVEDITEMS.BOOK
                    vSQL = "SELECT BOOK FROM defaultsas.rep_master WHERE (TrnasID=" & pRepfrmid & ");"
                Case Enumerations.SAVEDITEMS.GROUP1
                    vSQL = "SELECT GROUP_1 FROM defaultsas.rep_master WHERE (TrnasID=" & pRepfrmid & ");"
                Case Enumerations.SAVEDITEMS.GROUP2
                    vSQL = "SELECT GROUP_2 FROM defaultsas.rep_master WHERE (TrnasID=" & pRepfrmid & ");"
                Case Enumerations.SAVEDITEMS.GROUP3
                    vSQL = "SELECT GROUP_3 FROM defaultsas.rep_master WHERE (TrnasID=" & pRepfrmid & ");"
                Case Enumerations.SAVEDITEMS.SUMMARY
                    vSQL = "SELECT SUMMARY FROM defaultsas.rep_master WHERE (TrnasID=" & pRepfrmid & ");"
                Case Enumerations.SAVEDITEMS.REC_TYPE
                    vSQL = "SELECT REC_TYPE FROM defaultsas.rep_master WHERE (TrnasID=" & pRepfrmid & ");"
            End Select
            ' ExecuteReader does not open the connection itself, unlike the adapter Fill calls
            ' elsewhere in this class, so pCONN must already be open here.
            Using lcCMD As New MySqlCommand(vSQL, pCONN)
                RDR = lcCMD.ExecuteReader
                ' Every row is read and the value is overwritten each time, so if several rows
                ' share the id, the last non-NULL value read is returned. A NULL row leaves the
                ' earlier value in place.
                While RDR.Read
                    If RDR.IsDBNull(0) = False Then
                        vValue = RDR.GetString(0).Trim
                    End If
                End While
            End Using
        Catch ex As Exception
            ' Resetting here discards any value read before the failure, so callers only ever get
            ' a complete value or an empty string.
            vValue = ""
            MessageBox.Show("[GetSavedValues]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The reader is closed in Finally because the Using block disposes only the command.
            ' An open reader would block further commands on the same connection.
            If IsNothing(RDR) = False Then RDR.Close()
        End Try
        Return vValue
    End Function

    ''' <summary>
    ''' Binds a lookup to accounts that other accounts name as their group. The stored value is the
    ''' account id and the shown text is the account name.
    ''' </summary>
    Public Sub SetPartyGroupLookUp(ByVal pLookup As DevExpress.XtraEditors.LookUpEdit, _
                              ByVal pCONN As MySqlConnection)
        Dim vTable As New DataTable
        Dim vSQL As String = ""
        Try
            ' MAINAC is kept only when some PARTYGROUP row has AcGrpID equal to MAINAC's TrnasID
            ' and is not MAINAC's own group. GROUP BY ID folds the one-row-per-member join back to
            ' one row per account. PHONE joins phone and mobile with a space and trims the ends.
            ' BROKER becomes name[code] when a broker matches; with no broker, CONCAT of NULL
            ' gives NULL, so IFNULL returns a single space.
            vSQL = "SELECT MAINAC.TrnasID AS ID,MAINAC.`accode` AS CODE,MAINAC.AcName AS ACCOUNT," & _
                   "MAINAC.AcFlatNo AS ADD1,MAINAC.AcStreetRd AS ADD2,MAINAC.CityName AS CITY, " & _
                   " TRIM(CONCAT(MAINAC.AcPhone,SPACE(1),MAINAC.mobile)) AS PHONE," & _
                   "IFNULL(CONCAT(BROKER.`AcName`,'[', BROKER.`accode` ,']'),SPACE(1)) AS BROKER " & _
                   "FROM accountmaster MAINAC " & _
                   "INNER JOIN accountmaster PARTYGROUP " & _
                   "ON (MAINAC.TrnasID = PARTYGROUP.AcGrpID) " & _
                   "AND (MAINAC.AcGrpID <> PARTYGROUP.TrnasID) " & _
                   "LEFT OUTER JOIN `accountmaster` BROKER " & _
                   "ON (MAINAC.AcBrokerCode = BROKER.TrnasID) " & _
                   "GROUP BY ID ORDER BY ACCOUNT;"
            Using mDataAdapter As New MySqlDataAdapter(vSQL, pCONN)
                mDataAdapter.Fill(vTable)
            End Using

            'Specify to which table data should be searched for the lookup
            'At least one column must be visible
            pLookup.Properties.Columns.Clear()
            ' Builds one lookup column per query column, in query order, captioned with the SQL
            ' alias.
            For Each fld As DataColumn In vTable.Columns
                Dim lcLUEC As New DevExpress.XtraEditors.Controls.LookUpColumnInfo(fld.ColumnName)
                lcLUEC.Caption = fld.ColumnName
                Select Case fld.ColumnName.ToUpper
                    ' Of these names, this query produces only ID, so the key stays hidden while
                    ' CODE, ACCOUNT and the address, phone and broker columns show.
                    Case "ID", "SMS", "PERC", "INT_DEP_PERC", "LEVELS", "PACKRATE"
                        lcLUEC.Visible = False
                    Case Else
                        lcLUEC.Visible = True
                End Select
                pLookup.Properties.Columns.Add(lcLUEC)
            Next

            With pLookup
                ' Setting the source to Nothing first detaches any table bound by an earlier call
                ' before the new one is assigned.
                .Properties.DataSource = Nothing
                .Properties.DataSource = vTable
                .Properties.DisplayMember = "ACCOUNT"
                ' DisplayMember and ValueMember must match the aliases ACCOUNT and ID in the
                ' query, or the editor cannot resolve text or value.
                .Properties.ValueMember = "ID"
                .Properties.BestFitMode = BestFitMode.BestFitResizePopup
                .Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
                .Properties.HotTrackItems = True
                .Properties.ImmediatePopup = True

                .Properties.TextEditStyle = Controls.TextEditStyles.Standard
                ' _SearchMode is a shared field of this class, so every lookup set up here uses
                ' whatever mode it holds at call time.
                .Properties.SearchMode = _SearchMode
                .Properties.CaseSensitiveSearch = False
                .Properties.HeaderClickMode = HeaderClickMode.AutoSearch
                .Properties.ShowDropDown = Controls.ShowDropDown.SingleClick
                ' Index 2 counts the added columns ID, CODE, ACCOUNT from zero, so auto-search
                ' runs on the account name.
                .Properties.AutoSearchColumnIndex = 2
                .Properties.DropDownRows = 15
                .Properties.UseCtrlScroll = True
                .EnterMoveNextControl = True
            End With
        Catch ex As Exception
            MessageBox.Show("[SetPartyGroupLookUp]" & vbCrLf & ex.Message, _
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Binds a lookup to one of several small masters chosen by pMISCMASTERS. Each query returns an
    ''' ID column first and the display column second.
    ''' </summary>
    Public Sub SetMiscMasterLookUp(ByVal pLookup As DevExpress.XtraEditors.LookUpEdit, _
                                  ByVal pMISCMASTERS As Enumerations.MISCMASTERS, _
                                  ByVal pCONN As MySqlConnection)
        Dim vTable As New DataTable
        Dim vSQL As String = ""
        Dim vDisplayColumn As String = ""

        Try
            ' Clears the current value before the source changes, so an id from a previous master
            ' is not read against the new list.
            pLookup.EditValue = 0

            ' vDisplayColumn must equal the alias the chosen query gives its name column. It is
            ' used as DisplayMember further down.
            Select Case pMISCMASTERS
                Case Enumerations.MISCMASTERS.HASTE
                    vDisplayColumn = "HASTE"
                    vSQL = "SELECT TrnasID AS ID,HasteDesc AS HASTE " & _
                           "FROM hastemaster ORDER BY HasteDesc;"
                Case Enumerations.MISCMASTERS.TRANSPORTER
                    vDisplayColumn = "TRANSPORT"
                    vSQL = "SELECT TrnasID AS ID,TrnsName AS TRANSPORT,TrnsPhone AS PHONE " & _
                           "FROM transportermaster ORDER BY TrnsName;"
                Case Enumerations.MISCMASTERS.CITY
                    vDisplayColumn = "CITY"
                    vSQL = "SELECT TrnasID AS ID,CityName AS CITY " & _
                           "FROM citymaster ORDER BY CityName;"
                Case Enumerations.MISCMASTERS.AREA
                    vDisplayColumn = "AREA"
                    vSQL = "SELECT TrnasID AS ID,AreaName AS AREA " & _
                           "FROM areamaster ORDER BY AreaName;"
                Case Enumerations.MISCMASTERS.STATE
                    vDisplayColumn = "STATE"
                    vSQL = "SELECT TrnasID AS ID,StName AS STATE " & _
                           "FROM statemaster ORDER BY StName;"
                Case Enumerations.MISCMASTERS.ITEMS
                    vDisplayColumn = "ITEMNAME"
                    vSQL = "SELECT TRNASID AS ID,ITEMNAME " & _
                           "FROM itemmaster ORDER BY ITEMNAME;"
                Case Enumerations.MISCMASTERS.ITEM_GROUPS
                    vDisplayColumn = "GPNAME"
                    ' Here the group name itself serves as ID, so the lookup's value is the text
                    ' of the group, not a number. DISTINCT gives one row per group.
                    vSQL = "SELECT DISTINCT GPNAME AS ID, `GPNAME` FROM ITEMMASTER ORDER BY GPNAME;"
                Case Enumerations.MISCMASTERS.DESIGNS
                Case Enumerations.MISCMASTERS.COLOUR
            End Select

            Using mDataAdapter As New MySqlDataAdapter(vSQL, pCONN)
                mDataAdapter.Fill(vTable)
            End Using

            'Specify to which table data should be searched for the lookup
            'At least one column must be visible
            pLookup.Properties.Columns.Clear()
            ' Only the ID column is hidden. Every other column the chosen query returns, such as
            ' PHONE for transporters, shows in the drop-down.
            For Each fld As DataColumn In vTable.Columns
                Dim lcLUEC As New DevExpress.XtraEditors.Controls.LookUpColumnInfo(fld.ColumnName)
                lcLUEC.Caption = fld.ColumnName
                Select Case fld.ColumnName.ToUpper
                    Case "ID"
                        lcLUEC.Visible = False
                    Case Else
                        lcLUEC.Visible = True
                End Select
                pLookup.Properties.Columns.Add(lcLUEC)
            Next

            With pLookup
                .Properties.DataSource = Nothing
                .Properties.DataSource = vTable
                .Properties.DisplayMember = vDisplayColumn
                .Properties.ValueMember = "ID"
                .Properties.BestFitMode = BestFitMode.BestFitResizePopup
                .Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
                .Properties.HotTrackItems = True
                .Properties.ImmediatePopup = True

                .Properties.TextEditStyle = Controls.TextEditStyles.Standard
                .Properties.SearchMode = _SearchMode
                .Properties.CaseSensitiveSearch = False
                .Properties.HeaderClickMode = HeaderClickMode.AutoSearch
                .Properties.ShowDropDown = Controls.ShowDropDown.SingleClick
                ' Index 1 is the second query column, which in each query above is the display
                ' column, so auto-search follows the shown name.
                .Properties.AutoSearchColumnIndex = 1
                .Properties.DropDownRows = 15
                .Properties.UseCtrlScroll = True
                .EnterMoveNextControl = True
            End With
        Catch ex As Exception
            MessageBox.Show("[SetMiscMasterLookUp]" & vbCrLf & ex.Message, _
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Binds a checked combo to all cities. The checked values are city TrnasID numbers, while the
    ''' names are what the user sees.
    ''' </summary>
    Public Sub SetCityCheckedComboList(ByVal pChkedCmbLst As DevExpress.XtraEditors.CheckedComboBoxEdit, _
                                  ByVal pCONN As MySqlConnection)
        Dim vTable As New DataTable
        Dim vSQL As String = ""
        Try
            vSQL = "select TrnasID, CityName from citymaster " & _
                   "order by CityName;"
            Using mDataAdapter As New MySqlDataAdapter(vSQL, pCONN)
                mDataAdapter.Fill(vTable)
            End Using

            With pChkedCmbLst
                ' The table is bound rather than copied, so unlike the plain combo methods it is
                ' not disposed; the control keeps using it.
                .Properties.DataSource = vTable
                .Properties.DisplayMember = "CityName"
                ' No GROUP BY here: each city row, including any with the same name, appears as
                ' its own checkable entry with its own id.
                .Properties.ValueMember = "TrnasID"
                .Properties.IncrementalSearch = True
                .Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
                .Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
                .Properties.ShowDropDown = Controls.ShowDropDown.SingleClick
                .Properties.IncrementalSearch = True
                .Properties.DropDownRows = 15
                .EnterMoveNextControl = True
            End With
        Catch ex As Exception
            MessageBox.Show("[SetCityCheckedComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Loads distinct city names as plain text items and preselects the first. It works like
    ''' SetHateComboList but reads citymaster.
    ''' </summary>
    Public Sub SetCityComboList(ByVal pCmbEdit As DevExpress.XtraEditors.ComboBoxEdit, _
                            ByVal pCONN As MySqlConnection)
        Dim vTable As New DataTable
        Dim vSQL As String = ""

        Try
            ' Grouping by cityname merges cities that share a name into one text entry, which the
            ' id-based checked list above does not do.
            vSQL = "select cityname from citymaster " & _
                   "group by cityname " & _
                   "order by cityname;"

            With pCmbEdit
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                Using mDataAdapter As New MySqlDataAdapter(vSQL, pCONN)
                    mDataAdapter.Fill(vTable)
                End Using
                For Each lcRow As DataRow In vTable.Rows
                    .Properties.Items.Add(lcRow.Item("cityname"))
                Next
            End With
            pCmbEdit.SelectedIndex = 0
            pCmbEdit.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
            pCmbEdit.Properties.TextEditStyle = Controls.TextEditStyles.Standard
            pCmbEdit.Properties.ShowDropDown = Controls.ShowDropDown.SingleClick
            pCmbEdit.Properties.DropDownRows = 15
            pCmbEdit.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetCityComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            pCmbEdit.Properties.EndUpdate()
            vTable.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads distinct company type names. It differs from the other plain combo fillers in ending
    ''' the update inside the Try and in blocking free text.
    ''' </summary>
    Public Sub SetCompanyTypeMasterComboList(ByVal pCmbEdit As DevExpress.XtraEditors.ComboBoxEdit, _
                            ByVal pCONN As MySqlConnection)
        Dim vTable As New DataTable
        Dim vSQL As String = ""

        Try
            vSQL = "select cotypename from comapnytypemaster " & _
                   "group by cotypename " & _
                   "order by cotypename;"

            With pCmbEdit
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                Using mDataAdapter As New MySqlDataAdapter(vSQL, pCONN)
                    mDataAdapter.Fill(vTable)
                End Using
                For Each lcRow As DataRow In vTable.Rows
                    .Properties.Items.Add(lcRow.Item("cotypename"))
                Next
                ' EndUpdate is called here after the items are added, so Finally below only
                ' disposes the table.
                .Properties.EndUpdate()
            End With
            pCmbEdit.SelectedIndex = 0
            pCmbEdit.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
            ' DisableTextEditor stops typing in the box, so the value can only be one of the
            ' listed types.
            pCmbEdit.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCmbEdit.Properties.ShowDropDown = Controls.ShowDropDown.SingleClick
            pCmbEdit.Properties.DropDownRows = 15
            pCmbEdit.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetCompanyTypeMasterComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            vTable.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Binds a checked combo to all areas, with area TrnasID as each checked value and AreaName as
    ''' the visible text.
    ''' </summary>
    Public Sub SetAreaCheckedComboList(ByVal pChkedCmbLst As DevExpress.XtraEditors.CheckedComboBoxEdit, _
                                  ByVal pCONN As MySqlConnection)
        Dim vTable As New DataTable
        Dim vSQL As String = ""
        Try
            vSQL = "select TrnasID, AreaName from areamaster " & _
                   "order by AreaName;"
            Using mDataAdapter As New MySqlDataAdapter(vSQL, pCONN)
                mDataAdapter.Fill(vTable)
            End Using

            With pChkedCmbLst
                .Properties.DataSource = vTable
                .Properties.DisplayMember = "AreaName"
                ' Checked values are area ids, so callers comparing against names must look the id
                ' up first.
                .Properties.ValueMember = "TrnasID"
                .Properties.IncrementalSearch = True
                .Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
                .Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
                .Properties.ShowDropDown = Controls.ShowDropDown.SingleClick
                .Properties.IncrementalSearch = True
                .Properties.DropDownRows = 15
                .EnterMoveNextControl = True
            End With
        Catch ex As Exception
            MessageBox.Show("[SetAreaCheckedComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Loads distinct area names as plain text items and preselects the first, following the same
    ''' steps as SetCityComboList.
    ''' </summary>
    Public Sub SetAreaComboList(ByVal pCmbEdit As DevExpress.XtraEditors.ComboBoxEdit, _
                            ByVal pCONN As MySqlConnection)
        Dim vTable As New DataTable
        Dim vSQL As String = ""

        Try
            vSQL = "select areaname from areamaster " & _
                   "group by areaname " & _
                   "order by areaname;"

            With pCmbEdit
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                Using mDataAdapter As New MySqlDataAdapter(vSQL, pCONN)
                    mDataAdapter.Fill(vTable)
                End Using
                For Each lcRow As DataRow In vTable.Rows
                    .Properties.Items.Add(lcRow.Item("areaname"))
                Next
            End With
            pCmbEdit.SelectedIndex = 0
            pCmbEdit.Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
            pCmbEdit.Properties.TextEditStyle = Controls.TextEditStyles.Standard
            pCmbEdit.Properties.ShowDropDown = Controls.ShowDropDown.SingleClick
            pCmbEdit.Properties.DropDownRows = 15
            pCmbEdit.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetAreaComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            pCmbEdit.Properties.EndUpdate()
            vTable.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Binds a checked combo to the distinct person values found in recdtrn_ag.
    ''' </summary>
    Public Sub SetAgencyDDLRPersonCmboList(ByVal pChkedCmbLst As DevExpress.XtraEditors.CheckedComboBoxEdit, _
                                  ByVal pCONN As MySqlConnection)
        Dim vTable As New DataTable
        Dim vSQL As String = ""
        Try
            ' GROUP BY person yields one entry per distinct person, sorted by name.
            vSQL = "select person from recdtrn_ag " & _
                   "group by person order by person;"
            Using mDataAdapter As New MySqlDataAdapter(vSQL, pCONN)
                mDataAdapter.Fill(vTable)
            End Using

            With pChkedCmbLst
                .Properties.DataSource = vTable
                .Properties.DisplayMember = "person"
                ' Display and value are the same column, so the checked values are the person
                ' texts themselves, not ids.
                .Properties.ValueMember = "person"
                .Properties.IncrementalSearch = True
                .Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
                .Properties.HighlightedItemStyle = DevExpress.XtraEditors.HighlightStyle.Skinned
                .Properties.ShowDropDown = Controls.ShowDropDown.SingleClick
                .Properties.IncrementalSearch = True
                .Properties.DropDownRows = 15
                .EnterMoveNextControl = True
            End With
        Catch ex As Exception
            MessageBox.Show("[SetAgencyDDLRPersonCmboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
