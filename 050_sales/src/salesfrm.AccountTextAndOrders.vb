' Handles the sale-entry form's account selection and its order-items panel. Typing the first
' character into the main-account or party-account box opens an account lister, and the chosen row
' puts the account id in the box's Tag; a party choice also sets rates, discounts, cash-sale and
' SMS flags, terms and default grid cells. For BSCHALLAN entries, ShowOrderItems overlays a panel
' on the add/less area. It calls GetOrder to read the order identified by ORDER_ID,
' SetOrderMonitorGrd to build flx_orderitems columns from the order's template, and LoadOrderItems
' to copy the matching fields. Moving between entry-grid rows then scrolls that panel to the line
' with the same ITEMCODE.
Imports System.Math
Imports System.Data.OleDb
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Listers
Imports RaldaDor.commonCls
Imports GARRETRA.Messaging
Imports GARRETRA.ValidationRules
Imports sysmanage
Imports GARRETRA.Options
Imports ExpressionEv.VBExpressionEval
Partial Public Class salesfrm
    Inherits System.Windows.Forms.Form

#Region "DATA FIELDS"
#End Region

#Region "Controls"
#End Region

#Region "Defined Methods"

    ''' <summary>
    ''' Runs only when the first three characters of _CoNature are "AGE", in any case. pBillid is
    ''' first looked up as a billmaster TrnasID limited to MenuType 2201–2299. That row's BRKCHLNID
    ''' replaces pBillid, and every recdtrn_ag row with that BRKCHLNID gets FullPaid set to upd,
    ''' with Nothing stored as an empty string. With no matching billmaster row nothing is updated,
    ''' and errors are reported through Exceptions rather than thrown.
    ''' </summary>
    Private Sub ClearAgencyCommissionReport(ByVal pBillid As Integer, ByVal upd As String)
        Dim ODT As New DataTable
        Dim SQL As String = ""
        Try
            If Mid(_CoNature, 1, 3).ToUpper = "AGE" Then
                SQL = "select BRKCHLNID from billmaster where (TrnasID=" & pBillid & ") and (MenuType between 2201 and 2299);"
                ODT = Services.ExecuteQuery(SQL, conn).Tables(0)
                If ODT.Rows.Count > 0 Then
                    pBillid = Val(ODT.Rows(0)("BRKCHLNID"))
                    ' upd is escaped before being joined into the SQL, while the ids are integers
                    ' and need no quoting. The trailing commit writes the change at once.
                    SQL = "update recdtrn_ag set FullPaid='" & MySqlHelper.EscapeString(If(upd, "")) & "' where (BRKCHLNID=" & pBillid & "); commit;"
                    Services.ExecuteQuery(SQL, True, conn)
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ClearAgencyCommissionReport")
        Finally
            ODT.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Scans the list in order and returns True at the first element whose Val equals chid, so
    ''' non-numeric entries count as 0. An empty list returns False.
    ''' </summary>
    Private Function Searchbillid(ByVal chid As Integer, ByVal aryLstchid As ArrayList) As Boolean
        Searchbillid = False
        Try
            For i As Integer = 0 To aryLstchid.Count - 1
                If Val(aryLstchid.Item(i)) = chid Then
                    Searchbillid = True : Exit For
                End If
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "Searchbillid")
        End Try
    End Function

#End Region

#Region "Text Changed Events"

    ''' <summary>
    ''' The lister opens only when the box holds exactly one non-blank character, so typing "A"
    ''' searches with "A". When the lister writes the full account name back, this handler fires
    ''' again, but the longer text matches no branch and nothing re-runs. Clearing the box resets
    ''' the Tag to 0 and zeroes the TDS percentage and settlement days.
    ''' </summary>
    Private Sub txt_Account_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_Account.TextChanged
        Dim odt As New DataTable
        Try
            If txt_Account.Text.Trim.Length = 0 Then
                txt_Account.Tag = 0
                _TDSPercentage = 0
                _SDays = 0
            ElseIf txt_Account.Text.Trim.Length = 1 Then
                '--- Normal Account Lister
                CASH_SALE = False
                FORCE_TO_SMS = False
                Dim dLister As New accountLister.listerfrm
                ' The main account's Tag is passed to the lister, so the party search depends on
                ' which main account is already chosen.
                odt = dLister.LoadLister(Me.MdiParent, 0, txt_Account.Text, "0", _CompanyID, conn, 0, Val(txt_MainAc.Tag))
                If odt.Rows.Count > 0 Then
                    txt_Account.Tag = odt.Rows(0).Item("TrnasID")
                    txt_Account.Text = odt.Rows(0).Item("Account")
                    _ComnFunc.SaveExplorerHandler(_DSerial, _mnuType, txt_Account.Tag, conn)
                    flx_Misc_Defalt.Item(0, 1) = odt.Rows(0).Item("Broker")
                    flx_Misc_Defalt.Rows(0).UserData = Val(odt.Rows(0).Item("BROKER_ID"))
                    ' In edit mode the saved pack rate, discount, percentage and rate level are
                    ' kept; only a new entry takes them from the account.
                    If EditMode Then
                        If Val(flx_Misc_Defalt.Rows(0).UserData) = 0 Then
                        End If
                    Else
                        PACK_RATE = Val(odt.Rows(0).Item("PCK_RATE"))
                        _DISC_PERC = Val(odt.Rows(0).Item("PDISC"))
                        If Val(odt.Rows(0).Item("Percentage")) = 0 Then
                            _ADAT_PERC = 0.0
                        Else
                            _ADAT_PERC = Val(odt.Rows(0).Item("Percentage"))
                        End If
                        ' The rate level follows the party's LEVELS only in PARTYWISE mode,
                        ' ITEMWISE resets the combo to its first entry, and any other option value
                        ' leaves it unchanged.
                        If APP_OPTIONS.CO_ITEM_RATE_LEVEL = "PARTYWISE" Then
                            CMB_RATE_LVL.SelectedIndex = CMB_RATE_LVL.FindStringExact(odt.Rows(0).Item("LEVELS"))
                        ElseIf APP_OPTIONS.CO_ITEM_RATE_LEVEL = "ITEMWISE" Then
                            CMB_RATE_LVL.SelectedIndex = 0
                        End If
                    End If
                    SetTerms(Val(txt_Account.Tag))

                    If odt.Rows(0).Item("AC_TR_TYPE").ToString.Trim.ToUpper = "CASH" Then
                        Me.CASH_SALE = True
                    Else
                        Me.CASH_SALE = False
                    End If
                    ' For cash sales with the extra-address option set to "1", a dialog prefilled
                    ' with the current values collects a party name and three address lines. An
                    ' empty result clears all four, while a Nothing result leaves them unchanged.
                    If CASH_SALE Then
                        If APP_OPTIONS.CO_SALE_SHOW_EX_ADD = "1" Then
                            Dim oxdt As New DataTable
                            Dim xpd As New xtraPartyData
                            oxdt = xpd.xShow(Me.MdiParent, _PARTYNAME, _PARTYADD1, _PARTYADD2, _PARTYADD3)
                            If Not IsNothing(oxdt) Then
                                If oxdt.Rows.Count > 0 Then
                                    _PARTYNAME = oxdt.Rows(0).Item("PARTY")
                                    _PARTYADD1 = oxdt.Rows(0).Item("ADD1")
                                    _PARTYADD2 = oxdt.Rows(0).Item("ADD2")
                                    _PARTYADD3 = oxdt.Rows(0).Item("ADD3")
                                Else
                                    _PARTYNAME = "" : _PARTYADD1 = "" : _PARTYADD2 = "" : _PARTYADD3 = ""
                                End If
                            End If
                            If Not IsNothing(oxdt) Then oxdt.Dispose()
                        End If
                    End If
                    ' Any SMS value other than "0" after trimming, including an empty one, forces
                    ' SMS.
                    If odt.Rows(0).Item("SMS").ToString.Trim.ToUpper = "0" Then
                        FORCE_TO_SMS = False
                    Else
                        FORCE_TO_SMS = True
                    End If
                    ' Focus skips the voucher box when it is read-only.
                    If txt_VucherNo.ReadOnly Then txt_Bill.Focus() Else txt_VucherNo.Focus()
                    If Not EditMode Then
                        _TDSPercentage = Val(odt.Rows(0).Item("TDSPER"))
                        ' Settlement days = SDAYS × CO_SALE_DHARA_DAYS + Percentage. For example,
                        ' SDAYS 2 with the option at 15 and Percentage 3 gives 33. Percentage is
                        ' the same column used for _ADAT_PERC above.
                        _SDays = Val(odt.Rows(0).Item("SDAYS")) * Val(APP_OPTIONS.CO_SALE_DHARA_DAYS) _
                            + Val(odt.Rows(0).Item("Percentage"))
                        If ALLOW_DESPATCH_DETAILS Then
                            flx_Misc.Item(1, 7) = odt.Rows(0).Item("CityName")
                        End If
                        SetAccountMiscInfo(txt_Account.Tag)
                    End If
                    ' Row 4 of the default grid records the party account's name and id, just as
                    ' row 0 records the broker.
                    flx_Misc_Defalt.Item(4, 1) = odt.Rows(0).Item("Account")
                    flx_Misc_Defalt.Rows(4).UserData = Val(odt.Rows(0).Item("TrnasID"))
                Else
                    ' When no row is chosen in the lister, the typed character stays in the box
                    ' but no account is linked.
                    txt_Account.Tag = 0
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            odt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same one-character trigger as the party box, but without trimming, so a single
    ''' space also opens the lister. The chosen id and name go to _mnuMasterAcID and
    ''' _mnuAccountName, the caption is rebuilt for new or edit mode, and focus moves to the party
    ''' box.
    ''' </summary>
    Private Sub txt_MainAc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txt_MainAc.TextChanged
        Dim odt As New DataTable
        Try
            If txt_MainAc.Text.Length = 0 Then
                txt_MainAc.Tag = 0
            ElseIf txt_MainAc.Text.Length = 1 Then
                Dim dLister As New accountLister.listerfrm
                ' Passes the party account's Tag, mirroring the party lister, which receives the
                ' main account's Tag.
                odt = dLister.LoadLister(Me.MdiParent, 0, txt_MainAc.Text, "0", _CompanyID, conn, 0, Val(txt_Account.Tag))
                If odt.Rows.Count > 0 Then
                    txt_MainAc.Tag = odt.Rows(0).Item("TrnasID")
                    txt_MainAc.Text = odt.Rows(0).Item("Account")
                    _mnuMasterAcID = txt_MainAc.Tag : _mnuAccountName = txt_MainAc.Text
                    If Not EditMode Then
                        Me.Text = "New Sale Entry of " & txt_MainAc.Text & " [Voucher " & txt_VucherNo.Text & "]"
                    Else
                        Me.Text = "Sale Entry Edit of Voucher [" & txt_VucherNo.Text & "]"
                    End If
                    txt_Account.Focus()
                Else
                    txt_MainAc.Tag = 0
                End If
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FireLister")
        Finally
            odt.Dispose()
        End Try
    End Sub

#End Region

#Region "control events"

    Private Sub cmb_taxtype_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_taxtype.KeyDown
        ' Enter acts like Tab and moves to the next control.
        If e.KeyCode = Windows.Forms.Keys.Enter Then SendKeys.Send("{TAB}") : Exit Sub
    End Sub

#End Region

#Region "Leave Events"

    Private Sub flx_AddLess_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_AddLess.Leave
        ShowPurDharaList(False)
    End Sub

    Private Sub flx_Entry_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx_Entry.Leave
        ' The order panel is hidden on leaving the grid only for BSCHALLAN entries; other natures
        ' leave it as it is.
        If EPT_NATURE = "BSCHALLAN" Then
            ShowOrderItems(False)
        End If
    End Sub

#End Region

#Region "Order Items"
    ''' <summary>
    ''' Showing places the panel over the add/less group box at the entry grid's width and sizes the
    ''' order grid inside with 5-pixel margins. The panel becomes visible only when GetOrder returns
    ''' 1, so a failed load leaves it hidden. Hiding also sends it behind other controls.
    ''' </summary>
    Private Sub ShowOrderItems(ByVal mShow As Boolean)
        Try
            If mShow Then
                GP_ORDER.Top = gpBx_AddLess.Top : GP_ORDER.Left = gpBx_AddLess.Left
                GP_ORDER.Height = gpBx_AddLess.Height : GP_ORDER.Width = flx_Entry.Width
                flx_orderitems.Height = GP_ORDER.Height - flx_orderitems.Top - 5
                flx_orderitems.Width = GP_ORDER.Width - flx_orderitems.Left - 5
                If GetOrder() > 0 Then
                    GP_ORDER.Visible = True : GP_ORDER.BringToFront()
                End If
            Else
                GP_ORDER.Visible = False
                GP_ORDER.SendToBack()
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ShowOrderItems")
        End Try
    End Sub
    ''' <summary>
    ''' Returns 1 only when the order header exists, its template builds the grid and the items
    ''' load; otherwise it returns 0. The query gives one row per ctrans line in SRNO order, each
    ''' carrying the header fields and the party as "name, city".
    ''' </summary>
    Private Function GetOrder() As Integer
        GetOrder = 0
        Dim SQL As String = ""
        Dim dTble As New DataTable
        Try
            SQL = "SELECT CONCAT(`accountmaster`.AcName,', ',`accountmaster`.CityName) AS PARTY, " & _
                        "billmaster.`EPTID` AS EPT_ID,billmaster.`Bill` as ORDER_NO,billmaster.`BillDate` as ORDER_DT, " & _
                        "`ctrans`.* " & _
                        "FROM `billmaster` " & _
                        "INNER JOIN `ctrans` ON (`billmaster`.TrnasID = `ctrans`.BILLTRANSID) " & _
                        "INNER JOIN `accountmaster` ON (`billmaster`.AcTrnasID = `accountmaster`.TrnasID) " & _
                        "WHERE (`billmaster`.TrnasID = " & ORDER_ID.ToString & ") " & _
                        "ORDER BY ctrans.`SRNO`;"
            Using adp As New MySqlDataAdapter(SQL, conn)
                adp.Fill(dTble)
            End Using
            If dTble.Rows.Count > 0 Then
                ' The template id comes from the first row, since every row repeats the same
                ' header.
                If SetOrderMonitorGrd(dTble.Rows(0).Item("EPT_ID")) Then
                    lbl_order_party.Text = dTble.Rows(0).Item("PARTY")
                    txtPurPrder.Text = dTble.Rows(0).Item("ORDER_NO")
                    If LoadOrderItems(dTble) Then GetOrder = 1
                End If
            End If
        Catch ex As Exception
            GetOrder = 0
            Exceptions(ex.Message, "GetOrder")
        Finally
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds flx_orderitems from scratch with a single header row: a fixed Sr.No column, a
    ''' hidden ITEMCODE column, then one column per template row. Five template rows therefore give
    ''' seven columns. Each template column stores TrnasID, Editable, ShowSum, ColFormula and
    ''' ShowInBill in its UserData, joined by "|". Returns False if any step throws.
    ''' </summary>
    Private Function SetOrderMonitorGrd(ByVal eptid As Integer) As Boolean
        SetOrderMonitorGrd = False
        Dim odt As New DataTable, i As Integer = 0
        Try
            odt = Services.GetEPTemplateData(eptid, conn).Tables(0)
            With flx_orderitems
                .Redraw = False
                .Rows.Count = 1 : .Rows.Fixed = 1
                .Cols.Count = odt.Rows.Count + 2 : .Cols.Fixed = 1
                .Item(0, i) = "Sr.No" : .Cols(i).Name = "SrNo" : .Cols(i).DataType = GetType(String)
                .Cols(i).Width = 45 : i += 1
                .Item(0, i) = "ITEMCODE" : .Cols(i).Name = "ITEMCODE" : .Cols(i).DataType = GetType(Integer)
                .Cols(i).Width = 45 : .Cols(i).Visible = False : i += 1
                For Each r As DataRow In odt.Rows
                    .Item(0, i) = StrConv(r.Item("ColText"), VbStrConv.ProperCase)
                    .Cols(i).Name = r.Item("ColDBField") : .Cols(i).UserData = r.Item("TrnasID") & "|" & r.Item("Editable") & _
                        "|" & r.Item("ShowSum") & "|" & r.Item("ColFormula") & "|" & r.Item("ShowInBill")
                    .Cols(i).Width = Val(r.Item("ColWidth_Other"))
                    SetGrdColDataType(flx_orderitems, i, r.Item("ColDataType"), Integer.Parse(r("decimals").ToString()))
                    i += 1
                Next
                ' DESC1 takes whatever width the other visible columns leave, less 20. For
                ' example, a grid 800 wide whose other visible columns total 500 gives DESC1 a
                ' width of 280.
                Dim x As Integer = 0
                For j As Integer = 0 To .Cols.Count - 1
                    If .Cols(j).Visible Then
                        If Not .Cols(j).Name.ToUpper = "DESC1" Then
                            x += .Cols(j).Width
                        End If
                    End If
                Next
                .Cols("DESC1").Width = .Width - x - 20
                .Redraw = True
            End With
            SetOrderMonitorGrd = True
        Catch ex As Exception
            SetOrderMonitorGrd = False
            Exceptions(ex.Message, "SetOrderMonitorGrd")
        Finally
            odt.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Picks the type from the first three letters of the type name, in any case. "int" gives a
    ''' right-aligned Integer, "dou" a right-aligned Double with pDecimals zeros after the point (2
    ''' gives "0.00"), "tin" a centred Boolean, and anything else a left-aligned String.
    ''' </summary>
    Private Sub SetGrdColDataType(ByVal mCol As Integer, ByVal mDType As String, ByVal pDecimals As Integer)
        With flx_orderitems
            Select Case Mid(mDType, 1, 3).ToUpper
                Case "int".ToUpper
                    .Cols(mCol).DataType = GetType(Integer)
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                Case "dou".ToUpper
                    .Cols(mCol).DataType = GetType(Double)
                    .Cols(mCol).Format = "0." & Replace(Space(pDecimals), " ", "0")
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
                Case "tin".ToUpper
                    .Cols(mCol).DataType = GetType(Boolean)
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                Case Else
                    .Cols(mCol).DataType = GetType(String)
                    .Cols(mCol).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.LeftCenter
            End Select
        End With
    End Sub
    ''' <summary>
    ''' The grid gets one row per table row plus the header, so table row N lands in grid row N.
    ''' Only table columns that FindItemCol matches to a grid column are copied; grid columns the
    ''' query lacks stay blank. SRNO is padded to three digits (7 becomes "007"), and date columns
    ''' keep the first 10 characters of their string form. dTble is disposed here, so callers must
    ''' not use it afterwards.
    ''' </summary>
    Private Function LoadOrderItems(dTble As DataTable) As Boolean
        LoadOrderItems = False
        Dim ctr As Integer = 0
        Try
            With flx_orderitems
                .Redraw = False
                .Rows.Count = dTble.Rows.Count + 1
                For Each r As DataRow In dTble.Rows
                    ctr += 1
                    For Each xcol As DataColumn In dTble.Columns
                        If FindItemCol(xcol.ColumnName) Then
                            If xcol.ColumnName.ToUpper = "SRNO" Then
                                .Item(ctr, xcol.ColumnName) = Val(r.Item(xcol)).ToString("000")
                            ElseIf xcol.DataType.ToString.ToUpper.Contains("DATE") Then
                                .Item(ctr, xcol.ColumnName) = Mid(r.Item(xcol).ToString, 1, 10)
                            Else
                                .Item(ctr, xcol.ColumnName) = r.Item(xcol)
                            End If
                        End If
                    Next
                Next
                .Redraw = True
            End With
            LoadOrderItems = True
        Catch ex As Exception
            LoadOrderItems = False
            Exceptions(ex.Message, "LoadBillItems")
        Finally
            dTble.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Compares the name with every grid column name, ignoring case; LoadOrderItems calls it once
    ''' per table column for each row.
    ''' </summary>
    Private Function FindItemCol(ByVal columnname As String) As Boolean
        FindItemCol = False
        Try
            With flx_orderitems
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Name.ToUpper = columnname.ToUpper Then
                        FindItemCol = True : Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            FindItemCol = False
            Exceptions(ex.Message, "FindItemCol")
        End Try
    End Function
    ''' <summary>
    ''' Acts only when the row changes, so column moves within a row are ignored. It searches the
    ''' order grid's ITEMCODE column for the ITEMCODE shown in the new entry row, from row 1
    ''' downward, case-insensitive, whole cell and without wrapping. A match is selected and
    ''' scrolled to the top; no match leaves the panel unchanged.
    ''' </summary>
    Private Sub flx_Entry_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles flx_Entry.AfterRowColChange
        Try
            If e.NewRange.r1 = e.OldRange.r1 Then Exit Sub
            If GP_ORDER.Visible Then
                With flx_orderitems
                    Dim lRow As Integer = .FindRow(flx_Entry.GetDataDisplay(e.NewRange.r1, "ITEMCODE"), 1, flx_orderitems.Cols("ITEMCODE").Index, False, True, False)
                    If lRow >= 0 Then
                        .Row = lRow : .TopRow = lRow
                    End If
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "FE_AFTRCCNG")
        End Try
    End Sub
#End Region

#Region "text box validating"

    ''' <summary>
    ''' Recalculates the net amount when this field is validated, but skips it while the net amount
    ''' is still zero.
    ''' </summary>
    Private Sub txt_encng_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txt_encng.Validating
        If NET_AMOUNT = 0 Then Exit Sub
        CalculateNETAmount(False)
    End Sub

#End Region

End Class
