' Handles the purchase order's party lookup, its party-specific terms, and the building and
' handling of the entry grid with its totals grid. A key press in the customer box opens the party
' lister and fills in the chosen party. For a new document it also fills destination, transport
' and broker, then moves focus to the bill number. SetEntryPad reads company settings and the
' template rows, and adds every column to flxEntry and flxTotal together, so a column index means
' the same field in both grids. After a cell edit, focus moves to the next column, then formulas,
' serial numbers and the net amount are recalculated.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations

Partial Public Class xtraPurchOrder
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Variables"

#End Region

#Region "PARTY ACCOUNT`S KEY PRESS"
    ''' <summary>
    ''' Dot clears the party, resets its Tag to 0 and disables Save. A letter opens the lister with
    ''' the typed character. Space searches with the current text. Enter searches only while no
    ''' party is chosen. Any other key is left unhandled and reaches the text box.
    ''' </summary>
    Private Sub TXT_CUSTOMER_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TXT_CUSTOMER.KeyPress
        ' The lister is created on every key press, including keys no case handles, so it is
        ' disposed at the end if no branch has disposed it already.
        Dim XP As New xtraLister(_CONN, True)
        ' The character is upper-cased before Asc, so lowercase letters also fall in 65 To 90; for
        ' example "b" becomes "B", which is 66. The lister still receives e.KeyChar as typed.
        Select Case Asc(e.KeyChar.ToString.ToUpper)
            Case 46 ''dot
                e.Handled = True
                TXT_CUSTOMER.Text = ""
                TXT_CUSTOMER.Tag = 0
                Me.btnSave.Enabled = False
            Case 65 To 90 'A-Z
                e.Handled = True
                ' A Nothing result means no party was picked, and the form is left unchanged.
                ' Otherwise only the first returned row is used.
                Dim Gtbl As DataTable = XP.xShow(MyBase.MdiParent, e.KeyChar, 3, 0, _COMPANYID, True, 0)
                If Not IsNothing(Gtbl) Then
                    TXT_CUSTOMER.Text = Gtbl.Rows(0).Item("PARTY")
                    TXT_CUSTOMER.Tag = Gtbl.Rows(0).Item("P_ID")
                    ' In edit mode only the party itself is replaced; the saved destination,
                    ' transport and broker are kept.
                    If Not _EDITMODE Then
                        txtDest.Text = Gtbl.Rows(0).Item("P_CITY")
                        cmbTransp.Text = Gtbl.Rows(0).Item("P_TRANSPORT")
                        TXT_BROKER.Text = Gtbl.Rows(0).Item("BROKER")
                        ' Val turns an empty or non-numeric BRKID into 0.
                        TXT_BROKER.Tag = Val(Gtbl.Rows(0).Item("BRKID"))
                    End If
                End If
                XP.Dispose()
                TXT_BILNO.SelectAll()
                TXT_BILNO.Focus()
            Case 32
                e.Handled = True 'blank space
                Dim Gtbl As DataTable = XP.xShow(MyBase.MdiParent, TXT_CUSTOMER.Text, 3, 0, _COMPANYID, True, 0)
                If Not IsNothing(Gtbl) Then
                    TXT_CUSTOMER.Text = Gtbl.Rows(0).Item("PARTY")
                    TXT_CUSTOMER.Tag = Gtbl.Rows(0).Item("P_ID")
                    If Not _EDITMODE Then
                        txtDest.Text = Gtbl.Rows(0).Item("P_CITY")
                        cmbTransp.Text = Gtbl.Rows(0).Item("P_TRANSPORT")
                        TXT_BROKER.Text = Gtbl.Rows(0).Item("BROKER")
                        TXT_BROKER.Tag = Val(Gtbl.Rows(0).Item("BRKID"))
                    End If
                End If
                XP.Dispose()
                TXT_BILNO.SelectAll()
                TXT_BILNO.Focus()
            Case 13
                ' A Tag of 0 means no party has been chosen yet. When one is already set,
                ' e.Handled stays False and Enter only moves focus to the bill number.
                If Val(TXT_CUSTOMER.Tag) = 0 Then
                    e.Handled = True
                    Dim Gtbl As DataTable = XP.xShow(MyBase.MdiParent, TXT_CUSTOMER.Text, 3, 0, _COMPANYID, True, 0)
                    If Not IsNothing(Gtbl) Then
                        TXT_CUSTOMER.Text = Gtbl.Rows(0).Item("PARTY")
                        TXT_CUSTOMER.Tag = Gtbl.Rows(0).Item("P_ID")
                        If Not _EDITMODE Then
                            txtDest.Text = Gtbl.Rows(0).Item("P_CITY")
                            cmbTransp.Text = Gtbl.Rows(0).Item("P_TRANSPORT")
                            TXT_BROKER.Text = Gtbl.Rows(0).Item("BROKER")
                            TXT_BROKER.Tag = Val(Gtbl.Rows(0).Item("BRKID"))
                        End If
                    End If
                    XP.Dispose()
                End If
                TXT_BILNO.SelectAll()
                TXT_BILNO.Focus()
        End Select
        ' The letter and space branches, and the Enter branch when it searches, already dispose
        ' the lister, so IsDisposed prevents a second Dispose.
        If Not XP.IsDisposed Then XP.Dispose()

    End Sub
#End Region

#Region "LOAD TERMS OF Party`s"
    ''' <summary>
    ''' Runs only when the LOAD_CUSTOMER_TERMS setting equals 1; otherwise the terms box is left as
    ''' it is. When terms are found, defaultTerm goes first and its duplicates are skipped, ignoring
    ''' case and spaces. For example, a default of "Net 30" with rows "net 30 " and "Cash" gives the
    ''' items "Net 30" and "Cash", and index 0 is selected.
    ''' </summary>
    Private Sub LoadMultipleTerms(Optional ByVal defaultTerm As String = "")
        Dim nSup_ID As Integer = Val(TXT_SUPPLIER.Tag)
        Dim nCust_ID As Integer = Val(TXT_CUSTOMER.Tag)
        Dim sSQL As String = ""

        Dim xTable As New DataTable
        Try
            If _CONFIG.GetTagValue(ConfigTags.LOAD_CUSTOMER_TERMS, _CONN, 0) = 1 Then
                ' Both ids come from Val of the Tags, so an unset party gives 0 and the query then
                ' returns no rows for that side.
                sSQL = "select TERMS from terms_ag where (SUP_ID=" & nSup_ID & ") and (CUST_ID=" & nCust_ID & ") order by TrnasID;"
                xTable = _Services.ExecuteQuery(sSQL, _CONN).Tables(0)
                CMBTerms.Properties.BeginUpdate()
                If xTable.Rows.Count > 0 Then
                    With CMBTerms
                        ' The list is cleared first; a default term, if given, is added first.
                        .Properties.Items.Clear()
                        If defaultTerm.Trim.Length > 0 Then .Properties.Items.Add(defaultTerm)
                        For Each R As DataRow In xTable.Rows
                            If defaultTerm.Trim.ToUpper <> R("TERMS").ToString.Trim.ToUpper Then
                                .Properties.Items.Add(R("TERMS").ToString)
                            End If
                        Next
                        .SelectedIndex = 0
                    End With

                Else
                    ' With no stored terms, the list is emptied and the default is shown as plain
                    ' text with no item selected.
                    CMBTerms.Properties.Items.Clear()
                    CMBTerms.Text = defaultTerm
                    CMBTerms.SelectedIndex = -1
                End If
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadMultipleTerms]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The Finally block runs on success and on error, so the table is always disposed and
            ' the combo's update is always ended.
            xTable.Dispose()
            Me.CMBTerms.Properties.EndUpdate()
        End Try
    End Sub
#End Region

#Region "SET ENTRY PAD ON FLEX GRID"
    ''' <summary>
    ''' Returns True only when the template has rows and the grids are built. An empty template or
    ''' any exception returns False after a message. Column 0 is Sr.No, then one column per template
    ''' row in template order, then a hidden ITEMCODE. Hidden ITCODE, STOCK and PARTY_ID columns
    ''' follow only when the template lacks them. A 5-row template gives 6, then 7 columns, and at
    ''' most 10.
    ''' </summary>
    Private Function SetEntryPad() As Boolean
        SetEntryPad = False
        Dim xTable As New DataTable
        Dim nCol As Integer = 0
        Try
            'Set Flex Grid Appearance & Define Flexgrids
            _Services.SetFlexGridAppearance(Me, _BCKCOLOR, 0, TextAlignEnum.CenterCenter, False)

            'Get Company Level Settings
            xTable = _Services.GetEPTMasterEntries(_EPTID, _CONN)
            ' If several master rows are returned, the last row's values are the ones kept.
            For Each R As DataRow In xTable.Rows
                If Val(R.Item("Partywise_item")) = 1 Then
                    _PARTYWISE_ITEMS = ProductManageMode.PARTYWISE_ITEMS
                Else
                    _PARTYWISE_ITEMS = ProductManageMode.PARTYLESS_ITEMS
                End If
                ' Only the string "1" gives True; any other value gives False.
                ROUNDOFF_NET_AMT = IIf(R.Item("rndoff_net") = "1", True, False)
                REPEAT_PARTY_ACCOUNT = IIf(R.Item("rep_party_ac") = "1", True, False)
            Next

            'Now Load selected template
            xTable.Clear()
            xTable = _Services.GetEPTemplateData(_EPTID, _CONN).Tables(0)
            If xTable.Rows.Count <= 0 Then
                XtraMessageBox.Show("Invalid entry pad template.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Function
            Else
                'Now Define Flexgrid , assign its properties
                flxEntry.Styles.Normal.Border.Color = Color.Gainsboro
                ' The extra column is for Sr.No. flxTotal is given the same count so its column
                ' indexes match flxEntry.
                flxEntry.Cols.Count = xTable.Rows.Count + 1 ''SR_NO With ACType column
                flxTotal.Cols.Count = flxEntry.Cols.Count

                'First Column is SR_NO
                flxEntry(0, nCol) = "Sr.No"
                flxEntry.Cols(nCol).Name = "SrNo"
                flxEntry.Cols(nCol).Width = 45
                flxEntry.Cols(nCol).DataType = GetType(String)

                flxTotal(0, nCol) = ""
                flxTotal.Cols(nCol).Width = 45
                flxTotal.Cols(nCol).Name = flxEntry.Cols(nCol).Name

                nCol += 1 'Set from second column

                'First Add All Entries which we have added to template
                For Each R As DataRow In xTable.Rows
                    flxEntry(0, nCol) = StrConv(R.Item("ColText"), VbStrConv.ProperCase)

                    flxEntry.Cols(nCol).Name = R.Item("ColDBField")
                    flxTotal.Cols(nCol).Name = R.Item("ColDBField")

                    ' The template attributes are joined with "|" in this order: TrnasID,
                    ' Editable, ShowSum, ColFormula, ShowInBill, then colType trimmed and
                    ' upper-cased.
                    flxEntry.Cols(nCol).UserData = R.Item("TrnasID") & "|" & R.Item("Editable") & "|" & R.Item("ShowSum") & "|" & R.Item("ColFormula") & "|" & R.Item("ShowInBill") & "|" & R.Item("colType").ToString.Trim.ToUpper

                    ' Non-editable columns get the same _BCKCOLOR passed to the grid appearance
                    ' setup above.
                    If R.Item("Editable") = "0" Then flxEntry.Cols(nCol).StyleNew.BackColor = _BCKCOLOR  ''Chnage backcolor of Non-editable cells

                    ' Integer.Parse throws on a non-numeric decimals value; the Catch below then
                    ' shows the error and the function returns False.
                    SetGrdColDataType(flxEntry, nCol, R.Item("ColDataType"), Integer.Parse(R.Item("decimals").ToString))
                    SetGrdColDataType(flxTotal, nCol, R.Item("ColDataType"), Integer.Parse(R.Item("decimals").ToString))

                    'Set Col Width
                    flxEntry.Cols(nCol).Width = Val(R.Item("ColWidth_other"))
                    flxTotal.Cols(nCol).Width = Val(R.Item("ColWidth_other"))

                    nCol += 1

                Next
                ' After the loop, nCol equals the old column count, so this added column sits at
                ' index nCol and becomes ITEMCODE.
                flxEntry.Cols.Count += 1
                flxTotal.Cols.Count += 1

                'Add Product item code
                flxEntry(0, nCol) = "ITEMCODE"
                flxEntry.Cols(nCol).Name = "ITEMCODE"

                ''Hide these columns 
                flxEntry.Cols(nCol).Visible = False

                flxTotal(0, nCol) = ""
                flxTotal.Cols(nCol).Name = flxEntry.Cols(nCol).Name
                ''Hide these columns 
                flxTotal.Cols(nCol).Visible = flxEntry.Cols(nCol).Visible

                'Add additional Columns to Grid for the use in Invoice Printing
                If Not IsColumnExisted("ITCODE") Then

                    flxEntry.Cols.Count += 1
                    flxTotal.Cols.Count += 1

                    nCol += 1 'Next Col for ITCODE
                    flxEntry(0, nCol) = "CODE"
                    flxEntry.Cols(nCol).Name = "ITCODE"

                    ''Hide these columns 
                    flxEntry.Cols(nCol).Visible = False
                    flxEntry.Cols(nCol).DataType = GetType(String) ''ITEMCODE is string

                    flxTotal(0, nCol) = ""
                    flxTotal.Cols(nCol).Name = flxEntry.Cols(nCol).Name
                    ''Hide these columns 
                    flxTotal.Cols(nCol).Visible = flxEntry.Cols(nCol).Visible
                End If

                If Not IsColumnExisted("STOCK") Then

                    flxEntry.Cols.Count += 1
                    flxTotal.Cols.Count += 1

                    nCol += 1 'Next Col for STOCK
                    flxEntry(0, nCol) = "STOCK"
                    flxEntry.Cols(nCol).Name = "STOCK"

                    ''Hide these columns 
                    flxEntry.Cols(nCol).Visible = False
                    flxEntry.Cols(nCol).DataType = GetType(Double)

                    flxTotal(0, nCol) = ""
                    flxTotal.Cols(nCol).Name = flxEntry.Cols(nCol).Name
                    ''Hide these columns 
                    flxTotal.Cols(nCol).Visible = flxEntry.Cols(nCol).Visible
                End If

                If Not IsColumnExisted("PARTY_ID") Then

                    flxEntry.Cols.Count += 1
                    flxTotal.Cols.Count += 1

                    nCol += 1 'Next Col for PARTY_ID
                    flxEntry(0, nCol) = "PARTY_ID"
                    flxEntry.Cols(nCol).Name = "PARTY_ID"

                    ''Hide these columns 
                    flxEntry.Cols(nCol).Visible = False
                    flxEntry.Cols(nCol).DataType = GetType(Integer)

                    flxTotal(0, nCol) = ""
                    flxTotal.Cols(nCol).Name = flxEntry.Cols(nCol).Name
                    ''Hide these columns 
                    flxTotal.Cols(nCol).Visible = flxEntry.Cols(nCol).Visible
                End If

                'Insert Row At Last
                InsertNewRowAtLast(flxEntry)
                Return True
            End If
        Catch ex As Exception
            SetEntryPad = False
            XtraMessageBox.Show("[SetEntryPad]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            xTable.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Chooses the type from the first three letters, ignoring case. "int..." gives Integer with
    ''' format "0". "dou..." gives Double with pDecimals zeros, so 2 gives "0.00". "tin..." gives a
    ''' centred Boolean. Anything else, such as "decimal", gives left-aligned String.
    ''' </summary>
    Private Sub SetGrdColDataType(ByVal flxGrd As C1FlexGrid, ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flxGrd
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = GetType(Integer)
                    .Cols(mCol).Format = "0"
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter

                Case "dou".ToUpper
                    .Cols(mCol).DataType = GetType(Double)
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.RightCenter

                Case "tin".ToUpper
                    .Cols(mCol).DataType = GetType(Boolean)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                Case Else
                    .Cols(mCol).DataType = GetType(String)
                    .Cols(mCol).StyleNew.TextAlign = TextAlignEnum.LeftCenter
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Compares names in flxEntry only, ignoring case and surrounding spaces; Sr.No and ITEMCODE
    ''' are included in the search.
    ''' </summary>
    Private Function IsColumnExisted(ByVal fldName As String) As Boolean
        IsColumnExisted = False
        With flxEntry
            For I As Integer = 0 To .Cols.Count - 1
                If .Cols(I).Name.ToUpper.Trim = fldName.Trim.ToUpper Then
                    IsColumnExisted = True
                    Exit For
                End If
            Next
        End With
    End Function
#End Region

#Region "FLX BUTTONS AND AUTHENTICATIONS"

    ''' <summary>
    ''' Realigns the grid columns whenever the form is resized.
    ''' </summary>
    Private Sub xtraPurchdetails_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        AlignGrdCols()
    End Sub

    ''' <summary>
    ''' If a "per" column exists, the hidden STOCK value is copied from PCS when per is "P",
    ''' otherwise from QTY. MoveToNextCol then decides where to go: -2 goes to desc1 on the next
    ''' row, -1 appends a new row, and any other value is the next column index.
    ''' </summary>
    Private Sub flxEntry_AfterEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxEntry.AfterEdit
        Dim nNextCol As Integer
        Try
            If FindColumn("per") >= 0 Then
                ' The value is trimmed and upper-cased display text, so "p" and " P " also select
                ' PCS.
                If flxEntry.GetDataDisplay(e.Row, "per").Trim().ToUpper() = "P" Then
                    flxEntry(e.Row, "STOCK") = Val(flxEntry.GetDataDisplay(e.Row, "PCS"))
                Else
                    flxEntry(e.Row, "STOCK") = Val(flxEntry.GetDataDisplay(e.Row, "QTY"))
                End If
            End If

            With flxEntry
                nNextCol = MoveToNextCol(flxEntry, e.Row, e.Col)
                Select Case nNextCol
                    Case -2
                        .Row = e.Row + 1
                        .Col = .Cols("desc1").Index
                    Case -1
                        InsertNewRowAtLast(flxEntry)
                    Case Else
                        .Col = nNextCol
                        ' Sends Enter to the grid so editing opens at once in the new cell.
                        SendKeys.Send("{ENTER}")
                End Select
            End With

        Catch ex As Exception
            XtraMessageBox.Show("[FLX-AEDT]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            'As purchase rate is changed then recalculate pcs rates etc
            EvaluatateFormulaAndTotals(e.Row)

            'Set Grd Srno
            SetGrdSrNos(flxEntry)

            'After evaluatation Setup fromulas based totals on flextotal
            EvaluatateFormulaAndTotals(e.Row)

            ' Runs inside the Finally block after both formula passes and the serial renumbering,
            ' so the net amount is recalculated even when the navigation above raised an error.
            CalculateNETAmount(True)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps each total column as wide as its entry column; this relies on SetEntryPad giving both
    ''' grids the same column order.
    ''' </summary>
    Private Sub flxEntry_AfterResizeColumn(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxEntry.AfterResizeColumn
        Try
            flxTotal.Cols(e.Col).Width = flxEntry.Cols(e.Col).Width
        Catch ex As Exception
            XtraMessageBox.Show("[FLX-ARCL]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

End Class
