' Builds menus of field expressions from the column metadata that GetSchema returns for several
' tables and views. Each Set... method walks the schema rows of one source and adds a ToolStrip
' item for each column that passes its filter. The item's Tag holds a formatting expression such
' as str(col,OS,7) or Padr(col,OS,10), marked with a short source code (OS, is, A, JM, JD, RM, RD,
' PD or AC). Some Set... methods then call a ...MenuCol routine that rebuilds the menu as a
' four-column table. Clicking a detail item inserts its Tag into the focused RichTextBox.
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports System.Drawing.Printing
Imports MIVOTOR
Imports RaldaDor
Partial Public Class PrintSamples
	Inherits MIVOTOR.ParamDlg

	''' <summary>
	''' Pads cString with trailing spaces to exactly nSpace characters, or cuts it to its first
	''' nSpace characters when it is already that long or longer; e.g. Padr("AB", 5) gives "AB   "
	''' and Padr("ABCDEF", 3) gives "ABC".
	''' </summary>
	Private Function Padr(cString As String, nSpace As Integer) As String
		If Len(cString) < nSpace Then
			cString = cString & Space(nSpace - Len(cString))
		Else
			cString = cString.Substring(0, nSpace)
		End If
		Return cString
	End Function
	''' <summary>
	''' Left-pads to nSpace characters, e.g. Padl("42", 5) gives "   42"; a longer string keeps its
	''' leftmost nSpace characters, so Padl("123456", 4) gives "1234".
	''' </summary>
	Private Function Padl(cString As String, nSpace As Integer) As String
		If Len(cString) < nSpace Then
			cString = Space(nSpace - Len(cString)) & cString
		Else
			cString = cString.Substring(0, nSpace)
		End If
		Return cString
	End Function
#Region "SubItemDetails"
	''' <summary>
	''' Fills tsm_SubDetails from the TakaDetails schema, then hands it to SubMenuCol for the column
	''' layout.
	''' </summary>
	Private Sub SetSubItemFields()
		Try
			Me.Cursor = Cursors.WaitCursor
			Dim oToolStripItem As ToolStripItem
			For Each schemaRow As System.Data.DataRow In GetSchema("TakaDetails", Services.GetConnectedDatabaseName, conn).Tables(0).Rows
				' A column whose FieldDesc contains an asterisk is hidden unless its ColName
				' starts with "SRNO" (a case-sensitive test), so SRNO columns are shown either
				' way.
				If (Not schemaRow("FieldDesc").ToString().Contains("*") OrElse schemaRow("ColName").ToString().StartsWith("SRNO")) Then
					' The caption is FieldDesc without its last character, or ColName when
					' FieldDesc is empty; the length check keeps Mid from being given a length of
					' -1, which it rejects.
					oToolStripItem = tsm_SubDetails.DropDownItems.Add(If(schemaRow("FieldDesc").ToString().Length > 0, Mid(schemaRow("FieldDesc"), 1, schemaRow("FieldDesc").ToString().Length - 1), schemaRow("ColName").ToString()),
				Nothing, AddressOf Me.tsm_Subdrpdwn_Click)
					' Example: DataType "Int32" upper-cases to "INT32" and matches INT*, giving
					' "str(AMT,OS,7)"; "Double" gives "str(AMT,OS,7,2)"; any other type, such as
					' String, gets "Padr(AMT,OS,10)".
					oToolStripItem.Tag = IIf(schemaRow("DataType").ToString().ToUpper Like "INT*",
										 "str(" & schemaRow("ColName") & ",OS,7)", IIf(schemaRow("DataType").ToString().ToUpper = "DOUBLE",
										 "str(" & schemaRow("ColName") & ",OS,7,2)", "Padr(" & schemaRow("ColName").ToString() & ",OS,10)"))
					oToolStripItem.ToolTipText = schemaRow("FieldDesc")
				End If
			Next
			' Runs only after every item is added, because SubMenuCol moves the items that exist
			' at that moment into a new dropdown.
			SubMenuCol()
		Catch ex As Exception
			' Any failure, such as a schema row lacking one of the named columns, is reported
			' through Exceptions with the method name; items added before the failure stay in the
			' menu.
			Exceptions(ex.Message, "SetSubItemFields")
		Finally
			' Restoring the cursor in Finally means an exception cannot leave the wait cursor
			' showing.
			Me.Cursor = Cursors.Default
		End Try
	End Sub
	''' <summary>
	''' Same pattern as SetSubItemFields for takainwarddet_view into tsm_SubInwardDetails, but with
	''' lowercase keys, an "srno" prefix test and lowercase padr/is tags.
	''' </summary>
	Private Sub SetSubInwFields()
		Try
			Me.Cursor = Cursors.WaitCursor
			Dim oToolStripItem As ToolStripItem
			Dim strFieldName As String = ""
			For Each schemaRow As System.Data.DataRow In GetSchema("takainwarddet_view", Services.GetConnectedDatabaseName, conn).Tables(0).Rows
				If (Not schemaRow("fielddesc").ToString().Contains("*") OrElse
				schemaRow("colname").ToString().StartsWith("srno")) Then
					If schemaRow("fielddesc").ToString().Length > 0 Then
						strFieldName = Mid(schemaRow("fielddesc"), 1, schemaRow("fielddesc").ToString().Length - 1)
					Else
						strFieldName = schemaRow("colname")
					End If
					oToolStripItem = tsm_SubInwardDetails.DropDownItems.Add(strFieldName,
					Nothing, AddressOf Me.tsm_Subdrpdwn_Click)
					oToolStripItem.Tag = IIf(schemaRow("datatype").ToString().ToUpper Like "INT*",
										 "str(" & schemaRow("colname") & ",is,7)", IIf(schemaRow("datatype").ToString().ToUpper = "DOUBLE",
										 "str(" & schemaRow("colname") & ",is,7,2)", "padr(" & schemaRow("colname").ToString() & ",is,10)"))
					oToolStripItem.ToolTipText = schemaRow("fielddesc")
				End If
			Next
		Catch ex As Exception
			Exceptions(ex.Message, "SetSubInwFields")
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub
	''' <summary>
	''' Same pattern for TakaOutwardDet_view; its tags use the same OS code as SetSubItemFields, so
	''' expressions from both menus carry the same source code.
	''' </summary>
	Private Sub SetSubOutFields()
		Try
			Me.Cursor = Cursors.WaitCursor
			Dim oToolStripItem As ToolStripItem
			Dim strFieldName As String = ""
			For Each schemaRow As System.Data.DataRow In GetSchema("TakaOutwardDet_view", Services.GetConnectedDatabaseName, conn).Tables(0).Rows
				If (Not schemaRow("FieldDesc").ToString().Contains("*") OrElse
				schemaRow("ColName").ToString().StartsWith("SRNO")) Then
					If schemaRow("FieldDesc").ToString().Length > 0 Then
						strFieldName = Mid(schemaRow("FieldDesc"), 1, schemaRow("FieldDesc").ToString().Length - 1)
					Else
						strFieldName = schemaRow("ColName")
					End If
					oToolStripItem = tsm_SubOutwardDetails.DropDownItems.Add(strFieldName,
					Nothing, AddressOf Me.tsm_Subdrpdwn_Click)
					oToolStripItem.Tag = IIf(schemaRow("DataType").ToString().ToUpper Like "INT*",
										 "str(" & schemaRow("ColName") & ",OS,7)", IIf(schemaRow("DataType").ToString().ToUpper = "DOUBLE",
										 "str(" & schemaRow("ColName") & ",OS,7,2)", "Padr(" & schemaRow("ColName").ToString() & ",OS,10)"))
					oToolStripItem.ToolTipText = schemaRow("FieldDesc")
				End If
			Next
			SubOutMenuCol()
		Catch ex As Exception
			Exceptions(ex.Message, "SetSubOutFields")
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub
	''' <summary>
	''' Shared click handler for the three detail menus; it does nothing unless a RichTextBox has
	''' focus.
	''' </summary>
	Private Sub tsm_Subdrpdwn_Click(ByVal sender As Object, ByVal e As System.EventArgs)
		If TypeOf ActiveControl Is RichTextBox Then
			Dim Pt = LineColStatus(ActiveControl)
			Dim Rtb = CType(ActiveControl, RichTextBox)
			' The Tag replaces the current selection at the caret, and the trailing " + " lets the
			' next chosen field join the same expression.
			Rtb.SelectedText = CType(CType(sender, System.Windows.Forms.ToolStripMenuItem).Tag + " + ", String)
		End If
	End Sub
	Private Sub SubMenuCol()
		Dim tsDropDown As New ToolStripDropDown()
		' A VB array bound is the upper index, so the array is one slot longer than the item
		' count; that last slot stays Nothing and the IsNothing test skips it.
		Dim _array(tsm_SubDetails.DropDown.Items.Count) As System.Windows.Forms.ToolStripItem
		' Items are copied out first because adding an item to another ToolStrip removes it from
		' its current owner, which would change the collection while it is being enumerated.
		tsm_SubDetails.DropDown.Items.CopyTo(_array, 0)
		For Each tsItem In _array
			If IsNothing(tsItem) = False Then
				' Separators are dropped so they do not take up table cells.
				If TypeOf tsItem Is ToolStripSeparator = False Then
					tsDropDown.Items.Add(tsItem)
				End If
			End If
		Next
		' With four columns, 10 items fill three rows, and the last row holds two items.
		tsDropDown.LayoutStyle = ToolStripLayoutStyle.Table
		CType(tsDropDown.LayoutSettings, TableLayoutSettings).ColumnCount = 4
		' Assigning the new dropdown makes it the menu's list; the old dropdown has already given
		' up all its items.
		tsm_SubDetails.DropDown = tsDropDown
	End Sub
	''' <summary>
	''' Same rebuild for tsm_SubInwardDetails.
	''' </summary>
	Private Sub SubInwMenuCol()
		Dim tsDropDown As ToolStripDropDown = New ToolStripDropDown()
		Dim _array(tsm_SubInwardDetails.DropDown.Items.Count) As System.Windows.Forms.ToolStripItem
		tsm_SubInwardDetails.DropDown.Items.CopyTo(_array, 0)
		For Each tsItem In _array
			If IsNothing(tsItem) = False Then
				If TypeOf tsItem Is ToolStripSeparator = False Then
					tsDropDown.Items.Add(tsItem)
				End If
			End If
		Next
		tsDropDown.LayoutStyle = ToolStripLayoutStyle.Table
		CType(tsDropDown.LayoutSettings, TableLayoutSettings).ColumnCount = 4
		tsm_SubInwardDetails.DropDown = tsDropDown
	End Sub
	''' <summary>
	''' Same rebuild for tsm_SubOutwardDetails, called at the end of SetSubOutFields.
	''' </summary>
	Private Sub SubOutMenuCol()
		Dim tsDropDown As New ToolStripDropDown()
		Dim _array(tsm_SubOutwardDetails.DropDown.Items.Count) As System.Windows.Forms.ToolStripItem
		tsm_SubOutwardDetails.DropDown.Items.CopyTo(_array, 0)
		For Each tsItem In _array
			If IsNothing(tsItem) = False Then
				If TypeOf tsItem Is ToolStripSeparator = False Then
					tsDropDown.Items.Add(tsItem)
				End If
			End If
		Next
		tsDropDown.LayoutStyle = ToolStripLayoutStyle.Table
		CType(tsDropDown.LayoutSettings, TableLayoutSettings).ColumnCount = 4
		tsm_SubOutwardDetails.DropDown = tsDropDown
	End Sub
#End Region
#Region "AddLessDetails"
	''' <summary>
	''' Unlike the detail menus, there is no SRNO exception, the caption and tooltip are ColName,
	''' and clicks go to tsm_AddLessdrpdwn_Click.
	''' </summary>
	Private Sub SetAddLessFields()
		Try
			Me.Cursor = Cursors.WaitCursor
			Dim oToolStripItem As ToolStripItem
			For Each schemaRow As System.Data.DataRow In GetSchema("AddLessMst", Services.GetConnectedDatabaseName, conn).Tables(0).Rows
				If Not schemaRow("FieldDesc").ToString().Contains("*") Then
					oToolStripItem = tsm_AddLess.DropDownItems.Add(schemaRow("ColName"),
					Nothing, AddressOf Me.tsm_AddLessdrpdwn_Click)
					' Like "DOUBLE" has no wildcard characters, so it matches only the exact
					' upper-cased text, the same as the = tests in other methods.
					oToolStripItem.Tag = IIf(schemaRow("DataType").ToString().ToUpper() Like "INT*",
										 "str(" & schemaRow("ColName") & ",A,7)", IIf(schemaRow("DataType").ToString().ToUpper Like "DOUBLE",
										 "str(" & schemaRow("ColName") & ",A,7,2)", "Padr(" & schemaRow("ColName").ToString() & ",A,10)"))
					oToolStripItem.ToolTipText = schemaRow("ColName")
				End If
			Next
			AddLessMenuCol()
		Catch ex As Exception
			Exceptions(ex.Message, "SetAddLessFields")
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub
	''' <summary>
	''' Builds tsm_JournalMaster from journaltrn with the JM code, then JourMstMenuCol lays it out.
	''' </summary>
	Private Sub SetJourMstFields()
		Try
			Me.Cursor = Cursors.WaitCursor
			Dim oToolStripItem As ToolStripItem
			For Each schemaRow As System.Data.DataRow In GetSchema("journaltrn", Services.GetConnectedDatabaseName, conn).Tables(0).Rows
				If Not schemaRow("FieldDesc").ToString().Contains("*") Then
					oToolStripItem = tsm_JournalMaster.DropDownItems.Add(schemaRow("ColName"),
					Nothing, AddressOf Me.tsm_AddLessdrpdwn_Click)
					oToolStripItem.Tag = IIf(schemaRow("DataType").ToString().ToUpper Like "INT*",
										 "str(" & schemaRow("ColName") & ",JM,7)", IIf(schemaRow("DataType").ToString().ToUpper Like "DOUBLE",
										 "str(" & schemaRow("ColName") & ",JM,7,2)", "Padr(" & schemaRow("ColName").ToString() & ",JM,10)"))
					oToolStripItem.ToolTipText = schemaRow("ColName")
				End If
			Next
			JourMstMenuCol()
		Catch ex As Exception
			Exceptions(ex.Message, "SetJourMstFields")
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub
	''' <summary>
	''' Builds tsm_JournalDetails from jourdet with the JD code, then JourDetMenuCol lays it out.
	''' </summary>
	Private Sub SetJourDetFields()
		Try
			Me.Cursor = Cursors.WaitCursor
			Dim oToolStripItem As ToolStripItem
			For Each schemaRow As System.Data.DataRow In GetSchema("jourdet", Services.GetConnectedDatabaseName, conn).Tables(0).Rows
				If Not schemaRow("FieldDesc").ToString().Contains("*") Then
					oToolStripItem = tsm_JournalDetails.DropDownItems.Add(schemaRow("ColName"),
					Nothing, AddressOf Me.tsm_AddLessdrpdwn_Click)
					oToolStripItem.Tag = IIf(schemaRow("DataType").ToString().ToUpper Like "INT*",
										 "str(" & schemaRow("ColName") & ",JD,7)", IIf(schemaRow("DataType").ToString().ToUpper Like "DOUBLE",
										 "str(" & schemaRow("ColName") & ",JD,7,2)", "Padr(" & schemaRow("ColName").ToString() & ",JD,10)"))
					oToolStripItem.ToolTipText = schemaRow("ColName")
				End If
			Next
			JourDetMenuCol()
		Catch ex As Exception
			Exceptions(ex.Message, "SetJourDetFields")
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub
	''' <summary>
	''' Builds tsm_RecipetMaster with the RM code; no column rebuild follows, so items stay in the
	''' order the schema returned them.
	''' </summary>
	Private Sub SetRecPayMstFields()
		Try
			Me.Cursor = Cursors.WaitCursor
			Dim oToolStripItem As ToolStripItem
			For Each schemaRow As System.Data.DataRow In GetSchema("RecPayMst", Services.GetConnectedDatabaseName, conn).Tables(0).Rows
				If Not schemaRow("FieldDesc").ToString().Contains("*") Then
					oToolStripItem = tsm_RecipetMaster.DropDownItems.Add(schemaRow("ColName"),
					Nothing, AddressOf Me.tsm_AddLessdrpdwn_Click)
					' DataType is the .NET type name (Int32, Int64...), so integer columns are
					' matched by the INT prefix and get str(...,7).
					oToolStripItem.Tag = IIf(schemaRow("DataType").ToString().ToUpper Like "INT*",
										 "str(" & schemaRow("ColName") & ",RM,7)", IIf(schemaRow("DataType").ToString().ToUpper = "DOUBLE",
										 "str(" & schemaRow("ColName") & ",RM,7,2)", "Padr(" & schemaRow("ColName").ToString() & ",RM,10)"))
					oToolStripItem.ToolTipText = schemaRow("ColName")
				End If
			Next
		Catch ex As Exception
			Exceptions(ex.Message, "SetRecPayMstFields")
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub
	''' <summary>
	''' Builds tsm_ReceiptPaymentDetails from recdtrn_trans_view with the RD code, again without a
	''' column rebuild.
	''' </summary>
	Private Sub SetRecPayDetFields()
		Try
			Me.Cursor = Cursors.WaitCursor
			Dim oToolStripItem As ToolStripItem
			For Each schemaRow As System.Data.DataRow In GetSchema("recdtrn_trans_view", Services.GetConnectedDatabaseName, conn).Tables(0).Rows
				If Not schemaRow("FieldDesc").ToString().Contains("*") Then
					oToolStripItem = tsm_ReceiptPaymentDetails.DropDownItems.Add(schemaRow("ColName"),
					Nothing, AddressOf Me.tsm_AddLessdrpdwn_Click)
					oToolStripItem.Tag = IIf(schemaRow("DataType").ToString().ToUpper Like "INT*",
										 "str(" & schemaRow("ColName") & ",RD,7)", IIf(schemaRow("DataType").ToString().ToUpper = "DOUBLE",
										 "str(" & schemaRow("ColName") & ",RD,7,2)", "Padr(" & schemaRow("ColName").ToString() & ",RD,10)"))
					oToolStripItem.ToolTipText = schemaRow("ColName")
				End If
			Next
		Catch ex As Exception
			Exceptions(ex.Message, "SetRecPayDetFields")
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub
	''' <summary>
	''' Builds tsm_ProductionMst with the PD code, but only if the productionmst table exists.
	''' </summary>
	Private Sub SetProductionMst()
		Try
			Dim dt As New DataTable()
			' SHOW TABLE STATUS returns one row for each matching table in the current database,
			' so an empty result means the table is absent and the menu is left empty without an
			' error.
			Dim strSQL As String = "SHOW TABLE status LIKE 'productionmst'"
			Using adpt = New MySqlDataAdapter(strSQL, conn)
				adpt.Fill(dt)
			End Using
			If dt.Rows.Count > 0 Then
				' The wait cursor is set only once the table is known to exist, and the Finally
				' block resets it on either path.
				Me.Cursor = Cursors.WaitCursor
				Dim oToolStripItem As ToolStripItem
				For Each schemaRow As System.Data.DataRow In GetSchema("ProductionMst", Services.GetConnectedDatabaseName, conn).Tables(0).Rows
					If Not schemaRow("FieldDesc").ToString().Contains("*") Then
						oToolStripItem = tsm_ProductionMst.DropDownItems.Add(schemaRow("ColName"),
						Nothing, AddressOf Me.tsm_AddLessdrpdwn_Click)
						oToolStripItem.Tag = IIf(schemaRow("DataType").ToString().ToUpper Like "INT*",
											 "str(" & schemaRow("ColName") & ",PD,7)", IIf(schemaRow("DataType").ToString().ToUpper = "DOUBLE",
											 "str(" & schemaRow("ColName") & ",PD,7,2)", "Padr(" & schemaRow("ColName").ToString() & ",PD,10)"))
						oToolStripItem.ToolTipText = schemaRow("ColName")
					End If
				Next
			End If
		Catch ex As Exception
			Exceptions(ex.Message, "SetProductionMst")
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub
	''' <summary>
	''' Builds tsm_AccountMst from AccountMaster with the AC code, using the same filter and tag
	''' rules as SetAddLessFields.
	''' </summary>
	Private Sub SetAccountMaster()
		Try
			Me.Cursor = Cursors.WaitCursor
			Dim oToolStripItem As ToolStripItem
			For Each schemaRow As System.Data.DataRow In GetSchema("AccountMaster", Services.GetConnectedDatabaseName, conn).Tables(0).Rows
				If Not schemaRow("FieldDesc").ToString().Contains("*") Then
					oToolStripItem = tsm_AccountMst.DropDownItems.Add(schemaRow("ColName"),
					Nothing, AddressOf Me.tsm_AddLessdrpdwn_Click)
					oToolStripItem.Tag = IIf(schemaRow("DataType").ToString().ToUpper Like "INT*",
										 "str(" & schemaRow("ColName") & ",AC,7)", IIf(schemaRow("DataType").ToString().ToUpper = "DOUBLE",
										 "str(" & schemaRow("ColName") & ",AC,7,2)", "Padr(" & schemaRow("ColName").ToString() & ",AC,10)"))
					oToolStripItem.ToolTipText = schemaRow("ColName")
				End If
			Next
		Catch ex As Exception
			Exceptions(ex.Message, "SetAccountMaster")
		Finally
			Me.Cursor = Cursors.Default
		End Try
	End Sub
#End Region

End Class
