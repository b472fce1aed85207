' The code searches for short purchase bills on the entered date and loads them into a master grid
' and a details grid for editing. It uses rows in the reservevh_agency table so that only one
' session at a time can load a date's entries. A search first looks for a reservation on the date
' and money type. If one exists, it names the holder and offers only a blank grid for new entries.
' Otherwise, after the user confirms, it fills one master row and one detail row per bill, linked
' by a row number, and then records its own reservation, whose id is kept in the form's Tag and
' deleted at the next search.
Imports GARRETRA.Common
Imports GARRETRA.Common.Common
Imports GARRETRA.Common.CommonConstants
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Printing.Interface
Imports MySql.Data.MySqlClient
Imports GARRETRA.Printing
Imports GARRETRA.ACListers
Imports RaldaDor
Imports System.Math
Imports GARRETRA.Options.Interface


Partial Public Class PurchaseShort
    Inherits Form

#Region "Grid Structures"
    ''' <summary>
    ''' Each field holds a column position in flx, read through grd. H_RowNo is the number that ties
    ''' a master row to its detail rows in flxDetails.
    ''' </summary>
    Public Structure FlxCols 'Columns Index of Master Grid
        Dim SrNo As Integer
        Dim VNo As Integer
        Dim sDate As Integer
        Dim BillNo As Integer
        Dim Party_AC As Integer
        Dim company As Integer
        Dim Amount As Integer
        Dim Purchase_AC As Integer
        Dim Quantity As Integer
        Dim H_GrSup As Integer
        Dim H_GrCust As Integer
        Dim H_AcCodeSup As Integer
        Dim H_AcCodeCust As Integer
        Dim H_CoID As Integer
        Dim H_VhReserveID As Integer
        Dim H_PymntDays As Integer
        Dim H_Dhara As Integer
        Dim H_RowNo As Integer
        ''' <summary>
        ''' At load time these two are set to the same coid and vhno as H_CoID and VNo, so the
        ''' company and voucher number read from the database stay kept beside the cells the user
        ''' can change.
        ''' </summary>
        Dim H_preserve_coid As Integer
        Dim H_preserve_vhno As Integer
        Dim H_BillID As Integer
        Dim H_Brokers As Integer
        Dim H_Transptr As Integer
        Dim H_City As Integer
        Dim H_Remarks As Integer

    End Structure
    ''' <summary>
    ''' Column positions in flxDetails, read through grdDetals. H_RowNo here holds the H_RowNo value
    ''' of the master row the detail belongs to.
    ''' </summary>
    Public Structure flxDetls 'Columns Index of Details Grid
        Dim Srno As Integer
        Dim LRNo As Integer
        Dim LRDate As Integer
        Dim NoofCases As Integer
        Dim Dhara As Integer
        Dim PayDays As Integer
        Dim Broker As Integer
        Dim Transportr As Integer
        Dim Destination As Integer
        Dim Remarks As Integer
        Dim H_RowNo As Integer

    End Structure
#End Region

    Private Sub btn_Search_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Search.Click
        'Search Entries Of Selected Date
        Dim dtble As New DataTable
        Dim dtble1 As New DataTable
        Dim dRow As DataRow
        Try
            Cursor = Cursors.WaitCursor
            ShowProcess(True, "Searching Entries...")
            ' Releases the reservation this form made in an earlier load, whose id
            ' LoadExistedBills left in Tag. An empty or zero Tag gives Val 0, so nothing is
            ' deleted.
            If Val(Tag) > 0 Then Services.ExecuteQuery("DELETE FROM reservevh_agency WHERE TrnasID=" & Tag, True, conn)

            ' Any row returned means another session holds this date and money type in edit mode,
            ' so the existing bills must not be loaded here.
            dtble1 = Services.SearchAGVhReservation(Date.Parse(msktxt_EDate.Text), _mnyType, conn) 'get from mysql server reserve vh
            If dtble1.Rows.Count = 0 Then
                dtble = Services.GetShortPurchaseBills(Date.Parse(msktxt_EDate.Text), _mnyType, _CompanyID, conn)
                If dtble.Rows.Count = 0 Then
                    lbl_Msg.Text = "There are no bills found on " & msktxt_EDate.Text & "."
                    tmr_msg.Enabled = True
                    ' A row count of 1 keeps only the title row. InsertNewRowAtLast then gives a
                    ' blank row for new entry.
                    If flx.Rows.Count > 1 Then flx.Rows.Count = 1
                    flxDetails.Rows.Count = 1
                    InsertNewRowAtLast(True, True)
                    flx.Focus()
                    flx.Col = grd.Purchase_AC
                ElseIf MessageBox.Show("Some entries are found on " & msktxt_EDate.Text & ". Do you want to load it for Update?", _
                                      My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    'Load bills
                    LoadExistedBills(dtble)
                Else
                    ' The user declined to load. The grids are reset, and no reservation is
                    ' written, because only LoadExistedBills calls SaveVhEdimodeReservations.
                    flx.Rows.Count = 1
                    flxDetails.Rows.Count = 1
                    InsertNewRowAtLast(True, True)
                    flx.Focus()
                    flx.Col = grd.Purchase_AC
                End If
            Else
                ' One message is shown per reservation row. A null drive serial, PC name or user
                ' name is shown as <Unknown>.
                For Each dRow In dtble1.Rows
                    Dim mdrvserial As String = IIf(IsDBNull(dRow.Item("drvserial")), "<Unknown>", dRow.Item("drvserial"))
                    Dim mcompname As String = IIf(IsDBNull(dRow.Item("pcname")), "<Unknown>", dRow.Item("pcname"))
                    Dim muname As String = IIf(IsDBNull(dRow.Item("UserName")), "<Unknown>", dRow.Item("UserName"))
                    MessageBox.Show("The entries on " & msktxt_EDate.Text & " are being edit mode in" & vbCrLf & _
                                     "Computer " & mcompname & " [ref " & mdrvserial & "] by" & vbCrLf & muname _
                                     & "." & vbCrLf & vbCrLf & "So you can not load the entries but you can add new entries on this date.", _
                                     My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Next
                flx.Rows.Count = 1
                flxDetails.Rows.Count = 1
                InsertNewRowAtLast(True, True)
                flx.Focus()
                flx.Col = grd.Purchase_AC
            End If

        Catch ex As Exception
            ' The Finally block still disposes both tables and restores the cursor after any
            ' error.
            Exceptions(ex.Message, "Search_Click")
        Finally
            dtble.Dispose()
            dtble1.Dispose()
            ShowProcess(False, "")
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Inserts this session's reservation through the insert_reservevh_agency stored procedure. The
    ''' new TrnasID is stored in Tag, so the next search deletes it.
    ''' </summary>
    Private Sub SaveVhEdimodeReservations()
        Try
            Cursor = Cursors.WaitCursor
            ShowProcess(True, "Reserving Vouchers ...")
            Dim mTrnasID As Integer
            Using cmd As New MySqlCommand("insert_reservevh_agency", conn)
                With cmd
                    .CommandType = CommandType.StoredProcedure
                    ' The transaction id comes from Services.GetMaxNo on reservevh_agency.TrnasID.
                    mTrnasID = CInt(Services.GetMaxNo("reservevh_agency", "TrnasID", "", conn))
                    .Parameters.AddWithValue("pTrnasID", mTrnasID)
                    ' Mid(…, 1, 50) keeps at most the first 50 characters of the drive serial and
                    ' computer name.
                    .Parameters.AddWithValue("pdrvserial", Mid(_DSerial, 1, 50))
                    .Parameters.AddWithValue("ppcname", Mid(My.Computer.Name, 1, 50))
                    .Parameters.AddWithValue("puserid", _UserID)
                    .Parameters.AddWithValue("pvhdate", Format(Date.Parse(msktxt_EDate.Text), "yyyy/MM/dd"))
                    .Parameters.AddWithValue("pmenutype", _mnyType)
                    .ExecuteNonQuery()
                End With
            End Using
            ' Tag is set only after ExecuteNonQuery returns. If the insert throws, Tag keeps its
            ' earlier value.
            Me.Tag = mTrnasID
        Catch ex As Exception
            Exceptions(ex.Message, "SaveVhEdimodeReservations")
        Finally
            ShowProcess(False, "")
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds both grids from the bills table. It clears them to their title rows, then adds one
    ''' master row and one detail row per DataRow, and appends a blank row. Only after all that does
    ''' it reserve the date for this session.
    ''' </summary>
    Private Sub LoadExistedBills(ByVal dtble As DataTable)
        Dim drvr As DataRow
        Dim dPrevRow As Integer
        Dim lngRowNo As Integer = 0
        Try
            ShowProcess(True, "Loading Entries...")
            With flx
                .Redraw = False
                .Rows.Count = 1 'only title row will be remained
                flxDetails.Rows.Count = 1 'only title row will be remained
                For Each drvr In dtble.Rows
                    dPrevRow = .Rows.Add.Index
                    ' Because the grid was cleared to its title row, the first bill lands at index
                    ' 1. Each later row takes the previous row's H_RowNo plus one. For example,
                    ' the third bill is at index 3 and the previous H_RowNo is 2, so it gets 3.
                    If dPrevRow = 1 Then
                        lngRowNo = dPrevRow
                    Else
                        lngRowNo = Val(.Item(dPrevRow - 1, grd.H_RowNo)) + 1
                    End If
                    .Item(dPrevRow, grd.H_RowNo) = lngRowNo
                    ' The serial is the row index padded to three digits; index 3 gives "003.".
                    .Item(dPrevRow, grd.SrNo) = Format(dPrevRow, "000") & "."
                    .Item(dPrevRow, grd.Purchase_AC) = drvr.Item("customer")
                    .Item(dPrevRow, grd.H_GrCust) = drvr.Item("cust_gpid")
                    .Item(dPrevRow, grd.H_AcCodeCust) = drvr.Item("cust_id")
                    .Item(dPrevRow, grd.company) = drvr.Item("CoName")
                    .Item(dPrevRow, grd.H_CoID) = drvr.Item("coid")
                    .Item(dPrevRow, grd.H_preserve_coid) = drvr.Item("coid")
                    .Item(dPrevRow, grd.VNo) = drvr.Item("vhno")
                    .Item(dPrevRow, grd.H_preserve_vhno) = drvr.Item("vhno")
                    ' Voucher number cells of loaded bills get a wheat background.
                    .GetCellRange(dPrevRow, grd.VNo, dPrevRow, grd.VNo).StyleNew.BackColor = Color.Wheat
                    .Item(dPrevRow, grd.BillNo) = drvr.Item("bill")
                    .Item(dPrevRow, grd.sDate) = drvr.Item("billdate")
                    .Item(dPrevRow, grd.Party_AC) = drvr.Item("supplier")
                    .Item(dPrevRow, grd.H_GrSup) = drvr.Item("supp_gpid")
                    .Item(dPrevRow, grd.H_AcCodeSup) = drvr.Item("supp_id")
                    .Item(dPrevRow, grd.Quantity) = drvr.Item("qty")
                    .Item(dPrevRow, grd.Amount) = drvr.Item("amount")
                    .Item(dPrevRow, grd.H_BillID) = drvr.Item("billid")
                    .Item(dPrevRow, grd.H_Brokers) = drvr.Item("broker")
                    .Item(dPrevRow, grd.H_Transptr) = drvr.Item("transpprtr")
                    .Item(dPrevRow, grd.H_City) = drvr.Item("Destination")
                    .Item(dPrevRow, grd.H_Dhara) = drvr.Item("Dhara")
                    .Item(dPrevRow, grd.H_PymntDays) = drvr.Item("PayDays")
                    ' Loaded rows carry zero in H_VhReserveID.
                    .Item(dPrevRow, grd.H_VhReserveID) = 0
                    ' Uses the same DataRow and the H_RowNo just assigned, so this bill's detail
                    ' row links back to this master row.
                    LoadDetailEntries(drvr, lngRowNo)
                Next
                InsertNewRowAtLast(True, True)
                flx.Focus()
                flx.Col = grd.Purchase_AC
                .Redraw = True
                ' The reservation is written only once every bill and the blank row are in place.
                SaveVhEdimodeReservations()
                Text = "Purchases [Agency] on " & msktxt_EDate.Text & " [Edit]"
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadExistedBills")
        Finally
            drvr = Nothing
        End Try
    End Sub
    ''' <summary>
    ''' Adds exactly one flxDetails row from the columns of the bill's DataRow. mRowNo is the master
    ''' row's H_RowNo, used as the link. Srno is built from the new row's index, in the same way as
    ''' in the master grid.
    ''' </summary>
    Private Sub LoadDetailEntries(ByVal mdRow As DataRow, ByVal mRowNo As Integer)
        'Load transp entries 
        Try
            With flxDetails
                Dim drow1 As Integer
                .Redraw = False
                drow1 = .Rows.Add.Index
                .Item(drow1, grdDetals.Srno) = Format(drow1, "000") & "."
                .Item(drow1, grdDetals.Broker) = mdRow("broker")
                .Item(drow1, grdDetals.Destination) = mdRow("Destination")
                .Item(drow1, grdDetals.Dhara) = mdRow("Dhara")
                .Item(drow1, grdDetals.H_RowNo) = mRowNo
                .Item(drow1, grdDetals.LRDate) = mdRow("LRDate")
                .Item(drow1, grdDetals.LRNo) = mdRow("LRNumber")
                .Item(drow1, grdDetals.NoofCases) = mdRow("NoOfCases")
                .Item(drow1, grdDetals.PayDays) = mdRow("PayDays")
                .Item(drow1, grdDetals.Remarks) = mdRow("Remarks")
                .Item(drow1, grdDetals.Transportr) = mdRow("transpprtr")
                .Item(drow1, grdDetals.Remarks) = mdRow("Remarks")
                .Redraw = True
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadDetailEntries")
        End Try
    End Sub

    Private Sub flxDetails_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles flxDetails.KeyPress
        ' Pressing Escape in the details grid moves focus to the Save button.
        If Asc(e.KeyChar) = Keys.Escape Then
            btn_Save.Focus()
        End If
    End Sub

    Private Sub flx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles flx.Click

    End Sub

End Class
