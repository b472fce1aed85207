' Loads one purchase bill's header and its takas, lays the takas out in a grid where each visible
' column is one challan, and on save generates mill outward challans and marks the bill's takas as
' cleared. SetPurchaseMasterData fills the header fields and the shared gpurch_ rate, HSN and GST
' values, and caps the takas-per-challan spinner at the bill's piece count. LoadPurchasedTakaData
' gets rows from GenerateSourceTakaData in the chosen sort order, sizes the three aligned grids
' through SetFlexGrid, then fills them column by column. Changing the spinner or the sort order
' rebuilds the grid only after a first load has shown the panel. Saving runs ValidateData, a
' confirmation and PrepareToSaveData before the bill is updated.
Imports GARRETRA
Imports GARRETRA.Common
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid

Partial Public Class XtraGenerateChallan
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Reads the bill header together with its first item line (srno 1) and its weaver account. The
    ''' values are copied to the form and to gpurch_rate, gpurch_hsncode and gpurch_gstrate. Returns
    ''' True only when the query returns a row. The ifnull defaults stop the CStr/CDbl conversions
    ''' from meeting DBNull in the joined columns.
    ''' </summary>
    Private Function SetPurchaseMasterData() As Boolean
        Dim Retval As Boolean = False
        Dim QryString As String = ""
        Dim tbl As New DataTable
        Try
            QryString = "select billmaster.bill,billmaster.tot_pcs,billmaster.tot_qty,ifnull(accountmaster.acname,space(1)) as weaver, ifnull(accountmaster.trnasid,0) as weaver_id,ifnull(accountmaster.cityname,space(1)) as city,ifnull(btrans.desc1,space(1)) as itemname,ifnull(btrans.itemcode,0) as itemid,ifnull(btrans.rate,0) as rate,ifnull(btrans.amount,0) as amount,ifnull(btrans.hsncode,space(1)) as hsncode,ifnull(btrans.vatpercentage,0) as gstrate from billmaster left join btrans on (btrans.billtransid=billmaster.trnasid) left join accountmaster on (accountmaster.trnasid=billmaster.actrnasid) where (billmaster.trnasid=" & gpurch_billid & ") and (btrans.srno=1);"

            tbl = garretraComon.GetData(QryString, mysqlConn, False)
            For Each frm As DataRow In tbl.Rows
                TxtWeaver.Text = CStr(frm("weaver"))
                TxtWeaver.Tag = frm("weaver_id")
                TxtPurchInvoice.Text = CStr(frm("bill"))
                TxtItemName.Text = CStr(frm("itemname"))
                TxtItemName.Tag = frm("itemid")
                TxtPurchPcs.Text = CStr(frm("tot_pcs"))
                TxtPurchMts.Text = CStr(frm("tot_qty"))

                gpurch_rate = CDbl(frm("rate"))
                gpurch_hsncode = CStr(frm("hsncode"))
                gpurch_gstrate = CDbl(frm("gstrate"))
                ' The spinner cannot exceed the bill's total pieces, so a single challan can hold
                ' at most every taka of the purchase.
                SpinNoTakasPerChalan.Properties.MaxValue = CDec(frm("tot_pcs"))
                Retval = True
            Next
        Catch exp As Exception
            XtraMessageBox.Show("[SetPurchaseMasterData]" & vbCrLf & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(tbl) = False Then tbl.Dispose()
        End Try
        Return Retval
    End Function

    ''' <summary>
    ''' Rebuilds the three grids for totaltaka takas split into challans of SpinNoTakasPerChalan
    ''' takas each. chalancount is added to rather than reset, so callers pass 0.
    ''' </summary>
    Private Function SetFlexGrid(totaltaka As Integer, ByRef chalancount As Integer) As Boolean
        Dim Retval As Boolean = False

        Dim sidewidth As Integer = SpinNoTakasPerChalan.EditValue
        Dim minwidth As Integer = 0
        Dim newColCount As Integer = 0
        Dim dblcolcount As Double = 0
        Dim curcolcount As Integer = 0

        Try
            FlxVouchers.BeginUpdate()
            FlxTakas.BeginUpdate()
            FlxTotal.BeginUpdate()

            'Vouchers Grid
            FlxVouchers.AllowEditing = False
            FlxVouchers.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
            FlxVouchers.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None

            FlxVouchers.Rows.Count = 1
            FlxVouchers.Rows.Fixed = 0
            FlxVouchers.Cols.Count = 1
            FlxVouchers.Cols.Fixed = 1

            FlxVouchers.Row = 0
            FlxVouchers(0, 0) = "Challans"

            'Totals Grid
            FlxTotal.AllowEditing = False
            FlxTotal.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
            FlxTotal.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None

            FlxTotal.Rows.Count = 1
            FlxTotal.Rows.Fixed = 0
            FlxTotal.Cols.Count = 1
            FlxTotal.Cols.Fixed = 1

            FlxTotal.Row = 0
            FlxTotal(0, 0) = "Total"

            'calculate new total columns
            dblcolcount = Math.Round(totaltaka / sidewidth, 2, MidpointRounding.AwayFromZero)
            curcolcount = Int(dblcolcount)
            If totaltaka Mod sidewidth <> 0 Then curcolcount = curcolcount + 1

            'Taka Grid
            FlxTakas.AllowEditing = False
            FlxTakas.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
            FlxTakas.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
            FlxTakas.AllowMerging = C1.Win.C1FlexGrid.AllowMergingEnum.Free

            ' Each row is one taka position within a challan, so the row count equals the
            ' per-challan limit.
            FlxTakas.Rows.Count = sidewidth
            FlxTakas.Rows.Fixed = 0
            ' Dropping the count to zero first discards every existing column, so no column keeps
            ' settings from an earlier load.
            FlxTakas.Cols.Count = 0
            ' After the label column, each challan gets a pair of columns: an odd index for the
            ' quantity and an even index for the hidden uid. Three challans therefore give 7
            ' columns.
            FlxTakas.Cols.Count = (curcolcount * 2) + 1
            FlxTakas.Cols.Fixed = 1

            FlxTakas.Cols(0).Width = 95
            FlxTakas.Cols(0).AllowMerging = True
            FlxTakas.Cols(0).StyleNew.TextAlign = TextAlignEnum.LeftCenter

            For x1 As Integer = 0 To FlxTakas.Rows.Count - 1
                FlxTakas(x1, 0) = "Taka mtrs."
            Next

            ' The visible quantity columns share the width left after the label column and a
            ' 20-pixel margin. The hidden uid columns take none of it.
            minwidth = FlxTakas.Width - FlxTakas.Cols(0).Width - 20
            minwidth = CInt(minwidth / curcolcount)

            FlxVouchers.Cols.Count = FlxTakas.Cols.Count
            FlxVouchers.Cols(0).Width = FlxTakas.Cols(0).Width
            FlxVouchers.Cols(0).StyleNew.TextAlign = FlxTakas.Cols(0).StyleDisplay.TextAlign

            FlxTotal.Cols.Count = FlxTakas.Cols.Count
            FlxTotal.Cols(0).Width = FlxTakas.Cols(0).Width
            FlxTotal.Cols(0).StyleNew.TextAlign = FlxTakas.Cols(0).StyleDisplay.TextAlign

            ' Only odd columns are counted, so chalancount ends up increased by exactly the
            ' challan count computed above.
            For x1 As Integer = 1 To FlxTakas.Cols.Count - 1
                FlxTakas.Cols(x1).AllowMerging = False
                If x1 Mod 2 <> 0 Then
                    FlxTakas.Cols(x1).DataType = GetType(Double)
                    FlxTakas.Cols(x1).Format = "f2"
                    FlxTakas.Cols(x1).StyleNew.TextAlign = TextAlignEnum.RightCenter
                    FlxTakas.Cols(x1).Visible = True
                    FlxTakas.Cols(x1).Width = minwidth
                    chalancount = chalancount + 1
                Else
                    FlxTakas.Cols(x1).DataType = GetType(String)
                    FlxTakas.Cols(x1).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                    FlxTakas.Cols(x1).Visible = False
                End If
            Next

            ' FlxVouchers and FlxTotal copy every column's width and visibility from FlxTakas.
            ' This keeps challan headers and totals lined up with their quantity column and hides
            ' the same uid columns.
            For x1 As Integer = 1 To FlxTakas.Cols.Count - 1
                FlxVouchers.Cols(x1).DataType = GetType(String)
                FlxVouchers.Cols(x1).Format = ""
                FlxVouchers.Cols(x1).StyleNew.TextAlign = TextAlignEnum.CenterCenter
                FlxVouchers.Cols(x1).Width = FlxTakas.Cols(x1).Width
                FlxVouchers.Cols(x1).Visible = FlxTakas.Cols(x1).Visible

                FlxTotal.Cols(x1).DataType = FlxTakas.Cols(x1).DataType
                FlxTotal.Cols(x1).Format = FlxTakas.Cols(x1).Format
                FlxTotal.Cols(x1).StyleNew.TextAlign = FlxTakas.Cols(x1).StyleDisplay.TextAlign
                FlxTotal.Cols(x1).Width = FlxTakas.Cols(x1).Width
                FlxTotal.Cols(x1).Visible = FlxTakas.Cols(x1).Visible
            Next
            ' Showing the panel also lets the spinner and sort handlers reload, because they act
            ' only while it is visible.
            PanelCtrl.Visible = True
            Retval = True
        Catch exp As Exception
            XtraMessageBox.Show("[SetFlexGrid]" & vbCrLf & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' EndUpdate runs even after an error, so the grids always resume painting.
            FlxVouchers.EndUpdate()
            FlxTakas.EndUpdate()
            FlxTotal.EndUpdate()
        End Try

        Return Retval
    End Function

    ''' <summary>
    ''' Loads the takas in the chosen order, builds the grid and fills it column by column. The
    ''' first N takas (N = takas per challan) go down columns 1 and 2, the next N down columns 3 and
    ''' 4, and so on. With 23 takas at 10 per challan, takas 21 to 23 land in rows 0 to 2 of columns
    ''' 5 and 6. Returns True only when the grid was built and filled.
    ''' </summary>
    Private Function LoadPurchasedTakaData() As Boolean
        Dim Retval As Boolean = False
        Dim QryString As String = ""
        Dim tbl As New DataTable
        Dim taka_list As String = ""
        Dim flxrowcounter As Integer = 0
        Dim flxcolcounter As Integer = 1
        Dim flxlotcolcounter As Integer = 2
        Dim totqty As Double = 0.0
        Dim chalancount As Integer = 0

        Try
            ' Without the shared data helper nothing can be queried, so the function returns
            ' False.
            If IsNothing(garretraComon) Then Exit Try
            Cursor = Cursors.WaitCursor
            BtnLoadTaka.Enabled = False
            BtnSave.Enabled = False
            ' The buttons are disabled and events are pumped so the wait cursor and disabled state
            ' show during the query. BtnSave stays disabled unless a caller re-enables it after
            ' success.
            Application.DoEvents()

            tbl = GenerateSourceTakaData()
            If tbl.Rows.Count > 0 Then
                If SetFlexGrid(tbl.Rows.Count, chalancount) Then
                    For Each frm As DataRow In tbl.Rows
                        ' When a column is full, move to the next quantity/uid pair and restart
                        ' the running total.
                        If flxrowcounter > FlxTakas.Rows.Count - 1 Then
                            flxrowcounter = 0
                            flxcolcounter = flxcolcounter + 2
                            flxlotcolcounter = flxlotcolcounter + 2
                            totqty = 0.0
                        End If

                        totqty += frm("qty")
                        FlxTakas(flxrowcounter, flxcolcounter) = frm("qty")
                        FlxTakas(flxrowcounter, flxlotcolcounter) = frm("uid")
                        ' The total cell is overwritten with the running sum on each taka, so
                        ' after the loop it holds that challan's full metres.
                        FlxTotal(0, flxcolcounter) = totqty
                        flxrowcounter = flxrowcounter + 1
                    Next

                    SetChallanCounter(chalancount)
                    Retval = True
                End If
            Else
                ' This path is also reached when no sort order is selected, because the source
                ' table is then empty.
                XtraMessageBox.Show("There Is no taka in this purchase.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Try
            End If
        Catch exp As Exception
            XtraMessageBox.Show("[LoadPurchasedTakaData]" & vbCrLf & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Only BtnLoadTaka is re-enabled here; the callers decide BtnSave's state.
            If IsNothing(tbl) = False Then tbl.Dispose()
            BtnLoadTaka.Enabled = True
            Application.DoEvents()
            Me.Cursor = Cursors.Default
        End Try
Door:
        Return Retval
    End Function

    ''' <summary>
    ''' Selects the purchase's takas (trtype 'gpur') for gpurch_billid in the order picked in
    ''' CmbSortOrder. Index 0 gives entry order, 1 quantity ascending, 2 quantity descending, and 3
    ''' entry order rearranged by GetApproximateTakaTotalData. Any other index, including no
    ''' selection, returns an empty table. So does a query that raises an exception, after its
    ''' message is shown.
    ''' </summary>
    Private Function GenerateSourceTakaData() As DataTable
        Dim Retval As New DataTable
        Dim QryString As String = ""
        Try
            Select Case CmbSortOrder.SelectedIndex
                Case 0
                    QryString = "select qty,uid from takas where (trtype='gpur') and (billid=" & gpurch_billid & ") order by trnasid;"
                    Retval = garretraComon.GetData(QryString, mysqlConn, False)
                Case 1
                    QryString = "select qty,uid from takas where (trtype='gpur') and (billid=" & gpurch_billid & ") order by qty asc;"
                    Retval = garretraComon.GetData(QryString, mysqlConn, False)
                Case 2
                    QryString = "select qty,uid from takas where (trtype='gpur') and (billid=" & gpurch_billid & ") order by qty desc;"
                    Retval = garretraComon.GetData(QryString, mysqlConn, False)
                Case 3
                    QryString = "select qty,uid from takas where (trtype='gpur') and (billid=" & gpurch_billid & ") order by trnasid;"
                    Retval = GetApproximateTakaTotalData(garretraComon.GetData(QryString, mysqlConn, False))
            End Select
        Catch exp As Exception
            XtraMessageBox.Show("[GenerateSourceTakaData]" & vbCrLf & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return Retval
    End Function

    ''' <summary>
    ''' Splits the takas by position, not by value. The first CInt(n/2) rows in entry order form one
    ''' half, sorted by quantity ascending, and the remaining rows form the other half, sorted
    ''' descending. The halves are then interleaved, so the smallest of the first half sits beside
    ''' the largest of the second. For example, 50, 40, 60, 30 splits into 40, 50 and 60, 30, giving
    ''' 40, 60, 50, 30.
    ''' </summary>
    Private Function GetApproximateTakaTotalData(takatable As DataTable) As DataTable
        Dim Retval As New DataTable
        Dim dr As DataRow = Nothing
        Dim tblLow As New DataTable
        Dim tblHigh As New DataTable
        ' CInt rounds a half to the nearest even number, so 5 rows put 2 in the first half while 7
        ' rows put 4 there.
        Dim Counter As Integer = CInt(takatable.Rows.Count / 2)
        Dim rowcounter As Integer = 0
        Try
            Retval.Columns.Add("qty", GetType(Double)).DefaultValue = 0
            Retval.Columns.Add("uid", GetType(String)).DefaultValue = ""

            tblLow.Columns.Add("qty", GetType(Double)).DefaultValue = 0
            tblLow.Columns.Add("uid", GetType(String)).DefaultValue = ""

            tblHigh.Columns.Add("qty", GetType(Double)).DefaultValue = 0
            tblHigh.Columns.Add("uid", GetType(String)).DefaultValue = ""

            For Each frm As DataRow In takatable.Rows
                dr = Nothing
                rowcounter = rowcounter + 1
                If rowcounter <= Counter Then
                    dr = tblLow.NewRow
                    dr("qty") = frm("qty")
                    dr("uid") = frm("uid")
                    tblLow.Rows.Add(dr)
                Else
                    dr = tblHigh.NewRow
                    dr("qty") = frm("qty")
                    dr("uid") = frm("uid")
                    tblHigh.Rows.Add(dr)
                End If
            Next

            ' ToTable copies the view into a new table in sort order, because sorting a view
            ' leaves the table's own row order unchanged.
            tblLow.DefaultView.Sort = "qty ASC"
            tblLow = tblLow.DefaultView.ToTable

            tblHigh.DefaultView.Sort = "qty DESC"
            tblHigh = tblHigh.DefaultView.ToTable

            ' Looping to the larger count means the extra row of an uneven split is still appended
            ' after the other half runs out.
            Dim maxcount As Integer = Math.Max(tblLow.Rows.Count, tblHigh.Rows.Count)
            For x1 As Integer = 0 To maxcount - 1
                If x1 < tblLow.Rows.Count Then
                    dr = Retval.NewRow
                    dr("qty") = tblLow.Rows(x1)("qty")
                    dr("uid") = tblLow.Rows(x1)("uid")
                    Retval.Rows.Add(dr)
                End If

                If x1 < tblHigh.Rows.Count Then
                    dr = Retval.NewRow
                    dr("qty") = tblHigh.Rows(x1)("qty")
                    dr("uid") = tblHigh.Rows(x1)("uid")
                    Retval.Rows.Add(dr)
                End If
            Next

        Catch exp As Exception
            ' On error the partly built result is still returned.
            XtraMessageBox.Show("[GetApproximateTakaTotalData]" & vbCrLf & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(tblLow) = False Then tblLow.Dispose()
            If IsNothing(tblHigh) = False Then tblHigh.Dispose()
            dr = Nothing
        End Try
        Return Retval
    End Function

    Private Sub BtnLoadTaka_Click(sender As Object, e As EventArgs) Handles BtnLoadTaka.Click
        LoadTakaData()
    End Sub

    ''' <summary>
    ''' Save is enabled and focused only after a successful load, so a save always works on a grid
    ''' that was built.
    ''' </summary>
    Private Sub LoadTakaData()
        Dim Retval As Boolean = LoadPurchasedTakaData()
        If Retval = True Then
            BtnSave.Enabled = True
            BtnSave.Select()
        Else
            BtnSave.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Handles both the spinner and the sort combo. Before the first load the panel is hidden, so
    ''' nothing is rebuilt.
    ''' </summary>
    Private Sub SpinNoTakasPerChalan_EditValueChanged(sender As Object, e As EventArgs) Handles SpinNoTakasPerChalan.EditValueChanged, CmbSortOrder.EditValueChanged

        If PanelCtrl.Visible = True Then
            If LoadPurchasedTakaData() = True Then
                BtnSave.Enabled = True
            Else
                BtnSave.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs validation, then asks for confirmation with No as the default. Only when
    ''' PrepareToSaveData succeeds does it mark the bill, show a singular or plural message
    ''' according to CmbNoOfChallans, and close the form.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        If ValidateData() Then
            If XtraMessageBox.Show("Are you sure you want to generate mill outward challan?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                If PrepareToSaveData() Then
                    Dim msg As String = ""
                    If CmbNoOfChallans.SelectedIndex = 0 Then
                        msg = "Outward challan is generated successfully."
                    Else
                        msg = "Outward challans are generated successfully."
                    End If
                    ' The cleared flag is set only after PrepareToSaveData returned True, so a
                    ' failed save leaves it unset.
                    garretraComon.ExecuteQry("update billmaster set takacleared='1' where (trnasid=" & gpurch_billid & "); commit;", mysqlConn)
                    XtraMessageBox.Show(msg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks, in this order, the transaction date through the shared validator, the book account
    ''' in TxtBookAccount.Tag, the send-to account and the presence of taka rows. Focus moves to the
    ''' first failing control. Returns True only if every check passes; an exception is reported and
    ''' yields False.
    ''' </summary>
    Private Function ValidateData() As Boolean
        Dim Retval As Boolean = False

        Try
            If garretraValidator.ValidateTrasactionDate(TxtDate.EditValue, company_id, mysqlConn, 0, True, False, True) = False Then
                TxtDate.Focus()
                Exit Try
            End If

            ' The book account comes from the outward menu, so a missing one sends focus back to
            ' CmbOutwardMenu.
            If TxtBookAccount.Tag <= 0 Then
                XtraMessageBox.Show("Invalid outward menu or menu account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                CmbOutwardMenu.Focus()
                Exit Try
            End If

            If LookupSendTo.EditValue <= 0 Then
                XtraMessageBox.Show("Invalid send to account.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                LookupSendTo.Focus()
                Exit Try
            End If

            If FlxTakas.Rows.Count = 0 Then
                XtraMessageBox.Show("There is no taka data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                BtnLoadTaka.Focus()
                Exit Try
            End If
            Retval = True
        Catch exp As Exception
            XtraMessageBox.Show("[ValidateData]" & vbCrLf & exp.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
Door:
        Return Retval
    End Function

End Class
