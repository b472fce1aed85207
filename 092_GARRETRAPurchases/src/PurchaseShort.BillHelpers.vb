' Helpers for the purchase entry form that move data between the main bill grid flx, the per-row
' details grid flxDetails, two account pick lists and several lookup tables. Choosing an account
' from a pick list copies its ids and defaults into the current bill row. A bill row and its
' detail row are linked through a row-number column, and both removal and locating depend on that
' link. Bill numbers can borrow the letters of an earlier bill from the same company, and they are
' checked against billmaster for duplicates. Most routines catch their own errors and report the
' message through Exceptions instead of letting it propagate.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient

Partial Public Class PurchaseShort
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the customer list's current row into the current bill row: its account id, group,
    ''' broker, transporter, city and Dhara. It also blanks the company cell to a single space and
    ''' stamps the form's own _CompanyID.
    ''' </summary>
    Private Sub SelectCustomers()
        Dim CurCustRow As Integer = flx_AccList_Cust.Row
        Dim sCodeAndName As String = ""
        Try
            With flx
                .Item(.Row, grd.H_AcCodeCust) = flx_AccList_Cust.Item(CurCustRow, "TrnasID")
                .Item(.Row, grd.H_GrCust) = flx_AccList_Cust.Item(CurCustRow, "GrpID")
                txt_GrdEd_Cust.Text = flx_AccList_Cust.Item(CurCustRow, "Account")
                .Item(.Row, grd.company) = " "
                .Item(.Row, grd.H_CoID) = _CompanyID
                .Item(.Row, grd.H_Brokers) = flx_AccList_Cust.Item(CurCustRow, "brokerName")
                .Item(.Row, grd.H_Transptr) = flx_AccList_Cust.Item(CurCustRow, "transporter")
                .Item(.Row, grd.H_City) = flx_AccList_Cust.Item(CurCustRow, "City")
                .Item(.Row, grd.H_Dhara) = flx_AccList_Cust.Item(CurCustRow, "Dhara")
                ' Runs after every cell above is written, so it sees the row with the new
                ' customer's values.
                AutoGenerations(.Row)
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SelectCustomers")
        End Try
    End Sub

    ''' <summary>
    ''' Supplier counterpart of SelectCustomers. It only sets the account id, group and the editor
    ''' text, and it does not call AutoGenerations.
    ''' </summary>
    Private Sub SelectSuppliers()
        Dim CurSuppRow As Integer = flx_AccList_Supp.Row
        Try
            With flx
                .Item(.Row, grd.H_AcCodeSup) = flx_AccList_Supp.Item(CurSuppRow, "TrnasID")
                .Item(.Row, grd.H_GrSup) = flx_AccList_Supp.Item(CurSuppRow, "GrpID")
                txt_GrdEd_Supp.Text = flx_AccList_Supp.Item(CurSuppRow, "Account")
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "SelectSuppliers")
        End Try
    End Sub

    ''' <summary>
    ''' Returns "coname;trnasid" for the company, for example "X;3". If the id is not in
    ''' dtbleCompanies, it retries once with _CompanyID. The retry cannot recurse again because its
    ''' id equals _CompanyID. If that id is missing too, the result is "".
    ''' </summary>
    Private Function GetCompanyData(ByVal iCompanyID As Integer) As String
        Dim sCodeAndName As String = ""
        Dim drSelect() As DataRow
        Try
            drSelect = dtbleCompanies.Select("trnasid=" & iCompanyID)
            If drSelect.Length = 0 Then
                If iCompanyID <> _CompanyID Then Return GetCompanyData(_CompanyID)
            Else
                sCodeAndName = drSelect(0).Item("coname") & ";" & drSelect(0).Item("trnasid")
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetCompanyName")
        Finally
            drSelect = Nothing
        End Try
        Return sCodeAndName
    End Function

    ''' <summary>
    ''' The first loop only checks whether any row is selected. The Finally block resets the
    ''' progress display and the cursor on every path, including "nothing selected" and "user said
    ''' No".
    ''' </summary>
    Private Sub RemoveRows()
        Dim iSelected As Boolean = False
        Dim iDetailRowNo As Integer = 0
        Try
            For Each oRow As Row In flx.Rows.Selected
                iSelected = True
                Exit For
            Next
            If iSelected = True Then
                Dim sMsg As String = "Your current selected Data Row(s) and its data will be deleted permanently." & vbCrLf & "Are you sure you want to remove the selected Data Row(s)?"
                ' The default button is No, so pressing Enter does not delete anything.
                If MessageBox.Show(sMsg, My.Application.Info.Title & " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    Me.Cursor = Cursors.WaitCursor
                    ShowProcess(True, "Removing...")
                    For Each oRow As Row In flx.Rows.Selected
                        ' Only rows that were already saved have a positive bill id, so unsaved
                        ' rows skip the database delete. Every row still has its voucher
                        ' reservation released and its detail row removed.
                        If Val(flx.Item(oRow.Index, grd.H_BillID)) > 0 Then
                            RemoveData(flx.Item(oRow.Index, grd.H_BillID))
                        End If
                        Services.ReleaseVoucherReservation(flx.Item(oRow.Index, grd.H_VhReserveID), _DSerial, conn)
                        ' Finds the detail row whose row-number cell matches this bill row as a
                        ' whole-cell, case-insensitive match, searching from row 1 with
                        ' wrap-around. FindRow returns -1 when there is no match, and the > 0 test
                        ' also keeps the header row safe.
                        iDetailRowNo = flxDetails.FindRow(CStr(flx.Item(oRow.Index, grd.H_RowNo)), 1, grdDetals.H_RowNo, False, True, True)
                        If iDetailRowNo > 0 Then flxDetails.Rows.Remove(iDetailRowNo)
                        flx.Rows.Remove(oRow)
                    Next
                    ' Renumbers the serial column of both grids so the remaining rows stay
                    ' consecutive after the deletions.
                    SetGrdSrNo(flx)
                    SetGrdSrNo(flxDetails)
                End If
            Else
                MessageBox.Show("There is no row selected to remove.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "RemoveRows")
        Finally
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Releases every positive voucher reservation held by the data rows. Row 0 is the fixed
    ''' header, so a count of 1 means there is nothing to release. The early Exit Sub still passes
    ''' through Finally, which restores the cursor.
    ''' </summary>
    Private Sub ReleaseVouchers()
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Releasing Vouchers...")
            With flx
                If .Rows.Count = 1 Then Exit Sub
                For i As Integer = 1 To .Rows.Count - 1
                    If Val(flx.Item(i, grd.H_VhReserveID)) > 0 Then
                        Services.ReleaseVoucherReservation(flx.Item(i, grd.H_VhReserveID), _DSerial, conn)
                        ' Lets the form repaint and the progress text show while each release call
                        ' runs.
                        Application.DoEvents()
                    End If
                Next
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "ReleaseVouchers")
        Finally
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' A numeric bill number takes the letters of the nearest earlier row of the same company. For
    ''' example, with an earlier bill "INV120", the input "121" becomes "INV121". A non-numeric
    ''' input is returned unchanged.
    ''' </summary>
    Private Function GetBillFormat(ByVal mrow As Integer, ByVal newBill As String, ByVal icompanyid As Integer) As String
        Dim sBill As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Searching Bill format...")
            If IsNumeric(newBill) Then
                With flx
                    ' Walks upward from the row above mrow, so the closest earlier bill of that
                    ' company wins.
                    For i As Integer = mrow - 1 To 1 Step -1
                        If .Item(i, grd.H_CoID) = icompanyid Then
                            sBill = GetBillChrPart(.Item(i, grd.BillNo)) & newBill
                            Exit For
                        End If
                    Next
                    ' Covers both cases where no prefix is found: no earlier row for the company,
                    ' or an earlier bill with no letters in it.
                    If sBill.Trim.Length = 0 Then sBill = newBill
                End With
            Else
                sBill = newBill
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillFormat")
        Finally
            ShowProcess(False, "")
            Me.Cursor = Cursors.Default
        End Try
        Return sBill
    End Function

    ' The button keeps the font it is given (under Mono it paints with it), so it is not disposed.
    Private Sub ChangeBtnColorOnEnter(ByVal btn As Button)
        Dim fnt As New Font("tahoma", 8, FontStyle.Bold)
        Try
            btn.ForeColor = Color.Red : btn.Font = fnt
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnEnter")
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of ChangeBtnColorOnEnter: the button gets black text and a new regular Tahoma font.
    ''' </summary>
    Private Sub ChangeBtnColorOnLeave(ByVal btn As Button)
        Dim fnt As New Font("tahoma", 8, FontStyle.Regular)
        Try
            btn.ForeColor = Color.Black : btn.Font = fnt
        Catch ex As Exception
            Exceptions(ex.Message, "ChangeBtnColorOnLeave")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps every character that IsNumeric rejects, from anywhere in the string and not only the
    ''' front. For example, "A12B" gives "AB" and "INV-7" gives "INV-". A Nothing bill throws on
    ''' Length, the error is reported, and the result is "".
    ''' </summary>
    Private Function GetBillChrPart(ByVal bill As String) As String
        Dim chr As String = ""
        Dim sBill As String = ""
        Try
            For i As Integer = 1 To bill.Length
                chr = Mid(bill, i, 1)
                If Not IsNumeric(chr) Then sBill = sBill & chr
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "GetBillChrPart")
        End Try
        Return sBill
    End Function

    ''' <summary>
    ''' Finds or creates the detail row for bill row mDatarowNo and fills it from that row. The
    ''' datarow argument decides only the saved check and the serial shown in the prompt. The return
    ''' value is the detail row index, or 0 when mDatarowNo is not positive.
    ''' </summary>
    Private Function LocateDetailsEntry(ByVal mDatarowNo As Integer, ByVal datarow As Integer) As Integer
        Dim irow As Integer = 0
        Try
            If mDatarowNo > 0 Then
                With flxDetails
                    ' When the details grid holds only its header, a row is added directly without
                    ' searching.
                    If .Rows.Count = 1 Then
                        irow = .Rows.Add.Index
                    Else
                        irow = .FindRow(mDatarowNo.ToString, 1, grdDetals.H_RowNo, False, True, True)
                    End If
                    ' A failed search returns a negative index, so a new detail row is added
                    ' instead.
                    If irow < 0 Then irow = .Rows.Add.Index
                    .Item(irow, grdDetals.H_RowNo) = flx.Item(mDatarowNo, grd.H_RowNo)
                    If Val(flx.Item(datarow, grd.H_BillID)) > 0 Then
                        ' A saved bill's details are overwritten only if the user agrees.
                        ' Answering No keeps the existing entries and returns the row as it is.
                        If MessageBox.Show("The data row " & flx.Item(datarow, grd.SrNo) & " is saved. " & "Do you want to reset/revert the detail entries?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.No Then
                            .Item(irow, grdDetals.LRDate) = flx.Item(mDatarowNo, grd.sDate)
                            If IsNothing(flx.Item(mDatarowNo, grd.H_Brokers)) Then
                                .Item(irow, grdDetals.Broker) = ""
                            Else
                                .Item(irow, grdDetals.Broker) = flx.Item(mDatarowNo, grd.H_Brokers)
                            End If
                            If IsNothing(flx.Item(mDatarowNo, grd.H_Transptr)) Then
                                .Item(irow, grdDetals.Transportr) = ""
                            Else
                                .Item(irow, grdDetals.Transportr) = flx.Item(mDatarowNo, grd.H_Transptr)
                            End If
                            If IsNothing(flx.Item(mDatarowNo, grd.H_City)) Then
                                .Item(irow, grdDetals.Destination) = ""
                            Else
                                .Item(irow, grdDetals.Destination) = flx.Item(mDatarowNo, grd.H_City)
                            End If
                            .Item(irow, grdDetals.Dhara) = flx.Item(mDatarowNo, grd.H_Dhara)
                            ' Pay days are derived as Dhara times 18; for example, Dhara 2 gives
                            ' 36. A blank Dhara gives 0 through Val.
                            .Item(irow, grdDetals.PayDays) = Val(flx.Item(mDatarowNo, grd.H_Dhara)) * 18
                            .Item(irow, grdDetals.NoofCases) = 1
                            .Item(irow, grdDetals.Remarks) = flx.Item(mDatarowNo, grd.H_Remarks)
                        End If
                    Else
                        ' Unsaved rows are always refilled with the same defaults as the confirmed
                        ' branch above.
                        .Item(irow, grdDetals.LRDate) = flx.Item(mDatarowNo, grd.sDate)
                        If IsNothing(flx.Item(mDatarowNo, grd.H_Brokers)) Then
                            .Item(irow, grdDetals.Broker) = ""
                        Else
                            .Item(irow, grdDetals.Broker) = flx.Item(mDatarowNo, grd.H_Brokers)
                        End If
                        If IsNothing(flx.Item(mDatarowNo, grd.H_Transptr)) Then
                            .Item(irow, grdDetals.Transportr) = ""
                        Else
                            .Item(irow, grdDetals.Transportr) = flx.Item(mDatarowNo, grd.H_Transptr)
                        End If
                        If IsNothing(flx.Item(mDatarowNo, grd.H_City)) Then
                            .Item(irow, grdDetals.Destination) = ""
                        Else
                            .Item(irow, grdDetals.Destination) = flx.Item(mDatarowNo, grd.H_City)
                        End If
                        .Item(irow, grdDetals.Dhara) = flx.Item(mDatarowNo, grd.H_Dhara)
                        .Item(irow, grdDetals.PayDays) = Val(flx.Item(mDatarowNo, grd.H_Dhara)) * 18
                        .Item(irow, grdDetals.NoofCases) = 1
                        .Item(irow, grdDetals.Remarks) = flx.Item(mDatarowNo, grd.H_Remarks)
                    End If
                    SetGrdSrNo(flxDetails)
                    ' Leaves the details grid's column on LRNo, ready for the next entry.
                    .Col = grdDetals.LRNo
                End With
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "")
        End Try
        Return irow
    End Function

    Private Sub flxDetails_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles flxDetails.Enter
        lbl_KeyNavs.Text = "» Use Enter Key to further entries or Press Escape Key to locate Save button"
    End Sub

    ''' <summary>
    ''' Looks up the broker by exact name, doubling single quotes so the DataTable filter stays
    ''' valid. The first match wins, and 0 is returned when no row matches.
    ''' </summary>
    Private Function GetBrokerCode(ByVal sBrokerName As String) As Integer
        Dim iBrokerCode As Integer = 0
        Dim foundrows() As DataRow
        Try
            foundrows = dtbleBroker.Select("BrokerName='" & Replace(sBrokerName, "'", "''") & "'")
            If foundrows.Length = 0 Then Exit Function
            iBrokerCode = foundrows(0).Item("TransID")
        Catch ex As Exception
            Exceptions(ex.Message, "GetBrokerCode")
        Finally
            foundrows = Nothing
        End Try
        Return iBrokerCode
    End Function

    ''' <summary>
    ''' Same lookup against the transporter table, using TrnsName and TrnasID; it returns 0 when
    ''' there is no match.
    ''' </summary>
    Private Function GetTransporterCode(ByVal sTransporterName As String) As Integer
        Dim iTransporterCode As Integer = 0
        Dim foundrows() As DataRow
        Try
            foundrows = dtbleTransporter.Select("TrnsName='" & Replace(sTransporterName, "'", "''") & "'")
            If foundrows.Length = 0 Then Exit Function
            iTransporterCode = foundrows(0).Item("TrnasID")
        Catch ex As Exception
            Exceptions(ex.Message, "GetTransporterCode")
        Finally
            foundrows = Nothing
        End Try
        Return iTransporterCode
    End Function

    Private Function ValidateBillNo(ByVal mrow As Integer) As Boolean
        Dim isValid As Boolean = True
        Dim iCount As Integer = 0
        ' These three reads happen before the Try. A cell that cannot convert to Integer therefore
        ' raises to the caller instead of going through Exceptions.
        Dim iCoid As Integer = flx.Item(mrow, grd.H_CoID)
        Dim newBill As String = flx.Item(mrow, grd.BillNo)
        Dim iSupCode As Integer = flx.Item(mrow, grd.H_AcCodeSup)
        Try
            ' Rows already saved are not checked again, so re-validating a saved bill never
            ' reports it as its own duplicate.
            If Val(flx.Item(mrow, grd.H_BillID)) > 0 Then Return isValid
            ' Counts billmaster rows that match this bill, menu type and supplier, so the same
            ' bill text is allowed for a different supplier. A Nothing bill is escaped as an empty
            ' string.
            iCount = Services.EntryExist("billmaster", "Bill='" & MySqlHelper.EscapeString(If(newBill, "")) & "' AND MenuType=" & _mnyType & " AND mnuAcTransID=" & iSupCode, conn, False)
            If iCount > 0 Then
                isValid = False
                MessageBox.Show("Referred Bill of Supplier already exist in this Company " & "[Row " & mrow.ToString & "]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "ValidateBillNo")
        End Try
        Return isValid
    End Function

End Class
