' Fills the purchase form's drop-down lists and fills add/less rows and account defaults from
' service lookups. Name lists are joined with a trailing pipe and set as C1FlexGrid ComboList
' strings, either on a whole column or on a single cell. The add/less list also keeps its DataSet
' in AddLessDSet, and SearchAddLessDescription later looks up descriptions there, so that list
' must be loaded before a search. SetAccountMiscInfo writes an account's defaults into the same
' cells that the transporter and haste lists feed. It passes the account's TDS rate to the
' existing TDS rows and then selects the account's broker.
Imports GARRETRA.Common
Imports System.Data.SqlClient
Imports System.Math

Imports C1.Win.C1FlexGrid

Imports System.Data.DataRow
Imports System.Data.DataColumn

Partial Public Class greypfrm
  Inherits System.Windows.Forms.Form


#Region "A. Properties"
  ''' <summary>
  ''' Each ALDescptn of every returned table is upper-cased and followed by a pipe, so rows
  ''' "Freight" and "Tds" give "FREIGHT|TDS|". That string becomes the Description column's choices
  ''' and is also returned. If an error occurs, whatever was built so far is still returned.
  ''' </summary>
  Private Function LoadAddLessDescriptionsToGrd() As String
    Dim mList As String = ""
    Dim dt As New DataTable()
    Dim dr As DataRow

    Try
      Cursor = Cursors.WaitCursor
      ShowProcess(True, "Refreshing Entry Types")

      ' The choices are emptied first, so a failed fetch leaves no stale descriptions to pick.
      flx_AddLess.Cols(flxALCols.Description).ComboList = ""
      AddLessDSet.Clear()

      ' The new DataSet replaces the cached one whose first table SearchAddLessDescription
      ' queries.
      AddLessDSet = Services.GetAddLessDescriptionInfo(_CompanyID, False, conn)

      For Each dt In AddLessDSet.Tables
        If dt.Rows.Count > 0 Then
          For Each dr In dt.Rows
            mList = mList & dr.Item("ALDescptn").ToString.ToUpper & "|"
          Next
        Else

        End If
      Next

      flx_AddLess.Cols(flxALCols.Description).ComboList = mList

    Catch ex As Exception
      Exceptions(ex.Message, "LoadAddLessDescriptionsToGrd")
    Finally
      dt.Dispose()
      dr = Nothing
      ShowProcess(False, "")
      Cursor = Cursors.Default
    End Try
    Return mList
  End Function
  ''' <summary>
  ''' Uses the same pipe-joining as the description list, but names keep their stored case. The list
  ''' is set only on cell (0,1) of flx_Misc_Defalt, which LoadAccountBroker also writes.
  ''' </summary>
  Private Function LoadBrokerToGrd() As String
    Dim dst As New DataSet
    Dim mList As String = ""
    Dim dt As New DataTable()
    Dim dr As DataRow = Nothing

    ' StyleNew gives this single-cell range its own style, so the ComboList set on it affects only
    ' that cell.
    Dim cr As CellRange = flx_Misc_Defalt.GetCellRange(0, 1)

    Try
      Cursor = Cursors.WaitCursor
      ShowProcess(True, "Refreshing Brokers")

      cr.StyleNew.ComboList = ""

      dst = Services.GetBrokers(0, conn)

      For Each dt In dst.Tables
        If dt.Rows.Count > 0 Then
          For Each dr In dt.Rows
            ' DoEvents keeps the form responsive during a long list, though other UI events can
            ' run mid-load.
            Application.DoEvents()
            mList = mList & dr!BrokerName & "|"
          Next
        Else

        End If
      Next

      cr.StyleNew.ComboList = mList

    Catch ex As Exception
      Exceptions(ex.Message, "LoadBrokerToGrd")
    Finally
      dst.Dispose()
      dt.Dispose()
      dr = Nothing
      ShowProcess(False, "")
      Cursor = Cursors.Default
    End Try
    Return mList
  End Function
  ''' <summary>
  ''' The service reply is split on semicolons and its second field is written upper-cased into the
  ''' broker cell. With fewer than two fields, such as "" or "5", the cell keeps its value. The
  ''' fetch and split sit before the Try, so their errors reach the caller.
  ''' </summary>
  Private Sub LoadAccountBroker(ByVal AccTransID As Integer)
    Dim brkrData As String = Services.GetBrokerOfAnAccount(AccTransID, conn)
    Dim ArrVals As String() = brkrData.Split(";")
    Try
      If ArrVals.Length > 1 Then
        With flx_Misc_Defalt
          .Item(0, 1) = ArrVals(1).ToUpper
        End With
      End If
    Catch ex As Exception
      Exceptions(ex.Message, "LoadAccountBroker")
    End Try
  End Sub
  ''' <summary>
  ''' The transporter choices go to cell (0,7) of flx_Misc, the cell SetAccountMiscInfo fills from
  ''' field 0.
  ''' </summary>
  Private Function LoadTransporterToGrd() As String
    Dim dst As New DataSet
    Dim mList As String = ""
    Dim dt As New DataTable()
    Dim dr As DataRow

    Dim cr As CellRange = flx_Misc.GetCellRange(0, 7)

    Try
      Cursor = Cursors.WaitCursor
      ShowProcess(True, "Refreshing Transporters")

      cr.StyleNew.ComboList = ""

      dst = Services.GetTransporterMaster(conn)

      For Each dt In dst.Tables
        If dt.Rows.Count > 0 Then
          For Each dr In dt.Rows
            Application.DoEvents()
            mList = mList & dr!TrnsName & "|"
          Next
        Else

        End If
      Next

      cr.StyleNew.ComboList = mList

    Catch ex As Exception
      Exceptions(ex.Message, "LoadTransporterToGrd")
    Finally
      dst.Dispose()
      dt.Dispose()
      dr = Nothing
      ShowProcess(False, "")
      Cursor = Cursors.Default
    End Try
    Return mList
  End Function
  ''' <summary>
  ''' The haste choices go to cell (1,1) of flx_Misc_Defalt, the cell SetAccountMiscInfo fills from
  ''' field 1.
  ''' </summary>
  Private Function LoadHasteToGrd() As String
    Dim dst As New DataSet
    Dim mList As String = ""
    Dim dt As New DataTable()
    Dim dr As DataRow

    Dim cr As CellRange = flx_Misc_Defalt.GetCellRange(1, 1)

    Try
      Cursor = Cursors.WaitCursor
      ShowProcess(True, "Refreshing Haste")

      cr.StyleNew.ComboList = ""

      Cursor = Cursors.WaitCursor
      dst = Services.GetHaste(conn)

      For Each dt In dst.Tables
        If dt.Rows.Count > 0 Then
          For Each dr In dt.Rows
            mList = mList & dr!HasteDesc & "|"
          Next
        Else

        End If
      Next

      cr.StyleNew.ComboList = mList

    Catch ex As Exception
      Exceptions(ex.Message, "LoadHasteToGrd")
    Finally
      dst.Dispose()
      dt.Dispose()
      dr = Nothing
      ShowProcess(False, "")
      Cursor = Cursors.Default
    End Try
    Return mList
  End Function
  ''' <summary>
  ''' BeginUpdate/EndUpdate stop repainting while items are added. The first checker is preselected
  ''' when any exist, and autocomplete suggests from the loaded items.
  ''' </summary>
  Private Sub LoadCheckers()
    Dim dr As DataRow
    Try
      With cmb_Checker
        .BeginUpdate()
        .Items.Clear()
        For Each dr In Services.GetTAKACheckers(conn).Rows
          .Items.Add(dr.Item("checker"))
        Next
        .EndUpdate()

        If .Items.Count > 0 Then
          .SelectedIndex = 0
        End If

        .AutoCompleteMode = AutoCompleteMode.SuggestAppend
        .AutoCompleteSource = AutoCompleteSource.ListItems
      End With
    Catch ex As Exception
      Exceptions(ex.Message, "LoadCheckers")
    End Try
  End Sub
  ''' <summary>
  ''' Uses the same loading pattern as LoadCheckers, for godowns.
  ''' </summary>
  Private Sub LoadGodowns()
    Dim dr As DataRow
    Try
      With cmb_Godwn
        .BeginUpdate()
        .Items.Clear()
        For Each dr In Services.GetGodowns(conn).Rows
          .Items.Add(dr.Item("godown"))
        Next
        .EndUpdate()

        If .Items.Count > 0 Then
          .SelectedIndex = 0
        End If

        .AutoCompleteMode = AutoCompleteMode.SuggestAppend
        .AutoCompleteSource = AutoCompleteSource.ListItems
      End With
    Catch ex As Exception
      Exceptions(ex.Message, "LoadGodowns")
    End Try
  End Sub
  ''' <summary>
  ''' Compares mDescription, ignoring case, with every other row's description from row 1 on. Row
  ''' mRow itself is skipped, so keeping a row's own value is not a duplicate. The first match shows
  ''' a message and returns True. Empty cells are skipped, and an error leaves the result False.
  ''' </summary>
  Private Function CheckDuplicateALDesc(ByVal mDescription As String, ByVal mRow As Integer) As Boolean
    CheckDuplicateALDesc = False
    Try
      Cursor = Cursors.WaitCursor


      With flx_AddLess
        For RW As Integer = 1 To .Rows.Count - 1
          If IsNothing(.Item(RW, flxALCols.Description)) = False Then
            If RW <> mRow Then
              If .Item(RW, flxALCols.Description).ToString.ToUpper = mDescription.ToUpper Then
                CheckDuplicateALDesc = True
                MsgBox(mDescription.ToUpper & " has alredy referred. You can not add it again.", MsgBoxStyle.Information, My.Application.Info.Title)
                Exit For
              End If
            End If
          End If
        Next

      End With
    Catch ex As Exception
      Exceptions(ex.Message, "CheckDuplicateALDesc")
    Finally
      Cursor = Cursors.Default
    End Try
  End Function
  ''' <summary>
  ''' A duplicate clears the typed cell and stops. Otherwise the cached row with an exact matching
  ''' ALDescptn fills the row's id, behaviour, formula, rate, remarks, account and output. It also
  ''' sets which cells may be edited.
  ''' </summary>
  Private Sub SearchAddLessDescription(ByVal ALDescription As String, ByVal mRow As Integer)
    If CheckDuplicateALDesc(ALDescription, mRow) = True Then
      ClearCellData(flx_AddLess, mRow, flxALCols.Description)
      Exit Sub
    End If
    Dim dr() As DataRow
    Dim dst As New DataSet
    Dim mList As String = ""
    Dim dt As DataTable = Nothing

    ' The named styles "Editable" and "NonEditable" are created here and fetched by name below.
    Dim NonEditableCellType As CellStyle = flx_AddLess.Styles.Add("NonEditable")
    NonEditableCellType.BackColor = _bckColor
    NonEditableCellType.ForeColor = Color.Black

    Dim EditableCellType As CellStyle = flx_AddLess.Styles.Add("Editable")
    EditableCellType.BackColor = Color.White
    EditableCellType.ForeColor = Color.Black

    Try
      Cursor = Cursors.WaitCursor
      ShowProcess(True, "Searching AL Descrptn....")

      ' Single quotes are doubled so the filter stays valid, e.g. O'NEIL becomes
      ' ALDescptn='O''NEIL'.
      dr = AddLessDSet.Tables.Item(0).Select("ALDescptn='" & Replace(ALDescription, "'", "''") & "'")

      If dr.Length > 0 Then
        With flx_AddLess
          .Item(mRow, flxALCols.TransID) = dr(0).Item("TrnasID")
          .Item(mRow, flxALCols.Description) = dr(0).Item("ALDescptn")
          .Item(mRow, flxALCols.Behavior) = dr(0).Item("ALBehavior")
          .Item(mRow, flxALCols.Expression) = dr(0).Item("ALFormula")
          .Item(mRow, flxALCols.SourceVal) = dr(0).Item("ALSourceVal")

          Dim ArrVar As String() = dr(0).Item("ALFormula").ToString.Split(";")

          ' The first semicolon field of ALFormula decides editability. "OnAmount;..." makes the
          ' OnAmount cell white, and anything else greys it with _bckColor.
          If ArrVar(0).ToUpper = "OnAmount".ToUpper Then
            .GetCellRange(mRow, flxALCols.OnAmount).Style = .Styles.Item("Editable")
          Else
            .GetCellRange(mRow, flxALCols.OnAmount).Style = .Styles.Item("NonEditable")
          End If
          ' For TDS rows the form's _TDSPercentage is used instead of the stored rate.
          If dr(0).Item("ALBehavior").ToString.ToUpper = "TDS".ToUpper Then
            .Item(mRow, flxALCols.RateAmount) = _TDSPercentage
          Else
            .Item(mRow, flxALCols.RateAmount) = dr(0).Item("RateAmount")
          End If

          .Item(mRow, flxALCols.Remarks) = dr(0).Item("ALRemark")
          .Item(mRow, flxALCols.ACTransID) = dr(0).Item("AcTrnasID")
          .Item(mRow, flxALCols.Kind) = dr(0).Item("ALOutput")

          Dim cr As CellRange = .GetCellRange(mRow, flxALCols.PostInAC)


          ' A description containing DISC in any case, such as "Cash Discount", takes _DISC_PERC,
          ' even over the TDS rate. Otherwise a blank or zero rate, which Val reads as 0, falls
          ' back to the stored RateAmount. So a TDS row with _TDSPercentage 0 still gets the
          ' stored rate.
          If ALDescription.ToUpper.Contains("DISC") Then
            .Item(mRow, flxALCols.RateAmount) = _DISC_PERC

          Else
            If Val(.Item(mRow, flxALCols.RateAmount)) = 0 Then
              .Item(mRow, flxALCols.RateAmount) = dr(0).Item("RateAmount")
            End If

          End If
          ' For TDS and GST behaviours the PostInAC cell is always locked and only shows
          ' ALAcPosting. For other behaviours it is editable only when posting is "1".
          Select Case dr(0).Item("ALBehavior").ToString.ToUpper
            Case "TDS", "IGST", "SGST", "CGST"
              cr.Style = .Styles.Item("NonEditable")
              If dr(0).Item("ALAcPosting") = "1" Then
                cr.Checkbox = CheckEnum.Checked
              Else
                cr.Checkbox = CheckEnum.None
              End If
            Case Else
              If dr(0).Item("ALAcPosting") = "1" Then
                cr.Style = .Styles.Item("Editable")
                cr.Checkbox = CheckEnum.Checked
              Else
                cr.Style = .Styles.Item("NonEditable")
                cr.Checkbox = CheckEnum.None
              End If
          End Select

          cr = .GetCellRange(mRow, flxALCols.OutPut)
          cr.Style = .Styles.Item("NonEditable")


          .Item(mRow, flxALCols.CalWithBill) = dr(0).Item("ALCalWithBillAmt")
          ' This styles the whole ALAmount column, not just this row.
          .Cols(flxALCols.ALAmount).Style = .Styles.Item("NonEditable")
          cr = Nothing
          ArrVar = Nothing
        End With
      Else
        ' With no match the typed description stays in the cell.
        MessageBox.Show("Referred Add/Less Description does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

      End If
    Catch ex As Exception
      Exceptions(ex.Message, "SearchAddLessDescription")
    Finally
      dr = Nothing
      ShowProcess(False, "")
      Cursor = Cursors.Default
    End Try
  End Sub
  ''' <summary>
  ''' Both account boxes keep the chosen account key in Tag, and 0 means none. The handler only sets
  ''' or clears the error icon and never cancels focus change.
  ''' </summary>
  Private Sub txt_MainAc_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txt_Account.Validating, txt_MainAc.Validating
    If sender.Tag = 0 Then
      ErrProvdr.SetError(sender, "Invalid reference of Account. Account key is empty.")
    Else
      ErrProvdr.SetError(sender, "")
    End If
  End Sub
  ''' <summary>
  ''' Returns True as soon as any item row's ItemName equals ItemName. Errors leave it False.
  ''' </summary>
  Private Function CheckItemQualityExistance(ItemName As String) As Boolean
    CheckItemQualityExistance = False
    Try
      With flx_ItemList
        For rw As Integer = 1 To .Rows.Count - 1
          ' Matching ignores case. An empty ItemName cell reads as "" and the search goes on.
          If Convert.ToString(.Item(rw, "ItemName")).ToUpper = ItemName.ToUpper Then
            CheckItemQualityExistance = True
            Exit For
          End If
        Next

      End With
    Catch ex As Exception
      Exceptions(ex.Message, "CheckItemQualityExistance")
    End Try
  End Function
  ''' <summary>
  ''' The reply is split on semicolons. Field 0 goes to the transporter cell and field 1 to the
  ''' haste cell. Field 4 is the TDS rate, field 5 goes to _SDays and cell (3,1), and field 8 goes
  ''' to cell (2,1). A reply with two to eight fields throws after the earlier cells were written.
  ''' The error is reported, and the broker is still loaded in Finally.
  ''' </summary>
  Private Sub SetAccountMiscInfo(ByVal MAccountID As Integer)
    Dim dt As String = Services.GetAccountMiscInfo(MAccountID, _CompanyID, conn)
    Dim arrData As String() = dt.Split(";")
    Try
      Cursor = Cursors.WaitCursor


      If arrData.Length > 1 Then
        With flx_Misc
          .Item(0, 7) = arrData(0).ToUpper
          flx_Misc_Defalt.Item(1, 1) = arrData(1).ToUpper
          SetTDSPercentage(Val(arrData(4)))

          ' Int converts the text to a number and drops the fraction, e.g. "30.5" gives 30.
          ' Non-numeric text throws and is reported.
          _SDays = Int(arrData(5))


          flx_Misc_Defalt.Item(3, 1) = _SDays

          flx_Misc_Defalt.Item(2, 1) = arrData(8)

        End With
      End If
    Catch ex As Exception
      Exceptions(ex.Message, "SetAccountMiscInfo")
    Finally
      LoadAccountBroker(MAccountID)
      arrData = Nothing
      Cursor = Cursors.Default
    End Try

  End Sub
  ''' <summary>
  ''' Each row with a positive TransID and TDS behaviour gets the new rate and is recalculated
  ''' through CalculateAddLessValue. One warning is shown per such row.
  ''' </summary>
  Private Sub SetTDSPercentage(ByVal TDSPerce As Double)
    Try
      With flx_AddLess
        If .Rows.Count > 1 Then
          For RW As Integer = 1 To .Rows.Count - 1
            If IsNothing(.Item(RW, flxALCols.TransID)) = False Then
              If Val(.Item(RW, flxALCols.TransID)) > 0 Then
                If .Item(RW, flxALCols.Behavior).ToString.ToUpper = "tds".ToUpper Then
                  .Item(RW, flxALCols.RateAmount) = TDSPerce
                  CalculateAddLessValue(RW)
                  MessageBox.Show("Verify TDS Rate/Amount value.", My.Application.Info.Title & " - Check TDS Value", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
              End If
            End If
          Next
        End If
      End With


    Catch ex As Exception
      Exceptions(ex.Message, "SetTDSPercentage")
    End Try
  End Sub
#End Region

  ''' <summary>
  ''' An empty bill is flagged. Otherwise billmaster is checked for the same account, bill text and
  ''' menu type under a different TrnasID, so the bill being edited does not match itself. The bill
  ''' text is escaped with MySqlHelper.EscapeString. A unique bill is copied, trimmed, into an empty
  ''' challan box.
  ''' </summary>
  Private Sub txt_Bill_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_Bill.Validating


    If txt_Bill.Text.Trim.Length = 0 Then
      ErrProvdr.SetError(txt_Bill, "Invalid Bill Number reference." & vbCrLf & "Bill Number should be provided.")
    Else
      If Services.EntryExist("billmaster", "(AcTrnasID=" & Val(txt_Account.Tag()) & ") AND (Bill='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_Bill.Text) & "') AND (MenuType=" & _mnuType & ") AND (TrnasID<>" & Val(txt_Bill.Tag) & ")", conn, False) Then
        ErrProvdr.SetError(txt_Bill, "Ambiguous Bill reference detected." & vbCrLf & "A Bill, with this reference already exist.")

      Else
        If txt_Challan.Text.Trim.Length = 0 Then
          txt_Challan.Text = txt_Bill.Text.Trim
        End If
        ErrProvdr.SetError(txt_Bill, "")
      End If
    End If
  End Sub

  Private Sub RefreshALDescriptionListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RefreshALDescriptionListToolStripMenuItem.Click
    RefreshAllData(EumRefresh.EntryType)
  End Sub

  ''' <summary>
  ''' Reloads the entry types first, so CalculateNETAmount(True) works from the fresh add/less list.
  ''' </summary>
  Private Sub RecalculateWithDefaultvaluesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RecalculateWithDefaultvaluesToolStripMenuItem.Click
    RefreshAllData(EumRefresh.EntryType)
    CalculateNETAmount(True)
  End Sub

  Private Sub btn_Refresh_Click(sender As Object, e As EventArgs) Handles btn_Refresh.Click
    ' Builds a format string with one zero per company decimal place: 2 gives "0.00", and 0 gives
    ' "0.".
    COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(_CompanyID, conn)), " ", "0")

    RefreshAllData(EumRefresh.All)
    RefreshExistedBills()
  End Sub
End Class
