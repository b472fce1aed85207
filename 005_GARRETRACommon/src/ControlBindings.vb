' Fills DevExpress editors (checked combo boxes, a grid lookup, a lookup and plain combo boxes)
' with rows read from MySQL over the caller's open connection, then applies a common set of popup
' and keyboard settings. Each method follows the same path: it builds SQL text or a
' stored-procedure call, fills a DataTable through a MySqlDataAdapter, then loads items or binds
' the table, picks an initial selection and sets display options. Any exception is caught inside
' the method and shown in a message box headed by a bracketed tag, so callers never see it and the
' editor may be left partly set up. SetItemLookUp takes its search mode from the class member
' _SearchMode.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.DXErrorProvider
Imports DevExpress.XtraLayout
Imports DevExpress.XtraLayout.Utils
Imports DevExpress.XtraEditors.Controls
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Partial Public Class ControlBindings
	Inherits CtrlBindDispose
	''' <summary>
	''' Loads every dyeingmstr row as an unchecked item whose value is its TrnasID, sorted by mname.
	''' The item list is cleared first, so calling this again replaces the entries instead of adding
	''' duplicates.
	''' </summary>
	Public Sub SetDyeingMasterCheckedComboList(ByVal pCheckedCmb As CheckedComboBoxEdit, ByVal pCONN As MySqlConnection)
		Dim DtAcGrp As New DataTable
		Dim Sql As String = ""
		Try
			pCheckedCmb.Properties.Items.Clear()
			pCheckedCmb.Properties.SeparatorChar = ","c
			Sql = "select `TrnasID` as ID, mname from dyeingmstr order by `mname`;"
			Using DAAcGrp = New MySqlDataAdapter(Sql, pCONN)
				DAAcGrp.Fill(DtAcGrp)
			End Using
			For Each Row As DataRow In DtAcGrp.Rows
				' The fourth argument, True, leaves each item enabled. The ID column becomes the
				' item value and mname becomes the visible text.
				pCheckedCmb.Properties.Items.Add(Row("ID"), CType(Row("mname"), String), System.Windows.Forms.CheckState.Unchecked, True)
			Next
			pCheckedCmb.SetEditValue(0)
			pCheckedCmb.Properties.IncrementalSearch = True
			pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
			' With the text editor disabled, the user can only pick from the drop-down, while
			' IncrementalSearch still lets typing jump to a matching item.
			pCheckedCmb.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
			pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
			' Keeps EditValue matched to the checked items, joined with the comma separator set
			' above.
			pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
			pCheckedCmb.Properties.DropDownRows = 15
			pCheckedCmb.EnterMoveNextControl = True
		Catch Ex As Exception
			System.Windows.Forms.MessageBox.Show("[SetStockTypeCmbList]" + ControlChars.NewLine + Ex.Message, My.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
		End Try
	End Sub
	''' <summary>
	''' Calls the ACCOUNTLIST stored procedure with a WHERE clause built from the account type and
	''' company, then binds the result to the grid lookup. The result must contain ACCOUNT and ID
	''' columns, because they become the display and value members.
	''' </summary>
	Public Sub SetAccountGrdLookUp(ByVal pLookup As GridLookUpEdit, ByVal pACCOUNTTYPES As Enumerations.ACCOUNTTYPES, ByVal pCOMPANYID As Integer, ByVal pCONN As MySqlConnection)
		Dim SPName As String = "ACCOUNTLIST"
		Dim dtTable As New DataTable
		Dim sWhere As String = ""
		Try
			' The filter is passed as raw text to ACCOUNTLIST and starts with the company
			' condition. Each case appends "and (...) " with a trailing space so the pieces join
			' cleanly. For example, DEBTORS with company 3 gives "where (garretra.companyid=3) and
			' (mainac.ac_tr_type='SALE') ". ALL and any enum value not listed here keep only the
			' company condition.
			sWhere = "where (garretra.companyid=" & pCOMPANYID & ") "
			Select Case pACCOUNTTYPES
				Case Enumerations.ACCOUNTTYPES.ALL
					sWhere += ""
				Case Enumerations.ACCOUNTTYPES.BROKER
					sWhere += "and (mainac.ac_tr_type='BRKR') "
				Case Enumerations.ACCOUNTTYPES.CREDITORS
					sWhere += "and (mainac.ac_tr_type='PURC') "
				Case Enumerations.ACCOUNTTYPES.DEBTORS
					sWhere += "and (mainac.ac_tr_type='SALE') "
				Case Enumerations.ACCOUNTTYPES.CASH
					sWhere += "and (mainac.ac_tr_type='CASH') "
				Case Enumerations.ACCOUNTTYPES.BANK
					sWhere += "and (mainac.ac_tr_type='BANK') "
				Case Enumerations.ACCOUNTTYPES.LOANSADVANCES
					sWhere += "and (mainac.ac_tr_type='LADV') "
				Case Enumerations.ACCOUNTTYPES.TDS
					sWhere += "and (mainac.ac_tr_type='TDSA') "
				Case Enumerations.ACCOUNTTYPES.VAT
					sWhere += "and (mainac.ac_tr_type='VATA') "
				Case Enumerations.ACCOUNTTYPES.OTHERS
					sWhere += "and (mainac.ac_tr_type='OTHR') "
				Case Enumerations.ACCOUNTTYPES.TRADINGGROUPS
					sWhere += "and (mainac.actype=1) "
				Case Enumerations.ACCOUNTTYPES.PLGROUPS
					sWhere += "and (mainac.actype=2) "
				Case Enumerations.ACCOUNTTYPES.BALANCESHEETGROUPS
					sWhere += "and (mainac.actype=3) "
			End Select
			Using DaItem = New MySqlDataAdapter(SPName, pCONN)
				With DaItem
					.SelectCommand.CommandType = CommandType.StoredProcedure
					' Both timeouts are in seconds, so a query gets as long as the connection was
					' allowed to open.
					.SelectCommand.CommandTimeout = pCONN.ConnectionTimeout
					' The clause names the aliases garretra and mainac, so it only works against a
					' query that uses those aliases.
					.SelectCommand.Parameters.AddWithValue("pWHERE", sWhere)
					.Fill(dtTable)
				End With
			End Using

			' Clears the old binding before attaching the newly filled table, so each call
			' replaces what an earlier call bound.
			pLookup.Properties.DataSource = Nothing
			pLookup.Properties.DataSource = dtTable
			pLookup.Properties.DisplayMember = "ACCOUNT"
			pLookup.Properties.ValueMember = "ID"

			pLookup.Properties.BestFitMode = BestFitMode.BestFitResizePopup
			pLookup.Properties.ImmediatePopup = True
			pLookup.Properties.TextEditStyle = TextEditStyles.Standard
			pLookup.Properties.ShowDropDown = ShowDropDown.SingleClick
			pLookup.EnterMoveNextControl = True
		Catch Ex As Exception
			System.Windows.Forms.MessageBox.Show("[SetAccountGrdLookUp]" + ControlChars.NewLine + Ex.Message, My.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
		End Try
	End Sub
	'Sale Entry Item List from Challan
	Public Sub SetItemLookUp(pLookup As LookUpEdit, ByVal pCOMPANYID As Integer, IsThisSale As Boolean, ByVal pCONN As MySqlConnection, Optional BarCodeEnabled As Boolean = False)
		' Runs ITEM_LIST for one company, passing SALE_ENTRY as 1 for a sale entry and 0
		' otherwise. The lookup's columns are then rebuilt from whatever columns the procedure
		' returns.
		Dim SPName As String = "ITEM_LIST"
		Dim dtTable As New DataTable
		Dim sWhere As String = ""
		Try
			Using DaItem = New MySqlDataAdapter(SPName, pCONN)
				With DaItem
					.SelectCommand.CommandType = CommandType.StoredProcedure
					.SelectCommand.CommandTimeout = pCONN.ConnectionTimeout
					.SelectCommand.Parameters.AddWithValue("COMPANY_ID", pCOMPANYID)
					.SelectCommand.Parameters.AddWithValue("SALE_ENTRY", IIf(IsThisSale, 1, 0))
					.Fill(dtTable)
				End With
			End Using
			' Columns are rebuilt on every call, so clearing them first stops a second call from
			' doubling them.
			pLookup.Properties.Columns.Clear()
			For Each col As DataColumn In dtTable.Columns
				Dim lookupCol As New DevExpress.XtraEditors.Controls.LookUpColumnInfo(col.ColumnName)
				lookupCol.Caption = col.ColumnName
				' Names are compared in upper case, so a returned column named "hsncode" is hidden
				' just like "HSNCODE". Hidden columns stay in the data source, so code can still
				' read them from the selected row. Any column not listed here, such as DESC1, is
				' shown.
				Select Case col.ColumnName.ToUpper
					Case "ID", "VATPERCENTAGE", "RATEINCVAT", "PER", "PACK", "BATCHNO", "HSNCODE", "DESC2", "ACITEMRATE", "GROUP", "AL_ID", "AL_AC_ID", "AL_DESC"
						lookupCol.Visible = False
					Case Else
						lookupCol.Visible = True
				End Select
				pLookup.Properties.Columns.Add(lookupCol)
			Next


			pLookup.Properties.DataSource = Nothing
			pLookup.Properties.DataSource = dtTable
			' The result must contain DESC1 and ID; DESC1 is the text shown in the editor and ID
			' is the value it returns.
			pLookup.Properties.DisplayMember = "DESC1"
			pLookup.Properties.ValueMember = "ID"

			pLookup.Properties.BestFitMode = BestFitMode.BestFitResizePopup

			pLookup.Properties.HighlightedItemStyle = HighlightStyle.Skinned
			pLookup.Properties.HotTrackItems = True
			pLookup.Properties.ImmediatePopup = True
			pLookup.Properties.TextEditStyle = TextEditStyles.Standard
			pLookup.Properties.SearchMode = _SearchMode
			pLookup.Properties.CaseSensitiveSearch = False
			' Clicking a column header in the popup makes that column the one searched when the
			' user types.
			pLookup.Properties.HeaderClickMode = HeaderClickMode.AutoSearch
			pLookup.Properties.ShowDropDown = ShowDropDown.SingleClick
			pLookup.Properties.DropDownRows = 15
			pLookup.Properties.UseCtrlScroll = True
			pLookup.EnterMoveNextControl = True
		Catch ex As Exception
			System.Windows.Forms.MessageBox.Show("[SetItemLookUp]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
		End Try
	End Sub
	''' <summary>
	''' Builds the company checklist from companymaster in the given database, or in the
	''' connection's own database when none is named. Auditors are limited to their allowed
	''' companies. The initial checks come from SelectAll, then the companies string, then the
	''' current company.
	''' </summary>
	Public Sub SetCompanyCheckedCmbList(pCheckedCmb As CheckedComboBoxEdit, ByVal pCOMPANYID As Integer, ByVal pCONN As MySqlConnection, ByVal UserID As Integer, Optional companies As String = "", Optional SelectAll As Boolean = False, Optional SelectCurrentCompany As Boolean = True, Optional ByVal databasename As String = "")
		Dim DtAcGrp As New DataTable
		Dim Sql As String = ""
		Try
			If databasename.Trim.Length = 0 Then
				databasename = pCONN.Database
			End If
			pCheckedCmb.Properties.SeparatorChar = ","c
			pCheckedCmb.Properties.Items.Clear()
			' BeginUpdate pairs with EndUpdate in the Finally block, so the editor is unlocked
			' even when the query fails. The exception still reaches the outer handler.
			pCheckedCmb.Properties.BeginUpdate()
			Try
			' An auditor with a non-empty allowed list sees only those companies. An auditor whose
			' list is empty, and any user who is not an auditor, sees all visible companies.
			If _COMNFNC.IsUserIsAuditor(UserID, pCONN) Then
				Dim CompanyIDs As String = ""
				Using privlgs As New GARRETRA.Users.Privileges
					CompanyIDs = privlgs.GetCompanyAllowedIDsOfUser(UserID, pCONN)
				End Using
				If CompanyIDs.Trim.Length > 0 Then
					' The allowed IDs are placed into IN (...) as given, so they are expected as a
					' comma-separated list; "2,5" gives "trnasid in (2,5)". A non-blank sms_uid is
					' appended in brackets, so coname "North" with sms_uid "N1" shows as "North
					' [N1]".
					Sql = "select companymaster.trnasid as id,(case when length(trim(companymaster.sms_uid))>0 then concat(companymaster.coname,' [',companymaster.sms_uid,']') else companymaster.coname end) as coname from " & databasename & ".companymaster where (companymaster.trnasid in (" & CompanyIDs & ")) and (companymaster.visible=1) order by companymaster.coname;"
				Else
					Sql = "select companymaster.trnasid as id,(case when length(trim(companymaster.sms_uid))>0 then concat(companymaster.coname,' [',companymaster.sms_uid,']') else companymaster.coname end) as coname from " & databasename & ".companymaster where (companymaster.visible=1) order by companymaster.coname;"
				End If
			Else
				Sql = "select companymaster.trnasid as id,(case when length(trim(companymaster.sms_uid))>0 then concat(companymaster.coname,' [',companymaster.sms_uid,']') else companymaster.coname end) as coname from " & databasename & ".companymaster where (companymaster.visible=1) order by companymaster.coname;"
			End If
			Using DAAcGrp = New MySqlDataAdapter(Sql, pCONN)
				DAAcGrp.Fill(DtAcGrp)
			End Using
			For Each Row As DataRow In DtAcGrp.Rows
				If SelectAll Then
					pCheckedCmb.Properties.Items.Add(Row("id"), CType(Row("coname"), String), System.Windows.Forms.CheckState.Checked, True)
				Else
					pCheckedCmb.Properties.Items.Add(Row("id"), CType(Row("coname"), String), System.Windows.Forms.CheckState.Unchecked, True)
				End If
			Next
			Finally
			pCheckedCmb.Properties.EndUpdate()
			End Try
			' When SelectAll is set, the items were already added checked and this block is
			' skipped. Otherwise a non-empty companies string, read as comma-separated IDs to
			' match the separator, is used. If that string is empty, only pCOMPANYID is checked,
			' and only when SelectCurrentCompany is True; for example, companies="" with
			' SelectCurrentCompany=False leaves nothing checked.
			If Not SelectAll Then
				If companies.Trim.Length = 0 Then
					If SelectCurrentCompany Then
						pCheckedCmb.SetEditValue(pCOMPANYID)
					End If
				Else
					pCheckedCmb.SetEditValue(companies)
				End If
			End If

			pCheckedCmb.Properties.IncrementalSearch = True
			pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
			pCheckedCmb.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
			pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
			pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
			pCheckedCmb.Properties.DropDownRows = 15
			pCheckedCmb.EnterMoveNextControl = True
		Catch Ex As Exception
			System.Windows.Forms.MessageBox.Show("[SetCompanyCheckedCmbList]" + ControlChars.NewLine + Ex.Message, My.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
		End Try
	End Sub
	''' <summary>
	''' Short overload that lists every companymaster row in the connection's default database, with
	''' no visible filter and no auditor check, and checks pCOMPANYID.
	''' </summary>
	Public Sub SetCompanyCheckedCmbList(pCheckedCmb As CheckedComboBoxEdit, ByVal pCOMPANYID As Integer, ByVal pCONN As MySqlConnection)
		Dim DtAcGrp As New DataTable
		Dim Sql As String = ""
		Try
			pCheckedCmb.Properties.SeparatorChar = ","c
			pCheckedCmb.Properties.Items.Clear()
			pCheckedCmb.Properties.BeginUpdate()
			Sql = "select companymaster.trnasid as id,companymaster.coname as coname from companymaster order by companymaster.coname;"
			Using DAAcGrp = New MySqlDataAdapter(Sql, pCONN)
				DAAcGrp.Fill(DtAcGrp)
			End Using
			For Each Row As DataRow In DtAcGrp.Rows
				pCheckedCmb.Properties.Items.Add(Row("id"), CType(Row("coname"), String), System.Windows.Forms.CheckState.Unchecked, True)
			Next
			pCheckedCmb.Properties.EndUpdate()
			pCheckedCmb.SetEditValue(pCOMPANYID)
			pCheckedCmb.Properties.IncrementalSearch = True
			pCheckedCmb.Properties.HighlightedItemStyle = HighlightStyle.Skinned
			pCheckedCmb.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
			pCheckedCmb.Properties.ShowDropDown = ShowDropDown.SingleClick
			pCheckedCmb.Properties.SynchronizeEditValueWithCheckedItems = True
			pCheckedCmb.Properties.DropDownRows = 15
			pCheckedCmb.EnterMoveNextControl = True
		Catch Ex As Exception
			System.Windows.Forms.MessageBox.Show("[SetCompanyCheckedCmbList]" + ControlChars.NewLine + Ex.Message, My.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
		End Try
	End Sub
	''' <summary>
	''' Fills a plain combo box with upper-cased company names only; no IDs are stored, so the
	''' default company is found by its position in the list. Only companies with visible='1' are
	''' listed, and the database defaults to the connection's own.
	''' </summary>
	Public Sub SetCompanyCmbList(ByVal pCmbList As ComboBoxEdit, ByVal pCONN As MySqlConnection, ByVal DefaultCompanyID As Integer, Optional ByVal database As String = "")
		Dim DtCompany As New DataTable
		Dim Sql As String = ""
		Dim SelectedIndex As Integer = 0
		Dim index As Integer = 0
		Try
			pCmbList.Properties.Items.Clear()
			If database.Trim.Length = 0 Then database = pCONN.Database
			Sql = "select trnasid as id,coname from " & database & ".companymaster where (visible='1') order by coname;"
			Using DACompany = New MySqlDataAdapter(Sql, pCONN)
				DACompany.Fill(DtCompany)
			End Using
			For Each Row As DataRow In DtCompany.Rows
				pCmbList.Properties.Items.Add(Row("coname").ToString.ToUpper)
				' Val turns the id into a number for the comparison. If a third row has id 7 and
				' DefaultCompanyID is 7, SelectedIndex becomes 2; with no match, the first item
				' stays selected.
				If Val(Row("id")) = DefaultCompanyID Then SelectedIndex = index
				index = index + 1
			Next
			pCmbList.SelectedIndex = SelectedIndex
			pCmbList.Properties.HighlightedItemStyle = HighlightStyle.Skinned
			pCmbList.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
			pCmbList.Properties.ShowDropDown = ShowDropDown.SingleClick
			pCmbList.Properties.DropDownRows = 15
			pCmbList.EnterMoveNextControl = True
		Catch Ex As Exception
			System.Windows.Forms.MessageBox.Show("[SetCompanyCmbList]" + ControlChars.NewLine + Ex.Message, My.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
		End Try
	End Sub
	''' <summary>
	''' Reads companies from defaultsas.existedcompanyinfo for one account year, and also for one
	''' company nature when a nature is given, in trnasid order. Unlike the other loaders, the
	''' filter values are bound as parameters and are not written into the SQL text.
	''' </summary>
	Public Sub SetCompanyCmbList(ByVal cmbboxEdit As ComboBoxEdit, ByVal mysqlConn As MySqlConnection, ByVal DefaultCompanyID As Integer, ByVal CompanyNature As String, ByVal AccountYear As String)
		Dim DtCompany As New DataTable
		Dim Sql As String = ""
		Dim SelectedIndex As Integer = 0
		Dim index As Integer = 0
		Try
			If CompanyNature.Trim.Length = 0 Then
				Sql = "select coid,coname from defaultsas.existedcompanyinfo where (coayear=@AccountYear) order by trnasid;"
			Else
				Sql = "select coid,coname from defaultsas.existedcompanyinfo where (coayear=@AccountYear) and (companynature=@CompanyNature) order by trnasid;"
			End If
			cmbboxEdit.Properties.Items.Clear()
			Using DACompany = New MySqlDataAdapter(Sql, mysqlConn)
				' If AccountYear is Nothing, an empty string is bound instead, so the parameter
				' always has a value.
				DACompany.SelectCommand.Parameters.AddWithValue("@AccountYear", If(AccountYear, ""))
				' This parameter is added even when the chosen SQL text has no @CompanyNature
				' placeholder.
				DACompany.SelectCommand.Parameters.AddWithValue("@CompanyNature", CompanyNature)
				DACompany.Fill(DtCompany)
			End Using
			For Each Row As DataRow In DtCompany.Rows
				cmbboxEdit.Properties.Items.Add(Row("coname").ToString.ToUpper)
				If DefaultCompanyID = 0 Then
					If SelectedIndex = 0 Then SelectedIndex = index
				Else
					' The row whose coid equals DefaultCompanyID is selected; with no match,
					' SelectedIndex stays at its starting value of 0.
					If Val(Row("coid")) = DefaultCompanyID Then SelectedIndex = index
				End If
				index = index + 1
			Next
			cmbboxEdit.SelectedIndex = SelectedIndex
			cmbboxEdit.Properties.HighlightedItemStyle = HighlightStyle.Skinned
			cmbboxEdit.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
			cmbboxEdit.Properties.ShowDropDown = ShowDropDown.SingleClick
			cmbboxEdit.Properties.DropDownRows = 15
			cmbboxEdit.EnterMoveNextControl = True
		Catch Ex As Exception
			System.Windows.Forms.MessageBox.Show("[SetCompanyCmbList]" + ControlChars.NewLine + Ex.Message, My.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
		End Try
	End Sub
	''' <summary>
	''' Lists accountmaster names that begin with "Dr.", each followed by its code in brackets and
	''' shown in upper case. For example, AcName "Dr. A" with accode "12" becomes "DR. A [12]". No
	''' item is selected.
	''' </summary>
	Public Sub SetDoctorsComboList(ByVal pCmbList As ComboBoxEdit, ByVal pCONN As MySqlConnection)
		Dim DtAcGrp As New DataTable
		Dim Sql As String = ""
		Try
			pCmbList.Properties.Items.Clear()
			' MySQL's concat returns NULL when any argument is NULL, and a NULL aname becomes an
			' empty item through ToString.
			Sql = "select concat(AcName,' [',accode,']') as aname from accountmaster where AcName like 'Dr.%' order by AcName;"
			Using DAAcGrp = New MySqlDataAdapter(Sql, pCONN)
				DAAcGrp.Fill(DtAcGrp)
			End Using
			For Each Row As DataRow In DtAcGrp.Rows
				pCmbList.Properties.Items.Add(Row("aname").ToString.ToUpper)
			Next
			pCmbList.Properties.HighlightedItemStyle = HighlightStyle.Skinned
			pCmbList.Properties.TextEditStyle = TextEditStyles.DisableTextEditor
			pCmbList.Properties.ShowDropDown = ShowDropDown.SingleClick
			pCmbList.Properties.DropDownRows = 15
			pCmbList.EnterMoveNextControl = True
		Catch Ex As Exception
			System.Windows.Forms.MessageBox.Show("[SetDoctorsComboList]" + ControlChars.NewLine + Ex.Message, My.Application.Info.Title, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
		End Try
	End Sub
End Class
