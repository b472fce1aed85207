' Loads a saved sale challan back into the form for editing. LoadBillMaster copies the header row
' into text boxes, form fields and the two misc grids, reserves the bill for edit mode, shows
' balances and sets the broker text. LoadBillTransactions rebuilds the flx_Entry grid one row per
' stored line, uses CompareEPTColumns to match each data column to the grid column of the same
' name, and then recalculates every row. Both loaders report errors through Exceptions rather than
' throwing, and return True only once their main work is reached.
Imports GARRETRA.Listers.Factory
Imports GARRETRA.Listers
Imports sysmanage
Imports GARRETRA.Options.Interface
Imports EPTEngineEv
Imports C1.Win.C1FlexGrid

Partial Public Class SaleChallanForm
   Inherits System.Windows.Forms.Form

#Region " Local Variables "

#End Region

   ''' <summary>
   ''' _mnuType is passed to the query and then overwritten from the row's MenuType. The loop runs
   ''' once per returned row, so an empty table leaves the form untouched and returns False, and
   ''' with several rows the last one wins.
   ''' </summary>
   Private Function LoadBillMaster(ByVal BillTransID As Integer) As Boolean
      Dim bReturn As Boolean = False
      Dim ds As DataSet = New DataSet
      ds = Services.LoadBillMaster(BillTransID, _mnuType, conn)

      Dim dt As New DataTable
      dt = ds.Tables(0)

      Dim dr As DataRow
      Try
         For Each dr In dt.Rows
            ' Null columns fall back to 0 or an empty string. IIf yields an Object that is
            ' converted late into each target, so a text box given 0 shows "0".
            txt_Bill.Tag = IIf(IsDBNull(dr.Item("TrnasID")), 0, dr.Item("TrnasID"))
            txt_VucherNo.Text = IIf(IsDBNull(dr.Item("VoucherNo")), 0, dr.Item("VoucherNo"))
            txt_MainAc.Text = IIf(IsDBNull(dr.Item("MnuAcName")), "", dr.Item("MnuAcName"))
            txt_MainAc.Tag = IIf(IsDBNull(dr.Item("mnuAcTransID")), 0, dr.Item("mnuAcTransID"))
            _mnuMasterAcID = txt_MainAc.Tag
            _mnuAccountName = txt_MainAc.Text
            _mnuType = IIf(IsDBNull(dr.Item("MenuType")), 0, dr.Item("MenuType"))
            txt_Account.Text = IIf(IsDBNull(dr.Item("AcName")), "", dr.Item("AcName"))
            txt_Account.Tag = IIf(IsDBNull(dr.Item("AcTrnasID")), 0, dr.Item("AcTrnasID"))
            txt_Bill.Text = IIf(IsDBNull(dr.Item("Bill")), "", dr.Item("Bill"))
            txtmsk_Date.Text = IIf(IsDBNull(dr.Item("BillDate")), "", dr.Item("BillDate"))
            txt_pslipno.Text = IIf(IsDBNull(dr.Item("OrderNo")), "", dr.Item("OrderNo"))
            flx_Misc.Item(0, 7) = IIf(IsDBNull(dr.Item("TrnsName")), "", dr.Item("TrnsName"))
            flx_Misc_Defalt.Item(1, 1) = IIf(IsDBNull(dr.Item("HasteDesc")), "", dr.Item("HasteDesc"))
            flx_Misc.Item(0, 1) = IIf(IsDBNull(dr.Item("LRNumber")), 0, dr.Item("LRNumber"))
            flx_Misc.Item(0, 3) = IIf(IsDBNull(dr.Item("LRDate")), "", dr.Item("LRDate"))
            flx_Misc.Item(0, 5) = IIf(IsDBNull(dr.Item("CaseNo")), "", dr.Item("CaseNo"))
            flx_Misc.Item(1, 5) = IIf(IsDBNull(dr.Item("NoOfCases")), 0, dr.Item("NoOfCases"))
            flx_Misc.Item(1, 1) = IIf(IsDBNull(dr.Item("Weight")), "", dr.Item("Weight"))
            flx_Misc.Item(1, 3) = IIf(IsDBNull(dr.Item("Freight")), "", dr.Item("Freight"))
            flx_Misc.Item(1, 7) = IIf(IsDBNull(dr.Item("Destination")), "", dr.Item("Destination"))
            flx_Misc_Defalt.Item(2, 1) = IIf(IsDBNull(dr.Item("Dhara")), "", dr.Item("Dhara"))
            flx_Misc_Defalt.Item(3, 1) = IIf(IsDBNull(dr.Item("PayDays")), "", dr.Item("PayDays"))
            flx_Misc_Defalt.Item(5, 1) = IIf(IsDBNull(dr.Item("Remarks")), "", dr.Item("Remarks"))
            flx_Misc_Defalt.Item(4, 1) = IIf(IsDBNull(dr.Item("DeliveryAC")), "", dr.Item("DeliveryAC"))
            flx_Misc_Defalt.Rows(4).UserData = IIf(IsDBNull(dr.Item("DeliveryID")), 0, dr.Item("DeliveryID"))
            flx_Misc_Defalt.Item(0, 1) = IIf(IsDBNull(dr.Item("brokername")), "", dr.Item("brokername"))
            flx_Misc_Defalt.Rows(0).UserData = IIf(IsDBNull(dr.Item("brokerid")), 0, dr.Item("brokerid"))
            TXT_TARIF.Text = IIf(IsDBNull(dr.Item("TARIFNO")), "", dr.Item("TARIFNO"))
            cmbSalesMan.Text = IIf(IsDBNull(dr.Item("salesman")), "", dr.Item("salesman"))

            ' A non-blank alias becomes the party name. A null or blank alias falls back to the
            ' account name.
            If IIf(IsDBNull(dr.Item("alias")), "", dr.Item("alias")).ToString.Trim.Length <> 0 Then
               _PARTYNAME = IIf(IsDBNull(dr.Item("alias")), txt_Account.Text, dr.Item("alias"))
            Else
               _PARTYNAME = txt_Account.Text
            End If
            TXT_ALIAS.Text = _PARTYNAME
            _PARTYADD = IIf(IsDBNull(dr.Item("alias_add")), "", dr.Item("alias_add"))
            ' A null lot number selects "TEAM 1" rather than leaving the combo blank.
            cmb_team.Text = IIf(IsDBNull(dr.Item("lotno")), "TEAM 1", dr.Item("lotno"))
            pTAX_TYPE = IIf(IsDBNull(dr.Item("TAX_TYPE")), "", dr.Item("TAX_TYPE"))
            pINV_TYPE = IIf(IsDBNull(dr.Item("INV_TYPE")), "", dr.Item("INV_TYPE"))
            ' The label shows two decimals, so a NetAmount of 1234.5 reads "Amount : 1234.50". The
            ' stored value is parsed back from that same text.
            lbl_NetAmount.Text = "Amount : " + Format(Val(IIf(IsDBNull(dr.Item("NetAmount")), 0, dr.Item("NetAmount"))), "#0.00")
            NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(dr.Item("NetAmount")), 0, dr.Item("NetAmount"))), "#0.00"))
            ACTUAL_NET_AMOUNT = Val(Format(Val(IIf(IsDBNull(dr.Item("ActualNetAmount")), 0, dr.Item("ActualNetAmount"))), "#0.00"))
            PACK_RATE = IIf(IsDBNull(dr.Item("packrate")), 0, dr.Item("packrate"))
            bReturn = True
            ' The reservation uses txt_Bill.Tag, which this loop set from TrnasID, and its result
            ' is kept in Me.Tag.
            Me.Tag = Services.AddEditModeResevation(txt_Bill.Tag, My.Computer.Name, _DSerial, _UserID, _mnuType, _CompanyID, conn)
            Me.Text = "Edit Sale Challan " & txt_Bill.Text & " [Voucher " & txt_VucherNo.Text & "]"
            ' Balances are shown first for the master account (flag False) and then for the party
            ' account (flag True).
            ShowCurrentBalances(_mnuMasterAcID, False)
            ShowCurrentBalances(txt_Account.Tag, True)


            ' GetBillBroker runs only after txt_Bill.Tag holds the bill id.
            Call GetBillBroker(txt_Bill.Tag)
            ' A zero or null REFACID means no reference account: the tag is 0 and the text is
            ' cleared.
            If Val(IIf(IsDBNull(dr.Item("REFACID")), 0, dr.Item("REFACID"))) = 0 Then
               TXT_REFAC.Text = ""
               TXT_REFAC.Tag = 0
            Else
               TXT_REFAC.Text = Services.GetAccountName(CInt(Val(dr.Item("REFACID"))), Nothing, True)
               TXT_REFAC.Tag = Val(dr.Item("REFACID"))
            End If

            ' With the catalogue enabled, the category is taken from the catlog row whose id is
            ' CATID. If no row matches, only the type comes from the bill and the category is
            ' cleared to "" with tag 0.
            If CATLOG_ENBL = True Then
               Dim dtCT As New DataTable
               dtCT = Services.ExecuteQuery("select TrnasID,CAT,CATYPE from catlog where (TrnasID=" & Val(IIf(IsDBNull(dr.Item("CATID")), 0, dr.Item("CATID"))) & ");", conn).Tables(0)
               If dtCT.Rows.Count > 0 Then
                  cmbCat_Type.Text = dtCT.Rows(0).Item("CATYPE")
                  CategoryComboBox.Text = dtCT.Rows(0).Item("CAT")
                  CategoryComboBox.Tag = dtCT.Rows(0).Item("TrnasID")
               Else
                  cmbCat_Type.Text = IIf(IsDBNull(dr.Item("CATYPE")), "", dr.Item("CATYPE"))
                  CategoryComboBox.Text = ""
                  CategoryComboBox.Tag = 0
               End If
               TXT_PCS.Text = IIf(IsDBNull(dr.Item("CAT_PCS")), 0, dr.Item("CAT_PCS"))
               TXT_QTY.Text = IIf(IsDBNull(dr.Item("CAT_QTY")), 0, dr.Item("CAT_QTY"))
               CMB_RATE_LVL.Text = IIf(IsDBNull(dr.Item("RATE_LVL")), 0, dr.Item("RATE_LVL"))
            Else
               cmbCat_Type.Text = ""
               CategoryComboBox.Text = ""
               CategoryComboBox.Tag = 0
               TXT_PCS.Text = 0
               TXT_QTY.Text = 0
               CMB_RATE_LVL.Text = 0
            End If

         Next
      Catch ex As Exception
         Exceptions(ex.Message, "LoadBillMaster")
      Finally
         ds.Dispose()
         dt.Dispose()
         dr = Nothing
      End Try
      Return bReturn
   End Function

   ''' <summary>
   ''' The broker string is split on ';' and fields 2 to 6 are joined, with a space only before
   ''' field 6. For example, "a;b;c;d;e;f;g" gives "cdef g". A string with fewer than seven fields
   ''' raises an index error, which is reported here and leaves the Tag unchanged.
   ''' </summary>
   Private Sub GetBillBroker(ByVal BillTransID As Integer)
      Dim sBroker As String = Services.GetBrokerOfABill(BillTransID, conn)
      Dim ary() As String = sBroker.Split(";"c)
      Try
         flx_Misc_Defalt.Tag = ary(2) & ary(3) & ary(4) & ary(5) & " " & ary(6)
      Catch ex As Exception
         Exceptions(ex.Message, "GetBillBroker")
      End Try
   End Sub

   ''' <summary>
   ''' The grid is cut back to its header row, and one grid row is added per data row. Data columns
   ''' with no grid column of the same name are skipped. A null value becomes 0.
   ''' </summary>
   Private Function LoadBillTransactions(ByVal BillTransID As Integer) As Boolean
      Dim bReturn As Boolean = False
      Dim ds As DataSet = New DataSet
      ds = Services.LoadBillTransactions(BillTransID, conn, "ctrans")

      Dim dt As New DataTable
      dt = ds.Tables(0)

      Dim dr As DataRow
      Dim dc As DataColumn
      Dim CountRow As Integer = 0
      Dim Col_Index As Integer = 0

      Try
         ShowProcess(True, "Loading Bill Transaction")
         ' ARLIST_CARTONS gets one PUR_BILL_ID per data row that has a CARTON_NO column matched in
         ' the grid. The list is built in row order, so entry i-1 belongs to grid row i.
         ARLIST_CARTONS.Clear()

         With flx_Entry
            ' Redraw is switched off while rows are filled. Finally turns it back on even when
            ' loading fails.
            .Redraw = False
            .Rows.Count = 1
            For Each dr In dt.Rows
               .Rows.Add()
               CountRow += 1

               For Each dc In dt.Columns
                  Col_Index = CompareEPTColumns(flx_Entry, dc.ColumnName)
                  If Col_Index >= 0 Then
                     If dc.ColumnName.ToUpper = "SrNo".ToUpper Then
                        ' SrNo ignores the stored value and uses a two-digit counter, so row 3
                        ' shows "03" and row 12 shows "12".
                        .Item(CountRow, Col_Index) = CountRow.ToString("00")
                     ElseIf dc.ColumnName.ToUpper = "CARTON_NO".ToUpper Then
                        ' PUR_BILL_ID, I have used this field to hold the purchase challan id.
                        ARLIST_CARTONS.Add(IIf(IsDBNull(dr.Item("PUR_BILL_ID")), 0, dr.Item("PUR_BILL_ID")))
                        .Item(CountRow, Col_Index) = IIf(IsDBNull(dr.Item(dc.ColumnName)), 0, dr.Item(dc.ColumnName))
                     Else
                        .Item(CountRow, Col_Index) = IIf(IsDBNull(dr.Item(dc.ColumnName)), 0, dr.Item(dc.ColumnName))
                     End If
                  End If
               Next
            Next
            .Redraw = True
            ' Formulas and totals are evaluated only after all rows are loaded, with one call for
            ' each data row from 1 to Rows.Count - 1.
            For I As Integer = 1 To .Rows.Count - 1
               Call EvaluatateFormulaAndTotals(I)
            Next
            bReturn = True
         End With
      Catch ex As Exception
         Exceptions(ex.Message, "LoadBillTransactions")
      Finally
         flx_Entry.Redraw = True
         ds.Dispose()
         dt.Dispose()
         dr = Nothing
      End Try
      Return bReturn
   End Function

   ''' <summary>
   ''' Compares names case-insensitively and returns the first matching column index, or -1 when
   ''' none matches. For example, "srno" finds a grid column named "SrNo".
   ''' </summary>
   Private Function CompareEPTColumns(ByVal FlxGrd As C1FlexGrid, ByVal ColumnName As String) As Integer
      Dim bReturn As Integer = -1
      Try
         With FlxGrd
            For Idx As Integer = 0 To .Cols.Count - 1
               If ColumnName.ToUpper = .Cols(Idx).Name.ToUpper Then
                  bReturn = Idx
                  Exit For
               End If
            Next
         End With
      Catch ex As Exception
         Exceptions(ex.Message, "CompareEPTColumns")
      End Try
      Return bReturn
   End Function

End Class
