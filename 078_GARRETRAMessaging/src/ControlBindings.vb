' Sets up DevExpress editor controls on WinForms forms (LookUpEdit, ComboBoxEdit and
' CheckedComboBoxEdit) from MySQL data reached through a connection the caller passes in. Most Set
' methods follow the same steps: choose SQL text or a stored-procedure call, fill a local
' DataTable with a MySqlDataAdapter, then either bind that table to the control or copy its rows
' into the Items collection, and finally apply a shared set of look-and-keyboard properties. Two
' pieces of instance state link the methods: _SearchMode, which every lookup set up here receives,
' and DTBLE_MENU, which SetMenuComboList fills and the default GetMenuData property searches.
' Because of that, SetMenuComboList must run on the same instance before GetMenuData can return
' anything. Failures are caught inside the methods and shown in a message box rather than
' rethrown, so the caller carries on with a control that may be empty or only partly configured.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors.Controls
Imports GARRETRA.Core
''' <summary>
''' The object carries per-instance state in DTBLE_MENU, so a form that reads menu rows through
''' GetMenuData has to keep and reuse the same ControlBindings instance it used for
''' SetMenuComboList; a fresh instance has an empty, column-less table.
''' </summary>
Public Class ControlBindings
    Inherits CtrlBindDispose

    ''' <summary>
    ''' Every LookUpEdit configured by SetAccountLookUp, SetItemLookUp, SetPartyGroupLookUp,
    ''' SetMiscMasterLookUp and SetSalesManLookUp gets this value. Nothing in the class reassigns
    ''' it, so all of those lookups use AutoFilter.
    ''' </summary>
    Private _SearchMode As SearchMode = SearchMode.AutoFilter
    ''' <summary>
    ''' Cache of menu rows shared between SetMenuComboList, which resets and refills it, and
    ''' GetMenuData, which selects from it by ParantMenu and MNU_DESC. Each SetMenuComboList call
    ''' replaces the previous contents entirely, so GetMenuData always reflects the most recent
    ''' fill.
    ''' </summary>
    Private DTBLE_MENU As New DataTable

    ''' <summary>
    ''' Nothing to initialise here; both fields get their values from their declarations.
    ''' </summary>
    Sub New()

    End Sub

    ''' <summary>
    ''' Only the controls directly in parantform.Controls are visited, because the loop does not
    ''' recurse into child containers; a LookUpEdit placed inside a panel or group box keeps its
    ''' existing settings. Matching lookups lose their DataSource, so one of the Set...LookUp
    ''' methods must run after this to give them rows again.
    ''' </summary>
    Public Sub InitializeControls(parantform As Form)

        Try

            For Each ctrl As Control In parantform.Controls

                ' TypeOf filters out every control that is not a LookUpEdit, so buttons, text
                ' edits and checked combos on the same form are left untouched.
                If TypeOf ctrl Is LookUpEdit Then

                    Dim ctrlL As LookUpEdit = TryCast(ctrl, LookUpEdit)

                    If Not ctrlL Is Nothing Then

                        With ctrlL.Properties
                            ' Clearing the data source first drops any rows bound earlier. Calling
                            ' this after SetAccountLookUp or another Set...LookUp method would
                            ' therefore empty the popup, so it belongs before them in form setup.
                            .DataSource = Nothing
                            .TextEditStyle = Controls.TextEditStyles.Standard
                            .BestFitMode = BestFitMode.BestFitResizePopup
                            ' Text typed into the edit box is forced to upper case, which fits the
                            ' upper-cased captions many lists in this class load.
                            .CharacterCasing = CharacterCasing.Upper
                            .HeaderClickMode = HeaderClickMode.ColumnSorting
                            .ShowHeader = True
                            .ShowFooter = True
                            .ShowLines = True
                            .ShowPopupShadow = True
                            ' With NullValuePromptShowForEmptyValue on, the prompt text also shows
                            ' when the value is empty and not only when it is Nothing.
                            .NullValuePromptShowForEmptyValue = True
                            .ImmediatePopup = True

                        End With

                    End If
                End If
            Next

        Catch ex As Exception
            ' The bracketed tag tells the user which routine failed. This one reads
            ' SetInitializeControls rather than the method's own name, so search for that text
            ' when tracing a reported dialog back to code.
            MessageBox.Show("[SetInitializeControls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a filter fragment from the ACCOUNTTYPES value and sends it as the text parameter
    ''' pWHERE, together with pCOMPANY, to the stored procedure ACCOUNT_LIST. It then rebuilds the
    ''' popup columns from whatever the procedure returns and binds the table. The fragments qualify
    ''' columns as MAINAC, so whatever ACCOUNT_LIST does with pWHERE has to resolve that alias.
    ''' EditValue ends up holding the chosen row's ID.
    ''' </summary>
    Public Sub SetAccountLookUp(pLookup As LookUpEdit, pACCOUNTTYPES As ACCOUNTTYPES, pCOMPANYID As Integer, pCONN As MySqlConnection)

        Dim ACLOOKUPSP As String = "ACCOUNT_LIST"
        Dim AcLookupTab As New DataTable

        Dim WHERE As String = ""

        Try

            ' Enum values with no Case here (SALESMEN, CASHBANK, JOBBER, DOCTORS, DIAGNOSIS and
            ' TRADING_PLGROUPS, all of which SetAccountCheckedCmbList handles) keep the empty
            ' string from the declaration, so the procedure receives no filter for them.
            Select Case pACCOUNTTYPES
                Case Is = ACCOUNTTYPES.ALL
                    ' ALL sends a single space, while the ACCOUNTTYPES overload of
                    ' SetAccountCheckedComboList sends an empty string for the same case. Keep
                    ' that in mind if the procedure's handling of blank input changes.
                    WHERE = " "
                Case Is = ACCOUNTTYPES.BROKER
                    ' Each account category maps to a fixed four-letter AC_TR_TYPE code. For
                    ' example, BROKER sends " WHERE (MAINAC.AC_TR_TYPE='BRKR') ".
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='BRKR') "
                Case Is = ACCOUNTTYPES.CREDITORS
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='PURC') "
                Case Is = ACCOUNTTYPES.DEBTORS
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='SALE') "
                Case Is = ACCOUNTTYPES.CASH
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='CASH') "
                Case Is = ACCOUNTTYPES.BANK
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='BANK') "
                Case Is = ACCOUNTTYPES.LOANSADVANCES
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='LADV') "
                Case Is = ACCOUNTTYPES.TDS
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='TDSA') "
                Case Is = ACCOUNTTYPES.VAT
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='VATA') "
                Case Is = ACCOUNTTYPES.OTHERS
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='OTHR') "
                Case Is = ACCOUNTTYPES.TRADINGGROUPS
                    ' The three group cases filter on the numeric AcType column (1, 2 or 3)
                    ' instead of an AC_TR_TYPE code, so they select by account head rather than by
                    ' trading category.
                    WHERE = " WHERE (MAINAC.AcType=1) "
                Case Is = ACCOUNTTYPES.PLGROUPS
                    WHERE = " WHERE (MAINAC.AcType=2) "
                Case Is = ACCOUNTTYPES.BALANCESHEETGROUPS
                    WHERE = " WHERE (MAINAC.AcType=3) "
            End Select

            ' The command text is the procedure name and CommandType is set to StoredProcedure on
            ' the next line. Fill opens the connection if it is closed and returns it to that
            ' state afterwards. Using disposes only the adapter, not the connection or the filled
            ' table.
            Using daacount As New MySqlDataAdapter(ACLOOKUPSP, pCONN)
                With daacount
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    ' The query timeout reuses the connection's ConnectionTimeout in seconds. With
                    ' a connection timeout of 15, a slow ACCOUNT_LIST call is abandoned after 15
                    ' seconds and the Catch below reports it.
                    .SelectCommand.CommandTimeout = pCONN.ConnectionTimeout
                    ' The parameter names must match those declared by ACCOUNT_LIST. AddWithValue
                    ' infers the types from the .NET values: a string for pWHERE and an Int32 for
                    ' pCOMPANY.
                    .SelectCommand.Parameters.AddWithValue("pWHERE", WHERE)
                    .SelectCommand.Parameters.AddWithValue("pCOMPANY", pCOMPANYID)
                    .Fill(AcLookupTab)
                End With
            End Using

            ' The column list is cleared before it is rebuilt from the result set. Without this,
            ' calling the method again on the same control would append a second copy of every
            ' column to the popup.
            pLookup.Properties.Columns.Clear()

            For Each dCol As DataColumn In AcLookupTab.Columns

                ' One popup column is created per result column, with the caption equal to the
                ' column name, so renaming a column in the procedure changes the header users see.
                Dim LKCOL As New LookUpColumnInfo(dCol.ColumnName)

                LKCOL.Caption = dCol.ColumnName

                ' Names are compared in upper case, so "Id" or "id" is hidden as well. Hidden
                ' columns stay in the data source and can still be read from the selected row;
                ' they are only kept out of the popup. AC_CODE_ADD1_CITY is hidden here although
                ' the checked-combo overloads use it as display text.
                Select Case dCol.ColumnName.ToUpper
                    Case "ID", "SMS", "PERC", "INT_DEP_PERC", "LEVELS", "PACKRATE", "AC_CODE_ADD1_CITY"
                        LKCOL.Visible = False
                    Case Else
                        LKCOL.Visible = True
                End Select

                pLookup.Properties.Columns.Add(LKCOL)

            Next

            ' The editor is unbound before the newly filled table is attached, so rows from an
            ' earlier call cannot linger in the popup.
            pLookup.Properties.DataSource = Nothing
            pLookup.Properties.DataSource = AcLookupTab
            ' ACCOUNT and ID must be columns returned by ACCOUNT_LIST. The box shows the ACCOUNT
            ' text, while EditValue holds the matching ID that callers read back.
            pLookup.Properties.DisplayMember = "ACCOUNT"
            pLookup.Properties.ValueMember = "ID"

            pLookup.Properties.BestFitMode = BestFitMode.BestFitResizePopup

            pLookup.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pLookup.Properties.HotTrackItems = True
            pLookup.Properties.ImmediatePopup = True

            pLookup.Properties.TextEditStyle = Controls.TextEditStyles.Standard
            ' Search behaviour comes from the shared _SearchMode field, combined with
            ' case-insensitive matching set on the next line, so a typed "ab" and "AB" find the
            ' same rows.
            pLookup.Properties.SearchMode = _SearchMode
            pLookup.Properties.CaseSensitiveSearch = False
            pLookup.Properties.HeaderClickMode = HeaderClickMode.ColumnSorting
            pLookup.Properties.ShowDropDown = ShowDropDown.SingleClick
            ' AutoSearchColumnIndex counts the Columns collection from zero, hidden columns
            ' included. Index 2 is therefore the third column ACCOUNT_LIST returns, whatever its
            ' name, so reordering the procedure's output changes which column incremental search
            ' uses.
            pLookup.Properties.AutoSearchColumnIndex = 2
            pLookup.Properties.DropDownRows = 15
            pLookup.Properties.UseCtrlScroll = True
            ' Enter moves focus to the next control, so a data-entry form can be worked through
            ' from the keyboard without tabbing.
            pLookup.EnterMoveNextControl = True
        Catch ex As Exception
            MessageBox.Show("[SetAccountLookUp]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' This overload filters on account head (AcType) instead of account category and binds the
    ''' table to the checked combo rather than adding items one by one. When pMenuType is given, it
    ''' also pre-checks the default accounts found in menumaster. ACCOUNTHEAD values with no Case
    ''' keep the empty filter and return every account.
    ''' </summary>
    Public Sub SetAccountCheckedComboList(pChkedCmbLst As CheckedComboBoxEdit, pACCOUNTHEAD As ACCOUNTHEAD, pCOMPANYID As Integer, pCONN As MySqlConnection, Optional ByVal pMenuType As String = "")

        Dim ACLOOKUPSP As String = "ACCOUNT_LIST"
        Dim AcLookupTab As New DataTable

        Dim WHERE As String = ""

        Try

            Select Case pACCOUNTHEAD
                Case Is = ACCOUNTHEAD.TRADING
                    WHERE = " WHERE (MAINAC.AcType=1) "
                Case Is = ACCOUNTHEAD.PLACCOUNT
                    WHERE = " WHERE (MAINAC.AcType=2) "
                Case Is = ACCOUNTHEAD.BALANCESHEET
                    WHERE = " WHERE (MAINAC.AcType=3) "
                Case Is = ACCOUNTHEAD.TRADING_PL
                    ' TRADING_PL combines AcType 1 and AcType 2 with "or", so accounts under
                    ' either head are returned.
                    WHERE = " WHERE (MAINAC.AcType=1) or (MAINAC.AcType=2) "
            End Select

            Using daacount As New MySqlDataAdapter(ACLOOKUPSP, pCONN)
                With daacount
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = pCONN.ConnectionTimeout
                    .SelectCommand.Parameters.AddWithValue("pWHERE", WHERE)
                    .SelectCommand.Parameters.AddWithValue("pCOMPANY", pCOMPANYID)
                    .Fill(AcLookupTab)
                End With
            End Using

            ' Because the control is bound, its checked items come from the DataSource and Items
            ' is not cleared here. The visible text is the AC_CODE_ADD1_CITY column, and EditValue
            ' becomes a delimited string of the checked rows' ID values.
            pChkedCmbLst.Properties.DataSource = AcLookupTab
            pChkedCmbLst.Properties.DisplayMember = "AC_CODE_ADD1_CITY"
            pChkedCmbLst.Properties.ValueMember = "ID"
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pChkedCmbLst.EnterMoveNextControl = True

            ' A blank or all-space pMenuType skips the pre-check. Otherwise the comma list from
            ' GetDefaultAccounts is passed to SetEditValue, which checks the items with those IDs.
            ' For example, "12,40" checks the accounts whose ID is 12 and 40.
            If pMenuType.Trim.Length > 0 Then
                pChkedCmbLst.SetEditValue(GetDefaultAccounts(pMenuType, pCONN))
            End If

        Catch ex As Exception
            MessageBox.Show("[SetAccountCheckedComboList - 1]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Runs whatever SQL the caller supplies, as plain text with the default Text command type, and
    ''' binds the result. DisplayMember and ValueMember must name columns of that result set.
    ''' Items.Clear first removes any items added by hand earlier, so they do not mix with the bound
    ''' rows.
    ''' </summary>
    Public Sub SetAccountCheckedComboList(pChkedCmbLst As CheckedComboBoxEdit, DisplayMember As String, ValueMember As String, Qry As String, pCONN As MySqlConnection)
        Dim DtAccount As New DataTable
        Try

            pChkedCmbLst.Properties.Items.Clear()
            Using daacount As New MySqlDataAdapter(Qry, pCONN)
                With daacount
                    .SelectCommand.CommandTimeout = pCONN.ConnectionTimeout
                    .Fill(DtAccount)
                End With
            End Using

            pChkedCmbLst.Properties.DataSource = DtAccount
            pChkedCmbLst.Properties.DisplayMember = DisplayMember
            pChkedCmbLst.Properties.ValueMember = ValueMember
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pChkedCmbLst.EnterMoveNextControl = True


        Catch ex As Exception
            MessageBox.Show("[SetAccountCheckedComboList - 2]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Returns the AcTrnasID values of the menumaster rows whose MenuType lies in a range as a
    ''' comma list, for use with SetEditValue. pMenuType is pasted straight after "between", so it
    ''' must carry both bounds and the keyword, as in "100 and 199". Any failure returns "".
    ''' </summary>
    Private Function GetDefaultAccounts(pMenuType As String, pCONN As MySqlConnection) As String

        GetDefaultAccounts = ""

        Dim WHERE = ""
        Dim DBAC As New DataTable

        Try

            WHERE = "select AcTrnasID from menumaster where (MenuType between " & pMenuType & ");"

            Using daacount As New MySqlDataAdapter(WHERE, pCONN)
                daacount.Fill(DBAC)
            End Using

            ' Every row adds its value plus a trailing comma, duplicates included. Rows 5, 9 and 9
            ' give "5,9,9,", and a DBNull value adds only a comma, giving something like "5,,9,".
            For Each drow As DataRow In DBAC.Rows
                GetDefaultAccounts &= drow("AcTrnasID").ToString & ","
            Next

            ' The Contains test is true exactly when at least one row was appended. Mid then
            ' removes the last character, so "5,9," becomes "5,9". With no rows the result stays
            ' "", and SetEditValue("") checks nothing.
            If GetDefaultAccounts.Contains(",") Then
                GetDefaultAccounts = Mid(GetDefaultAccounts, 1, GetDefaultAccounts.Length - 1)
            End If

        Catch ex As Exception
            ' The value is reset here as well, because the loop may have appended part of a list
            ' before the exception was raised.
            GetDefaultAccounts = ""
            MessageBox.Show("[GetDefaultAccounts]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The string result does not depend on the table, so the table can be disposed even on
            ' the success path.
            DBAC.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Uses the same category-to-filter mapping as SetAccountLookUp, except that ALL sends ""
    ''' instead of a space. The result is bound to the checked combo with AC_CODE_ADD1_CITY as text
    ''' and ID as value, and the list shows 25 rows instead of 15.
    ''' </summary>
    Public Sub SetAccountCheckedComboList(pChkedCmbLst As CheckedComboBoxEdit, pACCOUNTTYPES As ACCOUNTTYPES, pCOMPANYID As Integer, pCONN As MySqlConnection, Optional MultiSelect As Boolean = True)

        Dim ACLOOKUPSP As String = "ACCOUNT_LIST"
        Dim AcLookupTab As New DataTable

        Dim WHERE As String = ""

        Try

            Select Case pACCOUNTTYPES
                Case Is = ACCOUNTTYPES.ALL
                    WHERE = ""
                Case Is = ACCOUNTTYPES.BROKER
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='BRKR') "
                Case Is = ACCOUNTTYPES.CREDITORS
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='PURC') "
                Case Is = ACCOUNTTYPES.DEBTORS
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='SALE') "
                Case Is = ACCOUNTTYPES.CASH
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='CASH') "
                Case Is = ACCOUNTTYPES.BANK
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='BANK') "
                Case Is = ACCOUNTTYPES.LOANSADVANCES
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='LADV') "
                Case Is = ACCOUNTTYPES.TDS
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='TDSA') "
                Case Is = ACCOUNTTYPES.VAT
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='VATA') "
                Case Is = ACCOUNTTYPES.OTHERS
                    WHERE = " WHERE (MAINAC.AC_TR_TYPE='OTHR') "
                Case Is = ACCOUNTTYPES.TRADINGGROUPS
                    WHERE = " WHERE (MAINAC.AcType=1) "
                Case Is = ACCOUNTTYPES.PLGROUPS
                    WHERE = " WHERE (MAINAC.AcType=2) "
                Case Is = ACCOUNTTYPES.BALANCESHEETGROUPS
                    WHERE = " WHERE (MAINAC.AcType=3) "
            End Select

            Using daacount As New MySqlDataAdapter(ACLOOKUPSP, pCONN)
                With daacount
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = pCONN.ConnectionTimeout
                    .SelectCommand.Parameters.AddWithValue("pWHERE", WHERE)
                    .SelectCommand.Parameters.AddWithValue("pCOMPANY", pCOMPANYID)
                    .Fill(AcLookupTab)
                End With
            End Using

            ' The table is bound as the data source, so checked values are the ID column and the
            ' text shown per row is AC_CODE_ADD1_CITY from ACCOUNT_LIST's result.
            pChkedCmbLst.Properties.DataSource = AcLookupTab
            pChkedCmbLst.Properties.DisplayMember = "AC_CODE_ADD1_CITY"
            pChkedCmbLst.Properties.ValueMember = "ID"
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pChkedCmbLst.Properties.DropDownRows = 25
            pChkedCmbLst.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetAccountCheckedComboList - 3]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the dyeing master as unbound items, one per row, with ID as value and mname as
    ''' caption, then sets the edit value and display options. Items is cleared first, so calling
    ''' the method again replaces the list instead of appending to it.
    ''' </summary>
    Public Sub SetDyeingMasterCheckedComboList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim DyeingMstTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()

            ' Commas separate checked values in the edit value, which is the same format as the
            ' comma lists that SetEditValue is given elsewhere in this class.
            pCheckedCmb.Properties.SeparatorChar = ","c

            SQLCMD = "select `TrnasID` as ID, mname from dyeingmstr order by `mname`;"

            Using DYEING_MASTER As New MySqlDataAdapter(SQLCMD, pCONN)
                DYEING_MASTER.Fill(DyeingMstTab)
            End Using

            For Each drow As DataRow In DyeingMstTab.Rows
                ' Items are added unchecked and enabled. CStr raises an exception on a DBNull
                ' mname; the Catch then reports it and the list keeps only the rows added before
                ' that one.
                pCheckedCmb.Properties.Items.Add(drow("ID"), CStr(drow("mname")), CheckState.Unchecked, True)
            Next

            ' The edit value is set to 0 right after loading and before the display properties
            ' below. SetStockTypeCmbList uses the same call and adds an item with value 0 for it
            ' to match.
            pCheckedCmb.SetEditValue(0)

            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.DropDownRows = 15
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            ' The tag in this dialog reads SetStockTypeCmbList, not this method's name, so a
            ' report showing that tag may have come from here.
            MessageBox.Show("[SetStockTypeCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Calls the stored procedure ITEM_LIST with the company and a sale flag, rebuilds the popup
    ''' columns from the result, hides the listed columns and binds the table with DESC1 shown and
    ''' ID as value. Unlike SetAccountLookUp, it sets no AutoSearchColumnIndex, so that property
    ''' keeps its current value.
    ''' </summary>
    Public Sub SetItemLookUp(pLookup As LookUpEdit, pCOMPANYID As Integer, IsThisSale As Boolean, pCONN As MySqlConnection, Optional BarCodeEnabled As Boolean = False)

        Dim ITLOOKUPSP As String = "ITEM_LIST"
        Dim ITLookupTab As New DataTable

        Dim WHERE As String = ""

        Dim clm As LookUpColumnInfo

        Try

            Using daacount As New MySqlDataAdapter(ITLOOKUPSP, pCONN)

                With daacount
                    .SelectCommand.CommandType = CommandType.StoredProcedure
                    .SelectCommand.CommandTimeout = pCONN.ConnectionTimeout
                    .SelectCommand.Parameters.AddWithValue("COMPANY_ID", pCOMPANYID)
                    ' IIf returns an Object, so a True IsThisSale sends 1 and False sends 0 as the
                    ' SALE_ENTRY parameter.
                    .SelectCommand.Parameters.AddWithValue("SALE_ENTRY", IIf(IsThisSale, 1, 0))
                    .Fill(ITLookupTab)
                End With


            End Using


            pLookup.Properties.Columns.Clear()

            For Each dCol As DataColumn In ITLookupTab.Columns

                clm = New LookUpColumnInfo(dCol.ColumnName)

                clm.Caption = dCol.ColumnName

                Select Case dCol.ColumnName.ToUpper
                    ' These columns are hidden from the popup but stay in the bound table, so a
                    ' form can still read VAT, rate, HSN and similar fields from the selected row.
                    Case "ID", "VATPERCENTAGE", "RATEINCVAT", "PER", "PACK", "BATCHNO", "HSNCODE", "DESC2", "ACITEMRATE", "GROUP", "AL_ID", "AL_AC_ID", "AL_DESC"
                        clm.Visible = False
                    Case Else
                        clm.Visible = True

                End Select

                pLookup.Properties.Columns.Add(clm)

            Next


            pLookup.Properties.DataSource = Nothing
            pLookup.Properties.DataSource = ITLookupTab
            ' DESC1 and ID must both be columns of ITEM_LIST's result, or the lookup cannot show
            ' text or return a value.
            pLookup.Properties.DisplayMember = "DESC1"
            pLookup.Properties.ValueMember = "ID"

            pLookup.Properties.BestFitMode = BestFitMode.BestFitResizePopup

            pLookup.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pLookup.Properties.HotTrackItems = True
            pLookup.Properties.ImmediatePopup = True

            pLookup.Properties.TextEditStyle = Controls.TextEditStyles.Standard
            pLookup.Properties.SearchMode = _SearchMode
            pLookup.Properties.CaseSensitiveSearch = False
            pLookup.Properties.HeaderClickMode = HeaderClickMode.ColumnSorting
            pLookup.Properties.ShowDropDown = ShowDropDown.SingleClick
            pLookup.Properties.DropDownRows = 15
            pLookup.Properties.UseCtrlScroll = True
            pLookup.EnterMoveNextControl = True


        Catch ex As Exception
            MessageBox.Show("[SetItemLookUp]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Fills a plain combo with upper-cased company names and selects the entry whose ID equals
    ''' DefaultCompanyID. Only names are stored as items, so callers map the selection back by index
    ''' or by name.
    ''' </summary>
    Public Sub SetCompanyCmbList(pCmbList As ComboBoxEdit, pCONN As MySqlConnection, DefaultCompanyID As Integer)

        Dim DTBLE_Item As New DataTable
        Dim SQLCMD As String = ""
        Dim SELIDX As Integer = 0
        Dim Cnt As Integer = 0

        Try

            pCmbList.Properties.Items.Clear()

            SQLCMD = "select TrnasID as ID,CoName from companymaster order by CoName;"

            Using dItems As New MySqlDataAdapter(SQLCMD, pCONN)
                dItems.Fill(DTBLE_Item)
            End Using

            ' SELIDX records the position of the match while Cnt counts rows. For rows (ID 3,
            ' ALPHA) and (ID 7, BETA) with a default of 7, SELIDX becomes 1 and BETA is selected.
            For Each drow As DataRow In DTBLE_Item.Rows
                pCmbList.Properties.Items.Add(drow("CoName").ToString.ToUpper)

                ' Val turns the ID into a number before comparing. If several rows match, the
                ' later one wins because SELIDX is overwritten; if none match, SELIDX stays 0 and
                ' the first company is selected.
                If Val(drow("ID")) = DefaultCompanyID Then
                    SELIDX = Cnt
                End If

                Cnt += 1

            Next

            pCmbList.SelectedIndex = SELIDX

            pCmbList.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCmbList.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCmbList.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCmbList.Properties.DropDownRows = 15
            pCmbList.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetCompanyCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Lists accounts whose name starts with "Dr." as upper-cased "NAME [CODE]" strings. No entry
    ''' is preselected. In MySQL's LIKE the dot is a literal character; only % and _ are wildcards.
    ''' </summary>
    Public Sub SetDoctorsComboList(pCmbList As ComboBoxEdit, pCONN As MySqlConnection)

        Dim DTBLE_Item As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCmbList.Properties.Items.Clear()

            ' MySQL's CONCAT returns NULL if any argument is NULL, so an account with a NULL
            ' accode yields DBNull, and ToString on it produces an empty item in the list.
            SQLCMD = "select concat(AcName,' [',accode,']') as aname from accountmaster where AcName like 'Dr.%' order by AcName;"

            Using dItems As New MySqlDataAdapter(SQLCMD, pCONN)
                dItems.Fill(DTBLE_Item)
            End Using

            For Each drow As DataRow In DTBLE_Item.Rows
                pCmbList.Properties.Items.Add(drow("aname").ToString.ToUpper)
            Next

            pCmbList.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCmbList.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCmbList.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCmbList.Properties.DropDownRows = 15
            pCmbList.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetDoctorsComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Offers three fixed entries with identical value and caption and reads nothing from the
    ''' database. The edit value is therefore built from the literal strings themselves.
    ''' </summary>
    Public Sub SetItemCheckedCombobox(pCheckedCmb As CheckedComboBoxEdit)
        Dim DTBLE_Item As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","c

            pCheckedCmb.Properties.Items.Add("GARMENTS", "GARMENTS", CheckState.Unchecked, True)
            pCheckedCmb.Properties.Items.Add("SUIT", "SUIT", CheckState.Unchecked, True)
            pCheckedCmb.Properties.Items.Add("SAREE", "SAREE", CheckState.Unchecked, True)

            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.DropDownRows = 15
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            ' The dialog tag reads SetStockTypeCmbList, not this method's name.
            MessageBox.Show("[SetStockTypeCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
    ''' <summary>
    ''' Loads stock types ordered by TrnasID as items valued by ID. A NONE entry with value 0 is put
    ''' in front, and the edit value is then set to 0 so that NONE is the entry aimed at.
    ''' </summary>
    Public Sub SetStockTypeCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim ItemTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()

            pCheckedCmb.Properties.SeparatorChar = ","c

            SQLCMD = "select `TrnasID` as ID,`stktypes` as STCKTYPE from stktype order by `TrnasID`;"

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(ItemTab)
            End Using

            ' The 0/NONE item comes before the table rows so that it is first in the list and
            ' gives the SetEditValue(0) call below an item to match.
            pCheckedCmb.Properties.Items.Add(0, "NONE", CheckState.Unchecked, True)
            For Each drow As DataRow In ItemTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("ID"), CStr(drow("STCKTYPE")), CheckState.Unchecked, True)
            Next

            pCheckedCmb.SetEditValue(0)

            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.DropDownRows = 15
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetStockTypeCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Only TRANSACTIONTYPE.SALEORDER builds a query. Any other mode leaves SQLCMD empty, so
    ''' nothing is fetched and the control ends up with no items. pCOMPANYID is pasted inside IN
    ''' (...), so it may hold one ID or a comma list such as "1,3".
    ''' </summary>
    Public Sub SetItemCheckedCmbList(pCheckedCmb As CheckedComboBoxEdit, pEntryMode As TRANSACTIONTYPE, pCOMPANYID As String, pCONN As MySqlConnection)

        Dim ItemTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()

            pCheckedCmb.Properties.SeparatorChar = ","c
            ' The built-in select-all entry is hidden, so users can only check items one at a
            ' time.
            pCheckedCmb.Properties.SelectAllItemVisible = False

            Select Case pEntryMode

                Case TRANSACTIONTYPE.SALEORDER

                    ' Only items that appear in ctrans rows with MENU_TYPE 200001 for the given
                    ' companies are listed. GROUP BY on the item ID turns an item used in four
                    ' such rows into one entry, and the caption is "ITEMNAME [ITCODE]".
                    SQLCMD = "SELECT itemmaster.`TRNASID` AS ID,CONCAT(itemmaster.ITEMNAME,' [', itemmaster.ITCODE , ']') AS ITEMNAME FROM itemmaster INNER JOIN ctrans ON (itemmaster.TRNASID = ctrans.ITEMCODE) AND (ctrans.`MENU_TYPE`=200001) AND (ctrans.`COMPANYID` IN (" & pCOMPANYID & ")) GROUP BY itemmaster.`TRNASID` ORDER BY itemmaster.ITEMNAME; "

                Case Else
                    'Not To DO

            End Select

            ' The adapter is skipped when no query was chosen, so an unsupported entry mode yields
            ' an empty list instead of running empty command text.
            If SQLCMD.Length > 0 Then
                Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                    daItems.Fill(ItemTab)
                End Using
            End If

            For Each drow As DataRow In ItemTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("ID"), CStr(drow("ITEMNAME")), CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.DropDownRows = 15
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetItemCheckedCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Works like the SALEORDER item list but for designs joined through ctrans.ITEM_DSGNNO_ID. An
    ''' optional ItemID narrows the list to designs used with that item. Other entry modes leave the
    ''' list empty.
    ''' </summary>
    Public Sub SetDesignCheckedCmbList(pCheckedCmb As CheckedComboBoxEdit, pEntryMode As TRANSACTIONTYPE, pCOMPANYID As String, pCONN As MySqlConnection, Optional ItemID As Integer = 0)

        Dim ItemTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()

            pCheckedCmb.Properties.SeparatorChar = ","c
            pCheckedCmb.Properties.SelectAllItemVisible = False

            Select Case pEntryMode

                Case TRANSACTIONTYPE.SALEORDER

                    ' An ItemID of 0 means no item filter. Any other value adds a clause; for
                    ' example, 25 adds "AND (ctrans.ITEMCODE IN (25))", so only designs recorded
                    ' against item 25 appear.
                    If ItemID = 0 Then
                        SQLCMD = "SELECT designmaster.`TRNASID` AS ID,designmaster.DESIGN AS DESIGN FROM designmaster INNER JOIN ctrans ON (designmaster.TRNASID = ctrans.ITEM_DSGNNO_ID) AND (ctrans.`MENU_TYPE`=200001) AND (ctrans.`COMPANYID` IN (" & pCOMPANYID & ")) GROUP BY designmaster.`TRNASID` ORDER BY designmaster.DESIGN; "
                    Else
                        SQLCMD = "SELECT designmaster.`TRNASID` AS ID,designmaster.DESIGN AS DESIGN FROM designmaster INNER JOIN ctrans ON (designmaster.TRNASID = ctrans.ITEM_DSGNNO_ID) AND (ctrans.`MENU_TYPE`=200001) AND (ctrans.`COMPANYID` IN (" & pCOMPANYID & ")) AND (ctrans.ITEMCODE IN (" & ItemID & ")) GROUP BY designmaster.`TRNASID` ORDER BY designmaster.DESIGN; "
                    End If


                Case Else
                    'Not To DO

            End Select

            If SQLCMD.Length > 0 Then
                Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                    daItems.Fill(ItemTab)
                End Using
            End If

            For Each drow As DataRow In ItemTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("ID"), CStr(drow("DESIGN")), CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.DropDownRows = 15
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetDesignCheckedCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Reads users from a usermster table in a schema whose name is DBprefix followed by
    ''' "defaultsas". For example, a prefix "x_" reads x_defaultsas.usermster. Rows whose utype
    ''' equals the fixed string in the query are left out, and names are upper-cased with uid as the
    ''' value.
    ''' </summary>
    Public Sub SetUserCheckedCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection, DBprefix As String)

        Dim ItemTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()

            pCheckedCmb.Properties.SeparatorChar = ","c

            SQLCMD = "select `uid` as ID,`uname` as USERNAME from " & DBprefix & "defaultsas.usermster where (utype<>'GARRETRA') order by USERNAME;"

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(ItemTab)
            End Using

            For Each drow As DataRow In ItemTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("ID"), drow("USERNAME").ToString.ToUpper, CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.DropDownRows = 15
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetUserCheckedCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Lists account groups with their ID as value and the upper-cased name as caption. Sorting by
    ''' AcGpType first keeps groups of the same type next to each other, and the name decides order
    ''' within a type.
    ''' </summary>
    Public Sub SetAcountGroupCheckedCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim GroupTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()

            pCheckedCmb.Properties.SeparatorChar = ","c

            SQLCMD = "select `TrnasID` as ID,`AcGpName` as GRPNAME from acgroupmaster order by AcGpType,AcGpName;"

            Using daGRP As New MySqlDataAdapter(SQLCMD, pCONN)
                daGRP.Fill(GroupTab)
            End Using

            For Each drow As DataRow In GroupTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("ID"), drow("GRPNAME").ToString.ToUpper, CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.DropDownRows = 15
            pCheckedCmb.EnterMoveNextControl = True
            pCheckedCmb.Properties.IncrementalSearch = True

        Catch ex As Exception
            MessageBox.Show("[SetAcountGroupCheckedCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same group query as SetAcountGroupCheckedCmbList but fills a plain combo with names
    ''' only, so callers get the name back and not the ID.
    ''' </summary>
    Public Sub SetACGroupCmbList(pCmbList As ComboBoxEdit, pCONN As MySqlConnection, Optional SetIndexToZero As Boolean = False)

        Dim GRP_Tab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCmbList.Properties.Items.Clear()

            SQLCMD = "select `TrnasID` as ID,`AcGpName` as GRPNAME from acgroupmaster order by AcGpType,AcGpName;"

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(GRP_Tab)
            End Using

            For Each drow As DataRow In GRP_Tab.Rows
                pCmbList.Properties.Items.Add(drow("GRPNAME").ToString.ToUpper)
            Next

            ' The first entry is selected only on request and only when there is at least one
            ' item, so an empty group table never leads to an index that is out of range.
            If SetIndexToZero Then
                If pCmbList.Properties.Items.Count > 0 Then
                    pCmbList.SelectedIndex = 0
                End If
            End If

            pCmbList.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCmbList.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCmbList.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCmbList.Properties.DropDownRows = 15
            pCmbList.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetACGroupCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a combo from a table the caller already holds, without any query. Each value in the
    ''' named column is upper-cased and trimmed. A column name not in the table raises an exception,
    ''' which the Catch reports, and DBNull values become blank entries.
    ''' </summary>
    Public Sub FillComboBoxEdit(d As DataTable, CmboBoxEdit As ComboBoxEdit, columnname As String, DisableTextEditor As Boolean)
        Try


            CmboBoxEdit.Properties.Items.Clear()

            For Each drow As DataRow In d.Rows
                CmboBoxEdit.Properties.Items.Add(drow(columnname).ToString.ToUpper.Trim)
            Next

            CmboBoxEdit.Properties.HighlightedItemStyle = HighlightStyle.Skinned

            ' DisableTextEditor limits the user to picking listed values; Standard also lets them
            ' type text that is not in the list.
            If DisableTextEditor Then
                CmboBoxEdit.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            Else
                CmboBoxEdit.Properties.TextEditStyle = Controls.TextEditStyles.Standard
            End If

            CmboBoxEdit.Properties.ShowDropDown = ShowDropDown.SingleClick
            CmboBoxEdit.Properties.DropDownRows = 15
            CmboBoxEdit.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[FillComboBoxEdit]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when at least one purchaser other than OmitPurchaseID exists. In that case
    ''' the list starts with a blank entry, so "no purchaser" can be chosen. When there are none,
    ''' the user is told to add one and the display properties are not applied.
    ''' </summary>
    Public Function SetPurchaserComboList(pCmbList As ComboBoxEdit, pCONN As MySqlConnection, OmitPurchaseID As Integer) As Boolean

        SetPurchaserComboList = False

        Dim PUR_TAB As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCmbList.Properties.Items.Clear()

            ' The omitted ID is left out on the server. For example, if purchermst holds only ID 4
            ' and OmitPurchaseID is 4, the query returns no rows and the method returns False.
            SQLCMD = "select pname from purchermst where (trnasid<>" & OmitPurchaseID & ") order by pname;"

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(PUR_TAB)
            End Using


            ' With zero rows the list stays empty after the Clear above and the function keeps its
            ' initial False.
            If PUR_TAB.Rows.Count > 0 Then

                pCmbList.Properties.Items.Add("")

                For Each drow As DataRow In PUR_TAB.Rows
                    pCmbList.Properties.Items.Add(drow("pname").ToString.ToUpper)
                Next

                pCmbList.Properties.HighlightedItemStyle = HighlightStyle.Skinned
                pCmbList.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
                pCmbList.Properties.ShowDropDown = ShowDropDown.SingleClick
                pCmbList.Properties.DropDownRows = 15
                pCmbList.EnterMoveNextControl = True
                SetPurchaserComboList = True
            Else
                XtraMessageBox.Show("There is no purchaser found! Add a purchaser in Purchaser Master.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Hand)
            End If

        Catch ex As Exception
            SetPurchaserComboList = False
            XtraMessageBox.Show("[SetPurchaserComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    ''' <summary>
    ''' Fills a plain combo with upper-cased state names. The optional first-entry selection works
    ''' the same way as in SetACGroupCmbList.
    ''' </summary>
    Public Sub SetStateComboList(pCmbList As ComboBoxEdit, pCONN As MySqlConnection, Optional SetIndexToZero As Boolean = False)

        Dim GRP_Tab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCmbList.Properties.Items.Clear()

            SQLCMD = "select StName from statemaster order by StName;"

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(GRP_Tab)
            End Using

            For Each drow As DataRow In GRP_Tab.Rows
                pCmbList.Properties.Items.Add(drow("StName").ToString.ToUpper)
            Next


            If SetIndexToZero Then
                If pCmbList.Properties.Items.Count > 0 Then
                    pCmbList.SelectedIndex = 0
                End If
            End If

            pCmbList.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCmbList.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCmbList.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCmbList.Properties.DropDownRows = 15
            pCmbList.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetStateComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Picks a menutype range set from the MENUTYPES value, then builds the checked list in a fixed
    ''' order: optional fixed entries first, then the table rows, then a trailing fixed entry for
    ''' journals. Item values are menutype numbers and captions are upper-cased "MENUDESC
    ''' [PARANTMENU]" strings.
    ''' </summary>
    Public Sub SetMenuCheckedCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection, pMENUTYPES As MENUTYPES, Optional ByVal IsAgency As Boolean = False, Optional ByVal EWay As Boolean = False)

        Dim ItemTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()

            pCheckedCmb.Properties.SeparatorChar = ","c

            Select Case pMENUTYPES
                Case MENUTYPES.ALL
                    ' As in the other queries of this method, CONCAT gives NULL when parantmenu or
                    ' menudesc is NULL, and that row's caption becomes an empty string.
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster order by `menutype`;"
                Case MENUTYPES.GREY_PURCHASE
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 1100 and 1199) or (menutype between 4101 and 4199) order by `menutype`;"
                Case MENUTYPES.BILL_TRANS_WITH_OPENIG
                    ' This set is BILL_TRANS's range list with menutype=-100 added. If menumaster
                    ' has a -100 row, the query returns it too, and the list then holds both the
                    ' fixed OPENING STOCK entry and that row, with the same value.
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype=-100) or (menutype between 100 and 199) or (menutype between 200 and 299) or (menutype between 601 and 699) or (menutype between 701 and 799) or (menutype between 801 and 899) or (menutype between 901 and 999) or (menutype between 1100 and 1199) or (menutype between 2201 and 2299) or (menutype between 2101 and 2199) or (menutype between 3200 and 3299) or (menutype between 4101 and 6199) or (menutype between 7101 and 7199) or (menutype between 8201 and 8299) or (menutype between 100001 and 100099) or (menutype between 200001 and 200099) or (menutype between 2000001 and 2000099) or (menutype between 2000201 and 2000299) order by `menutype`;"
                Case MENUTYPES.BILL_TRANS
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 100 and 199) or (menutype between 200 and 299) or (menutype between 601 and 699) or (menutype between 701 and 799) or (menutype between 801 and 899) or (menutype between 901 and 999) or (menutype between 1100 and 1199) or (menutype between 2201 and 2299) or (menutype between 2101 and 2199) or (menutype between 3200 and 3299) or (menutype between 4101 and 6199) or (menutype between 7101 and 7199) or (menutype between 8201 and 8299) or (menutype between 100001 and 100099) or (menutype between 200001 and 200099) or (menutype between 2000001 and 2000099) or (menutype between 2000201 and 2000299) order by `menutype`;"
                Case MENUTYPES.REC_PAY_TRANS
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 301 and 499) order by `menutype`;"
                Case MENUTYPES.REC_TRANS
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 401 and 499) order by `menutype`;"
                Case MENUTYPES.MILL_OUTWARDS
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 3200 and 3299) order by `menutype`;"
                Case MENUTYPES.MILL_INWARDS
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 4101 and 4199) order by `menutype`;"
                Case MENUTYPES.INWARD_OUTWARD
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 7101 and 7199) or (menutype between 101 and 199) or (menutype between 8201 and 8299) order by `menutype`;"
                Case MENUTYPES.OUTWARD_ONLY
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 8201 and 8299) order by `menutype`;"
                Case MENUTYPES.HANDWRK_OUT
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 5200 and 5299) order by `menutype`;"
                Case MENUTYPES.PURCHASEONLY
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 100 and 199) or (menutype=-100) order by `menutype`;"
                Case MENUTYPES.SALESONLY
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 200 and 299) order by `menutype`;"
                Case MENUTYPES.JOURNALS
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 501 and 599) order by `menutype`;"
                Case MENUTYPES.OUTWARD_JOB
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 3201 and 3299) or (menutype between 5201 and 5299) or (menutype between 8201 and 8299) order by menutype;"
                Case MENUTYPES.INWARD_JOB
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 4101 and 4199) or (menutype between 6101 and 6199) or (menutype between 7101 and 7199) order by menutype;"
                Case MENUTYPES.EWAY_ENABLED
                    ' Only rows with ewaygen other than '0' are returned. A NULL ewaygen is also
                    ' excluded, because comparing NULL with <> gives NULL in MySQL, which does not
                    ' pass the WHERE test.
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 201 and 299) and (ewaygen<>'0') order by `menutype`;"
                Case MENUTYPES.PAY_TRANS
                    SQLCMD = "select `menutype` as id,concat(menudesc,' [',parantmenu,']') as menu from menumaster where (menutype between 301 and 399) order by `menutype`;"
            End Select

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(ItemTab)
            End Using

            ' The fixed entry is added before the table rows, so OPENING STOCK is always first in
            ' the list for this menu set.
            If pMENUTYPES = MENUTYPES.BILL_TRANS_WITH_OPENIG Then
                pCheckedCmb.Properties.Items.Add(-100, "OPENING STOCK", CheckState.Unchecked, True)
            End If

            ' With IsAgency, a fixed entry valued 10001 is added and starts checked, so it is part
            ' of the edit value unless the user unchecks it.
            If IsAgency Then
                pCheckedCmb.Properties.Items.Add(10001, "AGENCY PURCHASE", CheckState.Checked, True)
            End If

            If pMENUTYPES = MENUTYPES.JOURNALS Then
                pCheckedCmb.Properties.Items.Add(500, "AUTO FINALIZE", CheckState.Unchecked, True)
            End If

            ' The query aliases the columns as lower-case id and menu. The DataRow indexer falls
            ' back to a case-insensitive match, so "ID" and "MENU" still find them.
            For Each drow As DataRow In ItemTab.Rows
                ' E-way menus arrive pre-checked, so the edit value lists all of them until the
                ' user unchecks some. Every other menu set starts with nothing checked.
                If pMENUTYPES = MENUTYPES.EWAY_ENABLED Then
                    pCheckedCmb.Properties.Items.Add(drow("ID"), drow("MENU").ToString.ToUpper, CheckState.Checked, True)
                Else
                    pCheckedCmb.Properties.Items.Add(drow("ID"), drow("MENU").ToString.ToUpper, CheckState.Unchecked, True)
                End If
            Next

            If pMENUTYPES = MENUTYPES.JOURNALS Then
                pCheckedCmb.Properties.Items.Add(550, "MULTIPLE JOURNAL", CheckState.Unchecked, True)
            End If

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetMenuCheckedCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The table is only a staging area, because the values have already been copied into
            ' items, so disposing it in Finally is done whether or not the fill succeeded.
            ItemTab.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Queries accountmaster directly, not through ACCOUNT_LIST, so the filters use bare column
    ''' names without an alias. An optional Condition is added to the category filter. Items are
    ''' valued by TrnasID and show "NAME [FLAT CITY]" in upper case. BeginUpdate is matched by
    ''' EndUpdate in Finally, so the item list is released even when the query fails.
    ''' </summary>
    Public Sub SetAccountCheckedCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection, pACCOUNTTYPES As ACCOUNTTYPES, Optional ByVal Condition As String = "")

        Dim AcTab As New DataTable
        Dim SQLCMD As String = ""
        Dim Where As String = ""

        Try

            pCheckedCmb.Properties.SeparatorChar = ","c
            pCheckedCmb.Properties.Items.BeginUpdate()
            pCheckedCmb.Properties.Items.Clear()

            Select Case pACCOUNTTYPES
                Case Is = ACCOUNTTYPES.ALL
                    ' For ALL the Condition is pasted on its own with no WHERE keyword added, so a
                    ' caller must pass the whole clause, such as "WHERE AcType=3". A bare
                    ' "AcType=3" would sit directly after the table name.
                    Where = "" & IIf(Condition.Trim.Length > 0, " " & Condition & " ", "")
                Case Is = ACCOUNTTYPES.BROKER
                    ' For every other category the Condition is wrapped and joined with "and".
                    ' BANK with "CityName='X'" gives " WHERE (AC_TR_TYPE='BANK')  and
                    ' (CityName='X') ".
                    Where = " WHERE (AC_TR_TYPE='BRKR') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.CREDITORS
                    Where = " WHERE (AC_TR_TYPE='PURC') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.DEBTORS
                    Where = " WHERE (AC_TR_TYPE='SALE') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.SALESMEN
                    ' SALESMEN uses the same 'SALE' code as DEBTORS, so both choices return the
                    ' same accounts.
                    Where = " WHERE (AC_TR_TYPE='SALE') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.CASH
                    Where = " WHERE (AC_TR_TYPE='CASH') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.BANK
                    Where = " WHERE (AC_TR_TYPE='BANK') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.CASHBANK
                    ' CASHBANK accepts either code, with the two conditions grouped in parentheses
                    ' so that an added Condition applies to both.
                    Where = " WHERE ((AC_TR_TYPE='CASH') or (AC_TR_TYPE='BANK')) " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.LOANSADVANCES
                    Where = " WHERE (AC_TR_TYPE='LADV') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.TDS
                    Where = " WHERE (AC_TR_TYPE='TDSA') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.VAT
                    Where = " WHERE (AC_TR_TYPE='VATA') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.OTHERS
                    Where = " WHERE (AC_TR_TYPE='OTHR') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.JOBBER
                    Where = " WHERE (AC_TR_TYPE='JOBR') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.TRADINGGROUPS
                    Where = " WHERE (AcType=1) " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.TRADING_PLGROUPS
                    Where = " WHERE (AcType=1 or AcType=2) " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.PLGROUPS
                    Where = " WHERE (AcType=2) " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.BALANCESHEETGROUPS
                    Where = " WHERE (AcType=3) " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.DOCTORS
                    Where = " WHERE (AC_TR_TYPE='DOCT') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
                Case Is = ACCOUNTTYPES.DIAGNOSIS
                    Where = " WHERE (AC_TR_TYPE='DIGN') " & IIf(Condition.Trim.Length > 0, " and (" & Condition & ") ", "")
            End Select

            ' An empty filter adds nothing between the table name and ORDER BY. CONCAT returns
            ' NULL if AcName, AcFlatNo or CityName is NULL, and that account's caption is then
            ' empty.
            SQLCMD = "select TrnasID as ID, concat(AcName,' [',AcFlatNo,' ',CityName,']') as ACCOUNT from accountmaster " & IIf(Where.Trim.Length = 0, "", Where) & " order by AcName;"

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(AcTab)
            End Using

            For Each drow As DataRow In AcTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("ID"), drow("ACCOUNT").ToString.ToUpper, CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetAccountCheckedCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            pCheckedCmb.Properties.Items.EndUpdate()
            AcTab.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads catalogue entries as unbound items valued by TrnasID with upper-cased captions. The
    ''' BeginUpdate/EndUpdate pairing in Finally matches SetAccountCheckedCmbList.
    ''' </summary>
    Public Sub SetCatalogueComboBox(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim CatTab As New DataTable
        Dim SQLCMD As String = ""
        Dim Where As String = ""

        Try

            pCheckedCmb.Properties.SeparatorChar = ","c
            pCheckedCmb.Properties.Items.BeginUpdate()
            pCheckedCmb.Properties.Items.Clear()

            SQLCMD = "select TrnasID as ID, CAT from catlog order by CAT;"

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(CatTab)
            End Using

            For Each drow As DataRow In CatTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("ID"), drow("CAT").ToString.ToUpper, CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetCatalogueComboBox]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            pCheckedCmb.Properties.Items.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Loads menu descriptions into a plain combo and keeps the full rows in DTBLE_MENU, so that
    ''' GetMenuData can later return the accounts, template and option flags behind the selected
    ''' text. The query limits menutype to seven bands between 101 and 799 and, when parantMenu is
    ''' not blank, also to that parent menu.
    ''' </summary>
    Public Sub SetMenuComboList(pCmbEdit As ComboBoxEdit, parantMenu As String, pCONN As MySqlConnection)

        Dim DBMenu As String = ""
        Dim compItems As DevExpress.XtraEditors.Controls.ComboBoxItemCollection = pCmbEdit.Properties.Items

        Try

            ' Reset clears both the rows and the columns of the shared table. A previous fill's
            ' data and schema are discarded before the new query defines them again.
            DTBLE_MENU.Reset()
            compItems.BeginUpdate()
            compItems.Clear()

            ' Each of the two LEFT JOINs to accountmaster uses IFNULL to turn a missing account
            ' into ID 0 and name one space. A menu with no linked or reference account therefore
            ' still appears, with non-null values that GetMenuData callers can read without DBNull
            ' checks.
            DBMenu = "SELECT ifnull(ACCOUNT.TrnasID,0) AS AC_ID,ifnull(ACCOUNT.AcName,space(1)) AS AC_NAME,IFNULL(REF_AC.TrnasID, 0) AS REF_ID, IFNULL(REF_AC.AcName, SPACE(1)) AS REF_NAME," & _
                            "menumaster.MenuType AS MNU_TYPE,menumaster.MenuDesc AS MNU_DESC, menumaster.TemplateID AS EPT_ID,menumaster.taka_wise AS TKAWISE,menumaster.designwise AS DSGWISE," & _
                            " menumaster.shortentry AS SHRTENTRY,menumaster.ParantMenu FROM menumaster LEFT JOIN accountmaster ACCOUNT ON (menumaster.AcTrnasID = ACCOUNT.TrnasID)" & _
                            " LEFT JOIN accountmaster REF_AC ON (menumaster.ref_account = REF_AC.TrnasID) WHERE ((menutype BETWEEN 101 AND 199) OR (menutype BETWEEN 201 AND 299) OR (menutype BETWEEN 301 AND 399) OR (menutype BETWEEN 401 AND 499) OR" & _
                            " (menutype BETWEEN 501 AND 599) OR (menutype BETWEEN 601 AND 699) OR (menutype BETWEEN 701 AND 799)) " & IIf(parantMenu.Trim.Length > 0, " AND (ParantMenu=@ParantMenu)", "") & " ORDER BY menutype;"

            Using dMENU As New MySqlDataAdapter(DBMenu, pCONN)
                ' The parameter is added in both cases. When parantMenu is blank the query has no
                ' @ParantMenu clause and simply does not use it.
                dMENU.SelectCommand.Parameters.AddWithValue("@ParantMenu", parantMenu)
                dMENU.Fill(DTBLE_MENU)
            End Using

            For Each drow As DataRow In DTBLE_MENU.Rows
                ' Captions are the MNU_DESC text exactly as stored, not upper-cased, so the
                ' selected text can be passed straight to GetMenuData.
                compItems.Add(drow("MNU_DESC"))
            Next

            ' An empty result explicitly clears the selection with -1, so no stale text from a
            ' previous fill stays shown.
            If DTBLE_MENU.Rows.Count > 0 Then
                pCmbEdit.SelectedIndex = 0
            Else
                pCmbEdit.SelectedIndex = -1
            End If

            pCmbEdit.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCmbEdit.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCmbEdit.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCmbEdit.Properties.DropDownRows = 15
            pCmbEdit.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetMenuComboList 01]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' EndUpdate in Finally matches the BeginUpdate before the Try, so the item collection
            ' leaves update mode even when the query throws.
            compItems.EndUpdate()
        End Try

    End Sub

    ''' <summary>
    ''' Default property, so callers can write bindings(parent, desc) to get the cached menu rows
    ''' for a parent menu and description. Single quotes are doubled for the DataTable.Select
    ''' expression; a description O'NEIL becomes 'O''NEIL'. Select compares strings
    ''' case-insensitively by default. It returns an empty array when nothing matches. Before
    ''' SetMenuComboList has filled the table there is no ParantMenu column, and Select throws.
    ''' </summary>
    Default Public ReadOnly Property GetMenuData(parantMenu As String, menuDesc As String) As DataRow()
        Get
            Return DTBLE_MENU.Select("ParantMenu='" & parantMenu.Replace("'", "''") & "' AND MNU_DESC='" & menuDesc.Replace("'", "''") & "'")
        End Get
    End Property

    ''' <summary>
    ''' Lists items valued by TRNASID. When IGroups is given, only items whose subgrpid is in that
    ''' comma list are shown. BeginUpdate here is on Properties rather than on Items, and the
    ''' matching EndUpdate is in Finally.
    ''' </summary>
    Public Sub SetItemCheckedCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection, Optional IGroups As String = "")

        Dim ItemTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.SeparatorChar = ","c
            pCheckedCmb.Properties.BeginUpdate()
            pCheckedCmb.Properties.Items.Clear()

            If IGroups.Trim.Length > 0 Then
                ' IGroups is pasted inside IN (...), so "4,7" keeps items of subgroups 4 and 7. A
                ' single ID works as well.
                SQLCMD = "select `TRNASID` as ID,`ITEMNAME` as ITEM from itemmaster where (subgrpid in (" & IGroups & ")) order by `ITEMNAME`;"
            Else
                SQLCMD = "select `TRNASID` as ID,`ITEMNAME` as ITEM from itemmaster order by `ITEMNAME`;"
            End If

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(ItemTab)
            End Using

            For Each drow As DataRow In ItemTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("ID"), CStr(drow("ITEM")), CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True


        Catch ex As Exception
            MessageBox.Show("[SetItemCheckedCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            pCheckedCmb.Properties.EndUpdate()
        End Try
    End Sub


    ''' <summary>
    ''' Loads colours from colormst as unbound items valued by TRNASID. Items is cleared first, and
    ''' a DBNull colour name stops the fill through the CStr exception.
    ''' </summary>
    Public Sub SetColourCheckedCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim ItemTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()

            pCheckedCmb.Properties.SeparatorChar = ","c

            SQLCMD = "select `TRNASID` as ID,`color` as ITEM from colormst order by `ITEM`;"

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(ItemTab)
            End Using

            For Each drow As DataRow In ItemTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("ID"), CStr(drow("ITEM")), CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetColourCheckedCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Offers the distinct, non-blank GPNAME values of itemmaster. This Items.Add overload takes no
    ''' separate caption, so the group name is both the value and the visible text.
    ''' </summary>
    Public Sub SetItemgGroupMaster(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim ItemTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()

            pCheckedCmb.Properties.SeparatorChar = ","c

            ' length(trim(...))>0 drops blank names and also NULLs, because the length of NULL is
            ' NULL and fails the comparison.
            SQLCMD = "select distinct GPNAME from itemmaster where length(trim(GPNAME))>0 order by `GPNAME`;"

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(ItemTab)
            End Using

            For Each drow As DataRow In ItemTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("GPNAME"), CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetItemgGroupMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Collects the distinct salesman names that appear on bills, with each name as its own value.
    ''' DISTINCT treats all NULLs as one value, so at most one NULL entry can appear.
    ''' </summary>
    Public Sub SetBillSalesManMaster(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim ItemTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()

            pCheckedCmb.Properties.SeparatorChar = ","c

            SQLCMD = "select distinct salesman from billmaster order by `salesman`;"

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(ItemTab)
            End Using

            For Each drow As DataRow In ItemTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("salesman"), CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetBillSalesManMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike SetItemgGroupMaster, this query does not filter out blank or NULL GPNAME. NULL sorts
    ''' first in ascending MySQL order, so a NULL group makes CStr throw on the first row, and the
    ''' list stays empty apart from the reported error.
    ''' </summary>
    Public Sub SetItemGroupCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim ItemTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()

            pCheckedCmb.Properties.SeparatorChar = ","c

            SQLCMD = "Select DISTINCT GPNAME from itemmaster order by `GPNAME`;"

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(ItemTab)
            End Using

            For Each drow As DataRow In ItemTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("GPNAME"), CStr(drow("GPNAME")), CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetItemGroupCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Loads item subgroups from subitemgrp as unbound items valued by TrnasID, with GPNAME as
    ''' caption.
    ''' </summary>
    Public Sub SetItemSubGroupCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim ItemTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()

            pCheckedCmb.Properties.SeparatorChar = ","c

            SQLCMD = "Select TrnasID, GPNAME from subitemgrp order by `GPNAME`;"

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(ItemTab)
            End Using

            For Each drow As DataRow In ItemTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("TrnasID"), CStr(drow("GPNAME")), CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetItemSubGroupCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Lists sizes valued by TrnasID. When GPID is given, only sizes whose GPID is in that comma
    ''' list are shown; for example, "2,5" keeps sizes of groups 2 and 5.
    ''' </summary>
    Public Sub SetItemSizeCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection, Optional GPID As String = "")

        Dim ItemSizeTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()

            pCheckedCmb.Properties.SeparatorChar = ","c

            If GPID.Trim.Length > 0 Then
                SQLCMD = "Select TrnasID, SIZE from sizemst WHERE GPID IN (" & GPID & ") order by `SIZE`;"
            Else
                SQLCMD = "Select TrnasID, SIZE from sizemst order by `SIZE`;"
            End If

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(ItemSizeTab)
            End Using

            For Each drow As DataRow In ItemSizeTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("TrnasID"), CStr(drow("SIZE")), CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetItemSizeCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Lists every design in designmaster, with no company, item or entry-mode filter, unlike the
    ''' other SetDesignCheckedCmbList overload.
    ''' </summary>
    Public Sub SetDesignCheckedCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim ItemTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()

            pCheckedCmb.Properties.SeparatorChar = ","c

            SQLCMD = "select `TRNASID` as ID,`DESIGN` from designmaster order by `DESIGN`;"

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(ItemTab)
            End Using

            For Each drow As DataRow In ItemTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("ID"), CStr(drow("DESIGN")), CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True


        Catch ex As Exception
            MessageBox.Show("[SetDesignCheckedCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Loads hastemaster as unbound items with TRNASID as value and HasteDesc as caption.
    ''' </summary>
    Public Sub SetHateCheckedCmbList(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim ItemTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()

            pCheckedCmb.Properties.SeparatorChar = ","c


            SQLCMD = "select `TRNASID` as ID,`HasteDesc` from hastemaster order by `HasteDesc`;"

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(ItemTab)
            End Using

            For Each drow As DataRow In ItemTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("ID"), CStr(drow("HasteDesc")), CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True


        Catch ex As Exception
            MessageBox.Show("[SetHateCheckedCmbList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a plain combo with distinct HasteDesc values, using GROUP BY to collapse duplicates,
    ''' and selects the first. The Standard text style lets the user type a description that is not
    ''' in the list.
    ''' </summary>
    Public Sub SetHateComboList(pCmbEdit As ComboBoxEdit, pCONN As MySqlConnection)

        Dim DBMenu As String = ""
        Dim DTBLE As New DataTable

        Try

            DBMenu = "select hastedesc from hastemaster group by hastedesc order by hastedesc;"

            With pCmbEdit
                .Properties.Items.Clear()
                .Properties.BeginUpdate()

                Using dMENU As New MySqlDataAdapter(DBMenu, pCONN)
                    dMENU.Fill(DTBLE)
                End Using

                For Each drow As DataRow In DTBLE.Rows
                    .Properties.Items.Add(drow("hastedesc"))
                Next
            End With


            ' The first entry is selected without checking the count first; with an empty
            ' hastemaster the list has nothing to select.
            pCmbEdit.SelectedIndex = 0
            pCmbEdit.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCmbEdit.Properties.TextEditStyle = Controls.TextEditStyles.Standard
            pCmbEdit.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCmbEdit.Properties.DropDownRows = 15
            pCmbEdit.EnterMoveNextControl = True


        Catch ex As Exception
            MessageBox.Show("[SetHateComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' EndUpdate in Finally balances the BeginUpdate above on every path, and the table is
            ' disposed since the values now live in the items.
            pCmbEdit.Properties.EndUpdate()
            DTBLE.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads one saved setting of a report form from defaultsas.rep_master. The column is chosen by
    ''' the SAVEDITEMS value and the row by pRepfrmid. The result is trimmed, and it is "" when the
    ''' row is missing, the column is NULL, or an error occurs. Unlike the adapter-based methods,
    ''' ExecuteReader requires pCONN to be open already.
    ''' </summary>
    Public Function GetSavedValues(pRepfrmid As Integer, pCONN As MySqlConnection, pSAVEDITEMS As SAVEDITEMS) As String

        GetSavedValues = ""

        Dim READER As MySqlDataReader = Nothing
        Dim qry As String = ""

        Try

            Select Case pSAVEDITEMS
                Case Is = SAVEDITEMS.BOOK
                    qry = "SELECT BOOK FROM defaultsas.rep_master WHERE (TrnasID=" & pRepfrmid & ");"
                Case Is = SAVEDITEMS.GROUP1
                    qry = "SELECT GROUP_1 FROM defaultsas.rep_master WHERE (TrnasID=" & pRepfrmid & ");"
                Case Is = SAVEDITEMS.GROUP2
                    qry = "SELECT GROUP_2 FROM defaultsas.rep_master WHERE (TrnasID=" & pRepfrmid & ");"
                Case Is = SAVEDITEMS.GROUP3
                    qry = "SELECT GROUP_3 FROM defaultsas.rep_master WHERE (TrnasID=" & pRepfrmid & ");"
                Case Is = SAVEDITEMS.SUMMARY
                    qry = "SELECT SUMMARY FROM defaultsas.rep_master WHERE (TrnasID=" & pRepfrmid & ");"
                Case Is = SAVEDITEMS.REC_TYPE
                    qry = "SELECT REC_TYPE FROM defaultsas.rep_master WHERE (TrnasID=" & pRepfrmid & ");"
            End Select

            Using cmd As New MySqlCommand(qry, pCONN)
                READER = cmd.ExecuteReader()
                ' Every returned row is read and each non-null value overwrites the last, so if
                ' several rows matched, the last non-null one would be returned.
                While READER.Read()
                    If Not READER.IsDBNull(0) Then
                        GetSavedValues = READER.GetString(0).Trim
                    End If
                End While
            End Using

        Catch ex As Exception
            GetSavedValues = ""
            MessageBox.Show("[GetSavedValues]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The reader is closed in Finally, because the Using block disposes only the command.
            ' An open reader would keep the connection busy for later queries.
            If Not IsNothing(READER) Then
                READER.Close()
            End If
        End Try
    End Function

    ''' <summary>
    ''' Shows the accounts that other accounts name as their group through AcGrpID, one row per
    ''' group account, with code, address, phone and broker columns. The self-join excludes a pair
    ''' in which the group account points back to the member; an account whose AcGrpID is its own
    ''' TrnasID only appears if some other account points to it.
    ''' </summary>
    Public Sub SetPartyGroupLookUp(pLookup As LookUpEdit, pCONN As MySqlConnection)
        Dim AcTab As New DataTable
        Dim SQLCMD As String = ""

        Try


            ' GROUP BY ID turns a group with, say, five member accounts into one row. The broker
            ' is joined as an outer join, so an account without a broker shows a single space
            ' instead of disappearing.
            SQLCMD = "SELECT MAINAC.TrnasID AS ID,MAINAC.`accode` AS CODE,MAINAC.AcName AS ACCOUNT,MAINAC.AcFlatNo AS ADD1,MAINAC.AcStreetRd AS ADD2,MAINAC.CityName AS CITY, " & _
            " TRIM(CONCAT(MAINAC.AcPhone,SPACE(1),MAINAC.mobile)) AS PHONE,IFNULL(CONCAT(BROKER.`AcName`,'[', BROKER.`accode` ,']'),SPACE(1)) AS BROKER" & _
            " FROM accountmaster MAINAC INNER JOIN accountmaster PARTYGROUP ON (MAINAC.TrnasID = PARTYGROUP.AcGrpID) AND (MAINAC.AcGrpID <> PARTYGROUP.TrnasID) LEFT OUTER JOIN `accountmaster` BROKER ON (MAINAC.AcBrokerCode = BROKER.TrnasID) GROUP BY ID ORDER BY ACCOUNT;"


            Using da As New MySqlDataAdapter(SQLCMD, pCONN)
                da.Fill(AcTab)
            End Using

            pLookup.Properties.Columns.Clear()

            For Each dCol As DataColumn In AcTab.Columns
                Dim LKCOL As New LookUpColumnInfo(dCol.ColumnName)
                LKCOL.Caption = dCol.ColumnName

                Select Case dCol.ColumnName.ToUpper
                    ' Of this query's columns (ID, CODE, ACCOUNT, ADD1, ADD2, CITY, PHONE,
                    ' BROKER), only ID matches the hidden list. The other names are shared with
                    ' the account lookup's list.
                    Case "ID", "SMS", "PERC", "INT_DEP_PERC", "LEVELS", "PACKRATE"
                        LKCOL.Visible = False
                    Case Else
                        LKCOL.Visible = True
                End Select

                pLookup.Properties.Columns.Add(LKCOL)
            Next

            pLookup.Properties.DataSource = Nothing
            pLookup.Properties.DataSource = AcTab
            pLookup.Properties.DisplayMember = "ACCOUNT"
            pLookup.Properties.ValueMember = "ID"

            pLookup.Properties.BestFitMode = BestFitMode.BestFitResizePopup

            pLookup.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pLookup.Properties.HotTrackItems = True
            pLookup.Properties.ImmediatePopup = True

            pLookup.Properties.TextEditStyle = Controls.TextEditStyles.Standard
            pLookup.Properties.SearchMode = _SearchMode
            pLookup.Properties.CaseSensitiveSearch = False
            ' Clicking a column header here switches incremental search to that column, whereas
            ' the account and sales-man lookups sort by the clicked column.
            pLookup.Properties.HeaderClickMode = HeaderClickMode.AutoSearch
            pLookup.Properties.ShowDropDown = ShowDropDown.SingleClick
            ' Index 2 counts the hidden ID column, so with ID, CODE, ACCOUNT it points at ACCOUNT,
            ' the name column that is also displayed.
            pLookup.Properties.AutoSearchColumnIndex = 2
            pLookup.Properties.DropDownRows = 15
            pLookup.Properties.UseCtrlScroll = True
            pLookup.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetPartyGroupLookUp]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Chooses a small master table by MISCMASTERS and binds it to a lookup with ID as value,
    ''' showing the column named in SHOWMEMBER. The edit value is reset to 0 before the new rows are
    ''' bound.
    ''' </summary>
    Public Sub SetMiscMasterLookUp(pLookup As LookUpEdit, pMISCMASTERS As MISCMASTERS, pCONN As MySqlConnection)

        Dim AcTab As New DataTable
        Dim SQLCMD As String = ""
        Dim SHOWMEMBER As String = ""

        Try

            ' Resetting EditValue first means a value selected against the previous data source
            ' does not carry over to the new one.
            pLookup.EditValue = 0

            Select Case pMISCMASTERS
                Case Is = MISCMASTERS.HASTE
                    SHOWMEMBER = "HASTE"
                    SQLCMD = "SELECT TrnasID AS ID,HasteDesc AS HASTE FROM hastemaster ORDER BY HasteDesc;"
                Case Is = MISCMASTERS.TRANSPORTER
                    SHOWMEMBER = "TRANSPORT"
                    SQLCMD = "SELECT TrnasID AS ID,TrnsName AS TRANSPORT,TrnsPhone AS PHONE FROM transportermaster ORDER BY TrnsName;"
                Case Is = MISCMASTERS.CITY
                    SHOWMEMBER = "CITY"
                    SQLCMD = "SELECT TrnasID AS ID,CityName AS CITY FROM citymaster ORDER BY CityName;"
                Case Is = MISCMASTERS.AREA
                    SHOWMEMBER = "AREA"
                    SQLCMD = "SELECT TrnasID AS ID,AreaName AS AREA FROM areamaster ORDER BY AreaName;"
                Case Is = MISCMASTERS.STATE
                    SHOWMEMBER = "STATE"
                    SQLCMD = "SELECT TrnasID AS ID,StName AS STATE FROM statemaster ORDER BY StName;"
                Case Is = MISCMASTERS.ITEMS
                    SHOWMEMBER = "ITEMNAME"
                    SQLCMD = "SELECT TRNASID AS ID,ITEMNAME FROM itemmaster ORDER BY ITEMNAME;"
                Case Is = MISCMASTERS.ITEM_GROUPS
                    SHOWMEMBER = "GPNAME"
                    ' Item groups have no numeric key, so GPNAME is returned twice, once as ID and
                    ' once under its own name. EditValue is therefore the group name text.
                    SQLCMD = "SELECT DISTINCT GPNAME AS ID, `GPNAME` FROM ITEMMASTER ORDER BY GPNAME;"
                Case Is = MISCMASTERS.DESIGNS

                Case Is = MISCMASTERS.COLOUR

            End Select


            Using da As New MySqlDataAdapter(SQLCMD, pCONN)
                da.Fill(AcTab)
            End Using

            pLookup.Properties.Columns.Clear()

            For Each dCol As DataColumn In AcTab.Columns
                Dim LKCOL As New LookUpColumnInfo(dCol.ColumnName)
                LKCOL.Caption = dCol.ColumnName

                ' Each query puts ID first and the display column second. Hiding ID leaves the
                ' name visible, and AutoSearchColumnIndex 1 below points at it; for transporters
                ' it is TRANSPORT, with PHONE third.
                Select Case dCol.ColumnName.ToUpper
                    Case "ID"
                        LKCOL.Visible = False
                    Case Else
                        LKCOL.Visible = True
                End Select

                pLookup.Properties.Columns.Add(LKCOL)
            Next

            pLookup.Properties.DataSource = Nothing
            pLookup.Properties.DataSource = AcTab
            pLookup.Properties.DisplayMember = SHOWMEMBER
            pLookup.Properties.ValueMember = "ID"

            pLookup.Properties.BestFitMode = BestFitMode.BestFitResizePopup

            pLookup.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pLookup.Properties.HotTrackItems = True
            pLookup.Properties.ImmediatePopup = True

            pLookup.Properties.TextEditStyle = Controls.TextEditStyles.Standard
            pLookup.Properties.SearchMode = _SearchMode
            pLookup.Properties.CaseSensitiveSearch = False
            pLookup.Properties.HeaderClickMode = HeaderClickMode.AutoSearch
            pLookup.Properties.ShowDropDown = ShowDropDown.SingleClick
            pLookup.Properties.AutoSearchColumnIndex = 1
            pLookup.Properties.DropDownRows = 15
            pLookup.Properties.UseCtrlScroll = True
            pLookup.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetMiscMasterLookUp]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the city table to a checked combo: the checked values are TrnasID and the text is
    ''' CityName. Since it is bound, no Items are cleared or added.
    ''' </summary>
    Public Sub SetCityCheckedComboList(pChkedCmbLst As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim CITY_Tab As New DataTable
        Dim SQLCMD As String = ""

        Try

            SQLCMD = "select TrnasID, CityName from citymaster order by CityName;"

            Using dCITY As New MySqlDataAdapter(SQLCMD, pCONN)
                dCITY.Fill(CITY_Tab)
            End Using

            pChkedCmbLst.Properties.DataSource = CITY_Tab
            pChkedCmbLst.Properties.DisplayMember = "CityName"
            pChkedCmbLst.Properties.ValueMember = "TrnasID"
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pChkedCmbLst.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pChkedCmbLst.Properties.ShowDropDown = ShowDropDown.SingleClick
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.DropDownRows = 15
            pChkedCmbLst.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetCityCheckedComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Fills a plain combo with distinct city names, using GROUP BY to collapse duplicates, and
    ''' selects the first. The Standard text style allows typing a city not in the list.
    ''' </summary>
    Public Sub SetCityComboList(pCmbEdit As ComboBoxEdit, pCONN As MySqlConnection)
        Dim DBMenu As String = ""
        Dim DTBLE As New DataTable

        Try

            DBMenu = "select cityname from citymaster group by cityname order by cityname;"

            With pCmbEdit
                .Properties.Items.Clear()
                .Properties.BeginUpdate()

                Using dMENU As New MySqlDataAdapter(DBMenu, pCONN)
                    dMENU.Fill(DTBLE)
                End Using

                For Each drow As DataRow In DTBLE.Rows
                    .Properties.Items.Add(drow("cityname"))
                Next
            End With

            pCmbEdit.SelectedIndex = 0
            pCmbEdit.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCmbEdit.Properties.TextEditStyle = Controls.TextEditStyles.Standard
            pCmbEdit.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCmbEdit.Properties.DropDownRows = 15
            pCmbEdit.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetCityComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            pCmbEdit.Properties.EndUpdate()
            DTBLE.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as SetCityCheckedComboList, with areamaster: checked values are TrnasID and the
    ''' text is AreaName.
    ''' </summary>
    Public Sub SetAreaCheckedComboList(pChkedCmbLst As CheckedComboBoxEdit, pCONN As MySqlConnection)
        Dim AREA_Tab As New DataTable
        Dim SQLCMD As String = ""

        Try

            SQLCMD = "select TrnasID, AreaName from areamaster order by AreaName;"

            Using dCITY As New MySqlDataAdapter(SQLCMD, pCONN)
                dCITY.Fill(AREA_Tab)
            End Using

            pChkedCmbLst.Properties.DataSource = AREA_Tab
            pChkedCmbLst.Properties.DisplayMember = "AreaName"
            pChkedCmbLst.Properties.ValueMember = "TrnasID"
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pChkedCmbLst.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pChkedCmbLst.Properties.ShowDropDown = ShowDropDown.SingleClick
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.DropDownRows = 15
            pChkedCmbLst.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetAreaCheckedComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Same pattern as SetCityComboList, with distinct area names and the first one preselected.
    ''' </summary>
    Public Sub SetAreaComboList(pCmbEdit As ComboBoxEdit, pCONN As MySqlConnection)

        Dim DBMenu As String = ""
        Dim DTBLE As New DataTable

        Try

            DBMenu = "select areaname from areamaster group by areaname order by areaname;"

            With pCmbEdit
                .Properties.Items.Clear()
                .Properties.BeginUpdate()

                Using dMENU As New MySqlDataAdapter(DBMenu, pCONN)
                    dMENU.Fill(DTBLE)
                End Using

                For Each drow As DataRow In DTBLE.Rows
                    .Properties.Items.Add(drow("areaname"))
                Next
            End With

            pCmbEdit.SelectedIndex = 0
            pCmbEdit.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCmbEdit.Properties.TextEditStyle = Controls.TextEditStyles.Standard
            pCmbEdit.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCmbEdit.Properties.DropDownRows = 15
            pCmbEdit.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetAreaComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            pCmbEdit.Properties.EndUpdate()
            DTBLE.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Binds the distinct person names from recdtrn_ag, with the name as both text and value, so
    ''' the edit value is a list of names rather than IDs.
    ''' </summary>
    Public Sub SetAgencyDDLRPersonCmboList(pChkedCmbLst As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim AgencyDDLRPerson_Tab As New DataTable
        Dim SQLCMD As String = ""

        Try

            SQLCMD = "select person from recdtrn_ag group by person order by person;"

            Using dAgencyDDLRPerson As New MySqlDataAdapter(SQLCMD, pCONN)
                dAgencyDDLRPerson.Fill(AgencyDDLRPerson_Tab)
            End Using

            pChkedCmbLst.Properties.DataSource = AgencyDDLRPerson_Tab
            pChkedCmbLst.Properties.DisplayMember = "person"
            pChkedCmbLst.Properties.ValueMember = "person"
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pChkedCmbLst.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pChkedCmbLst.Properties.ShowDropDown = ShowDropDown.SingleClick
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.DropDownRows = 15
            pChkedCmbLst.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetAgencyDDLRPersonCmboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Binds states to a checked combo valued by TrnasID. With GSTModel, the text becomes
    ''' "ST_CODE-StName" and states with a blank name are dropped.
    ''' </summary>
    Public Sub SetStateCheckedComboList(pChkedCmbLst As CheckedComboBoxEdit, pCONN As MySqlConnection, Optional GSTModel As Boolean = False)

        Dim State_Tab As New DataTable
        Dim SQLCMD As String = ""

        Try

            If GSTModel Then
                ' WHERE tests the table's StName column, but ORDER BY resolves StName to the
                ' select-list alias first, so the GST list is ordered by the combined text, with
                ' the code first. "07-X" comes before "24-A".
                SQLCMD = "select TrnasID, concat(ST_CODE,'-',StName) as StName from statemaster where (StName<>'') order by StName;"
            Else
                SQLCMD = "select TrnasID, StName from statemaster order by StName;"
            End If


            Using dCITY As New MySqlDataAdapter(SQLCMD, pCONN)
                dCITY.Fill(State_Tab)
            End Using

            pChkedCmbLst.Properties.DataSource = State_Tab
            pChkedCmbLst.Properties.DisplayMember = "StName"
            pChkedCmbLst.Properties.ValueMember = "TrnasID"
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pChkedCmbLst.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.ShowDropDown = ShowDropDown.SingleClick
            pChkedCmbLst.Properties.DropDownRows = 15
            pChkedCmbLst.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetStateCheckedComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the salesman master with SNAME as text and TrnasID as value, so the checked values are
    ''' numeric IDs.
    ''' </summary>
    Public Sub SetSalesManCheckedComboListMaster(pChkedCmbLst As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim SALESMAN_Tab As New DataTable
        Dim SQLCMD As String = ""

        Try

            SQLCMD = "select TrnasID, SNAME from salesman order by SNAME;"

            Using dsalesman As New MySqlDataAdapter(SQLCMD, pCONN)
                dsalesman.Fill(SALESMAN_Tab)
            End Using

            pChkedCmbLst.Properties.DataSource = SALESMAN_Tab
            pChkedCmbLst.Properties.DisplayMember = "SNAME"
            pChkedCmbLst.Properties.ValueMember = "TrnasID"
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pChkedCmbLst.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pChkedCmbLst.Properties.ShowDropDown = ShowDropDown.SingleClick
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.DropDownRows = 15
            pChkedCmbLst.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetSalesManCheckedComboListMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike SetSalesManCheckedComboListMaster, names here come from billmaster and serve as their
    ''' own values. DISTINCT on the upper-cased expression merges spellings that differ only in
    ''' case.
    ''' </summary>
    Public Sub SetSalesManCheckedComboList(pChkedCmbLst As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim SALESMAN_Tab As New DataTable
        Dim SQLCMD As String = ""

        Try

            SQLCMD = "select DISTINCT upper(billmaster.salesman) as salesman from billmaster order by salesman;"

            Using dsalesman As New MySqlDataAdapter(SQLCMD, pCONN)
                dsalesman.Fill(SALESMAN_Tab)
            End Using

            pChkedCmbLst.Properties.DataSource = SALESMAN_Tab
            pChkedCmbLst.Properties.DisplayMember = "salesman"
            pChkedCmbLst.Properties.ValueMember = "salesman"
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pChkedCmbLst.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pChkedCmbLst.Properties.ShowDropDown = ShowDropDown.SingleClick
            pChkedCmbLst.Properties.SynchronizeEditValueWithCheckedItems = True
            pChkedCmbLst.Properties.DropDownRows = 15
            pChkedCmbLst.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetSalesManCheckedComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Fills a plain combo with upper-cased salesman names after a leading blank entry, so "no
    ''' salesman" can be chosen. The selection and display properties set by the sibling methods are
    ''' not applied here.
    ''' </summary>
    Public Sub SetSalesManComboList(pCmobList As ComboBoxEdit, pCONN As MySqlConnection)

        Dim DTBLE As New DataTable
        Dim DBMenu As String = ""

        Try

            DBMenu = "select upper(SNAME) as SNAME from salesman where (SNAME<>'') group by SNAME order by SNAME;"

            Using d As New MySqlDataAdapter(DBMenu, pCONN)
                d.Fill(DTBLE)
            End Using

            With pCmobList
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                .Properties.Items.Add("")

                For Each drow As DataRow In DTBLE.Rows
                    .Properties.Items.Add(drow("SNAME"))
                Next

                .Properties.EndUpdate()
            End With


        Catch ex As Exception
            XtraMessageBox.Show("[SetSalesManComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the transporter master with TrnsName as text and TrnasID as checked value.
    ''' </summary>
    Public Sub SetTransporterCheckedComboList(pChkedCmbLst As CheckedComboBoxEdit, pCONN As MySqlConnection)
        Dim Trns_Tab As New DataTable
        Dim SQLCMD As String = ""

        Try
            SQLCMD = "select TrnasID, TrnsName from transportermaster order by TrnsName;"

            Using dTrans As New MySqlDataAdapter(SQLCMD, pCONN)
                dTrans.Fill(Trns_Tab)
            End Using

            pChkedCmbLst.Properties.DataSource = Trns_Tab
            pChkedCmbLst.Properties.DisplayMember = "TrnsName"
            pChkedCmbLst.Properties.ValueMember = "TrnasID"
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pChkedCmbLst.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pChkedCmbLst.Properties.ShowDropDown = ShowDropDown.SingleClick
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.DropDownRows = 15
            pChkedCmbLst.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetTransporterCheckedComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub


    ''' <summary>
    ''' Fills a plain combo with distinct transporter names and selects the first. The query runs
    ''' before the items are cleared, so if it fails the control keeps its previous list.
    ''' </summary>
    Public Sub SetTransporterComboList(pCmbEdit As ComboBoxEdit, pCONN As MySqlConnection)

        Dim DBMenu As String = ""
        Dim DTBLE As New DataTable

        Try

            DBMenu = "select trnsname from transportermaster group by trnsname order by trnsname;"

            With pCmbEdit
                Using dMENU As New MySqlDataAdapter(DBMenu, pCONN)
                    dMENU.Fill(DTBLE)
                End Using

                .Properties.Items.Clear()
                .Properties.BeginUpdate()

                For Each drow As DataRow In DTBLE.Rows
                    .Properties.Items.Add(drow("trnsname"))
                Next

                .Properties.EndUpdate()
            End With


            pCmbEdit.SelectedIndex = 0
            pCmbEdit.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCmbEdit.Properties.TextEditStyle = Controls.TextEditStyles.Standard
            pCmbEdit.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCmbEdit.Properties.DropDownRows = 15
            pCmbEdit.EnterMoveNextControl = True


        Catch ex As Exception
            MessageBox.Show("[SetTransporterComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            DTBLE.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Binds the distinct courier names from postreg, with each name as both text and value.
    ''' </summary>
    Public Sub SetPostMasterCheckedCombo(pChkedCmbLst As CheckedComboBoxEdit, pCONN As MySqlConnection)
        Dim POSTREG_Tab As New DataTable
        Dim SQLCMD As String = ""

        Try
            SQLCMD = "select courier from postreg group by courier order by courier;"

            Using dTrans As New MySqlDataAdapter(SQLCMD, pCONN)
                dTrans.Fill(POSTREG_Tab)
            End Using

            pChkedCmbLst.Properties.DataSource = POSTREG_Tab
            pChkedCmbLst.Properties.DisplayMember = "courier"
            pChkedCmbLst.Properties.ValueMember = "courier"
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pChkedCmbLst.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pChkedCmbLst.Properties.ShowDropDown = ShowDropDown.SingleClick
            pChkedCmbLst.Properties.IncrementalSearch = True
            pChkedCmbLst.Properties.DropDownRows = 15
            pChkedCmbLst.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetPostMasterCheckedCombo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a quoted, comma-separated list of the checked items' text for use in an SQL IN
    ''' clause. With SUIT and SAREE checked, the result is "'SUIT','SAREE'". It reads only the Items
    ''' collection and returns "" when nothing is checked.
    ''' </summary>
    Public Function SetCheckedComboString(pChkedCmbLst As CheckedComboBoxEdit) As String

        SetCheckedComboString = ""

        Try

            With pChkedCmbLst
                For ctr As Integer = 0 To .Properties.Items.Count - 1
                    If .Properties.Items.Item(ctr).CheckState = CheckState.Checked Then
                        SetCheckedComboString &= "'" & .Properties.Items.Item(ctr).ToString & "',"
                    End If
                Next
            End With

            ' The trailing comma is removed only when something was appended; "'A','B'," becomes
            ' "'A','B'".
            If SetCheckedComboString.Trim.Length > 0 Then
                SetCheckedComboString = Mid(SetCheckedComboString, 1, SetCheckedComboString.Length - 1)
            End If

        Catch ex As Exception
            MessageBox.Show("[SetCheckedComboString]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Function

    ''' <summary>
    ''' Offers a blank entry followed by three fixed categories, with value and caption the same.
    ''' Checking the blank entry adds an empty value to the edit value.
    ''' </summary>
    Public Sub SetAgencyItemCheckedCombo(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim ItemTab As New DataTable
        Dim SQLCMD As String = ""

        Try

            pCheckedCmb.Properties.Items.Clear()

            pCheckedCmb.Properties.SeparatorChar = ","c
            pCheckedCmb.Properties.Items.Add("", "", CheckState.Unchecked, True)
            pCheckedCmb.Properties.Items.Add("DRESS", "DRESS", CheckState.Unchecked, True)
            pCheckedCmb.Properties.Items.Add("GARMENTS", "GARMENTS", CheckState.Unchecked, True)
            pCheckedCmb.Properties.Items.Add("SAREE", "SAREE", CheckState.Unchecked, True)
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetAgencyItemCheckedCombo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the salesman master to a lookup with the ID column hidden. AutoSearchColumnIndex 1
    ''' below points at SALES_MAN, the only visible column.
    ''' </summary>
    Public Sub SetSalesManLookUp(pLookup As LookUpEdit, pCONN As MySqlConnection)
        Dim SalesTab As New DataTable
        Dim SQLCMD As String = "select TrnasID AS ID,SNAME AS `SALES_MAN` from salesman order by SNAME;"

        Try

            Using daSALES As New MySqlDataAdapter(SQLCMD, pCONN)
                daSALES.SelectCommand.CommandTimeout = pCONN.ConnectionTimeout
                daSALES.Fill(SalesTab)
            End Using

            pLookup.Properties.Columns.Clear()

            For Each dCol As DataColumn In SalesTab.Columns
                Dim LKCOL As New LookUpColumnInfo(dCol.ColumnName)
                LKCOL.Caption = dCol.ColumnName

                Select Case dCol.ColumnName.ToUpper
                    Case "ID"
                        LKCOL.Visible = False
                    Case Else
                        LKCOL.Visible = True
                End Select

                pLookup.Properties.Columns.Add(LKCOL)
            Next

            pLookup.Properties.DataSource = Nothing
            pLookup.Properties.DataSource = SalesTab
            pLookup.Properties.DisplayMember = "SALES_MAN"
            pLookup.Properties.ValueMember = "ID"

            pLookup.Properties.BestFitMode = BestFitMode.BestFitResizePopup

            pLookup.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pLookup.Properties.HotTrackItems = True
            pLookup.Properties.ImmediatePopup = True

            pLookup.Properties.TextEditStyle = Controls.TextEditStyles.Standard
            pLookup.Properties.SearchMode = _SearchMode
            pLookup.Properties.CaseSensitiveSearch = False
            pLookup.Properties.HeaderClickMode = HeaderClickMode.ColumnSorting
            pLookup.Properties.ShowDropDown = ShowDropDown.SingleClick
            pLookup.Properties.AutoSearchColumnIndex = 1
            pLookup.Properties.DropDownRows = 15
            pLookup.Properties.UseCtrlScroll = True
            pLookup.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetSalesManLookUp]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the column names of the first table in pDSet, upper-cased, after a leading NONE entry,
    ''' and selects NONE. If the set has no tables, Tables(0) throws and the dialog reports it.
    ''' </summary>
    Public Sub SetConditionComboList(pCmbEdit As ComboBoxEdit, pDSet As DataSet)

        Dim compItems As DevExpress.XtraEditors.Controls.ComboBoxItemCollection = pCmbEdit.Properties.Items
        Dim DTbl As New DataTable

        ' BeginUpdate runs before the Try, and the EndUpdate in Finally closes it on both paths.
        compItems.BeginUpdate()

        Try

            ' DTbl now refers to the caller's table, and the empty table created in the
            ' declaration is no longer used.
            DTbl = pDSet.Tables(0)
            compItems.Clear()
            compItems.Add("NONE")

            For Each dCol As DataColumn In DTbl.Columns
                compItems.Add(dCol.ColumnName.ToUpper)
            Next

            pCmbEdit.SelectedIndex = 0
            pCmbEdit.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCmbEdit.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCmbEdit.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCmbEdit.Properties.DropDownRows = 15
            pCmbEdit.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetConditionComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            compItems.EndUpdate()
            ' At this point DTbl refers to pDSet.Tables(0) when the assignment succeeded, so
            ' Dispose is called on the caller's table, not on a copy.
            DTbl.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Lists the names of the Enumerations.CostMethod values and selects the first. Enum.GetValues
    ''' returns the values sorted by their unsigned numeric magnitude, so an item's index is its
    ''' rank, not its number: for values 1 and 5, index 0 means 1. The dialog tag reads
    ''' GetLastSavedFile, not this method's name.
    ''' </summary>
    Public Sub SetValuationMethodCombo(combo As ComboBoxEdit)
        Dim Codes() As Integer = [Enum].GetValues(GetType(Enumerations.CostMethod))

        Try

            With combo.Properties
                .BeginUpdate()
                .Items.Clear()

                For Each code As Integer In Codes
                    .Items.Add(CType(code, Enumerations.CostMethod).ToString)
                Next

                .EndUpdate()
                combo.SelectedIndex = 0
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[GetLastSavedFile]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the current culture's month names, upper-cased, valued 1 to 12. MonthNames has thirteen
    ''' entries, the last of which is empty for twelve-month calendars; the blank check skips it so
    ''' the counter never reaches 13.
    ''' </summary>
    Public Sub SetMonthNameCheckedCombo(pCheckedCmb As CheckedComboBoxEdit)
        Dim month As Integer = 0
        Try
            pCheckedCmb.Properties.Items.Clear()
            pCheckedCmb.Properties.SeparatorChar = ","c
            For Each mon As String In System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.MonthNames
                If mon.Trim.Length > 0 Then
                    ' The counter rises only for non-blank names, so January gets 1 and December
                    ' gets 12, regardless of any blank entries in the array.
                    month = month + 1
                    pCheckedCmb.Properties.Items.Add(month, mon.ToUpper, CheckState.Unchecked, True)

                End If
            Next
            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True
        Catch ex As Exception
            XtraMessageBox.Show("[SetMonthNameCheckedCombo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Fills a plain combo with stock type names sorted alphabetically. SetStockTypeCmbList orders
    ''' them by TrnasID instead, so the two controls can list the same types in different orders.
    ''' </summary>
    Public Sub SetStockTypeComboList(pCmbEdit As ComboBoxEdit, pCONN As MySqlConnection)

        Dim DTBLE As New DataTable
        Dim DBMenu As String = ""

        Try

            DBMenu = "select stktypes from stktype order by stktypes;"

            With pCmbEdit
                .Properties.Items.Clear()
                .Properties.BeginUpdate()

                Using dMENU As New MySqlDataAdapter(DBMenu, pCONN)
                    dMENU.Fill(DTBLE)
                End Using

                For Each drow As DataRow In DTBLE.Rows
                    .Properties.Items.Add(drow("stktypes"))
                Next
            End With


            pCmbEdit.SelectedIndex = 0
            pCmbEdit.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCmbEdit.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCmbEdit.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCmbEdit.Properties.DropDownRows = 15
            pCmbEdit.EnterMoveNextControl = True


        Catch ex As Exception
            MessageBox.Show("[SetStockTypeComboList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            pCmbEdit.Properties.EndUpdate()
            DTBLE.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lists the MySQL schema names that start with the fixed prefix in the query, read from
    ''' information_schema, and selects the first. The account behind mysqlconn only sees the
    ''' schemas it has privileges on, so the list can differ between logins.
    ''' </summary>
    Public Sub SetRunningDatabases(combo As ComboBoxEdit, mysqlconn As MySqlConnection)

        Dim DBQRY As String = ""
        Dim DBtab As New DataTable

        Try

            DBQRY = "select SCHEMA_NAME from information_schema.SCHEMATA where (SCHEMA_NAME like 'garretra%') order by SCHEMA_NAME;"

            With combo.Properties
                .BeginUpdate()
                .Items.Clear()

                Using dDB As New MySqlDataAdapter(DBQRY, mysqlconn)
                    dDB.Fill(DBtab)
                End Using

                For Each drow As DataRow In DBtab.Rows
                    .Items.Add(drow("SCHEMA_NAME"))
                Next

                .EndUpdate()
                ' The first schema is selected after EndUpdate, so the selection is applied to the
                ' finished list.
                combo.SelectedIndex = 0
            End With


        Catch ex As Exception
            XtraMessageBox.Show("[SetRunningDatabases]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            DBtab.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads students as unbound items valued by trnasid, with upper-cased "NAME [CODE]" captions.
    ''' A NULL name or code makes CONCAT return NULL and gives an empty caption. Update mode and
    ''' table disposal are handled in Finally, as in SetAccountCheckedCmbList.
    ''' </summary>
    Public Sub SetStudentCheckedCombo(pCheckedCmb As CheckedComboBoxEdit, pCONN As MySqlConnection)

        Dim AcTab As New DataTable
        Dim SQLCMD As String = ""
        Dim Where As String = ""

        Try

            pCheckedCmb.Properties.SeparatorChar = ","c
            pCheckedCmb.Properties.Items.BeginUpdate()
            pCheckedCmb.Properties.Items.Clear()

            SQLCMD = "select trnasid as id, concat(st_name,' [',code,']') as studnt from student order by st_name;"

            Using daItems As New MySqlDataAdapter(SQLCMD, pCONN)
                daItems.Fill(AcTab)
            End Using

            For Each drow As DataRow In AcTab.Rows
                pCheckedCmb.Properties.Items.Add(drow("id"), drow("studnt").ToString.ToUpper, CheckState.Unchecked, True)
            Next

            pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
            pCheckedCmb.Properties.TextEditStyle = Controls.TextEditStyles.DisableTextEditor
            pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
            pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
            pCheckedCmb.Properties.IncrementalSearch = True
            pCheckedCmb.Properties.DropDownRows = 25
            pCheckedCmb.EnterMoveNextControl = True

        Catch ex As Exception
            MessageBox.Show("[SetStudentCheckedCombo]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            pCheckedCmb.Properties.Items.EndUpdate()
            AcTab.Dispose()
        End Try
    End Sub


End Class
