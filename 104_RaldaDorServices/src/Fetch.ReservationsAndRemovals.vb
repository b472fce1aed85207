' Reserves and releases voucher numbers and bill edit-mode locks through MySQL stored procedures,
' and deletes rows tied to a bill, voucher, journal or menu with SQL text built by joining integer
' ids. Most methods take an optional open MySqlConnection: when one is passed, commands run on it
' and it is left open, otherwise the method opens its own connection and disposes it. The
' reservation methods work in pairs. KeepAllotedVourcher leaves its new ID in
' _VoucherNumberReservationID for ReleaseVoucherReservation, and AddEditModeResevation returns an
' ID for ReleaseEditModeReserveations. Errors raised inside the Try blocks go to Me.Exceptions and
' are not rethrown; the caller then gets False, 0 or an empty table.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Core
Imports GARRETRA.Interfaces
Imports RaldaDor.Classes
Imports System.Data.SqlClient
Partial Public Class Fetch
    Inherits ObjectDisposeClass

    ''' <summary>
    ''' Writes a voucher-number reservation row through Insert_getvourcherno, keyed by the next
    ''' TrnasID that GetMaxNo reads from getvourcherno. The key is not returned: it is left in
    ''' _VoucherNumberReservationID, and the caller must pass it with the same drive serial to
    ''' ReleaseVoucherReservation.
    ''' </summary>
    Private Sub KeepAllotedVourcher(ByVal DrvSerial As String, ByVal mnuType As Integer, ByVal CompanyId As Integer,
                                    ByVal VoucrNo As Integer, ByVal BillNo As Integer, Optional mysqlConn As MySqlConnection = Nothing)
        Try
            ' IsNothing returns a Boolean, and comparing it with 0 turns False into 0, so this
            ' branch runs when the caller passed a connection. That connection must already be
            ' open, because it is neither opened nor disposed here.
            If IsNothing(mysqlConn) = 0 Then
                Using ocmd As New MySqlCommand("Insert_getvourcherno", mysqlConn)
                    ocmd.CommandType = CommandType.StoredProcedure
                    ' The ID is stored in the field before the insert runs. If ExecuteNonQuery
                    ' then fails, the field is set back to 0, since no row was written for it.
                    _VoucherNumberReservationID = GetMaxNo("getvourcherno", "TrnasID", "", mysqlConn)
                    ' The parameter names must match those declared by the stored procedure;
                    ' AddWithValue takes each MySQL type from the VB value passed.
                    ocmd.Parameters.AddWithValue("pTrnasID", _VoucherNumberReservationID)
                    ocmd.Parameters.AddWithValue("pdrvSerial", DrvSerial)
                    ocmd.Parameters.AddWithValue("pVouchrNo", VoucrNo)
                    ocmd.Parameters.AddWithValue("pBillNo", BillNo)
                    ocmd.Parameters.AddWithValue("pMenuType", mnuType)
                    ocmd.Parameters.AddWithValue("pCoID", CompanyId)
                    ocmd.ExecuteNonQuery()
                End Using
            Else
                ' With no caller connection, a private one is opened and disposed by this Using
                ' block, so GetMaxNo and the insert share it but run outside any transaction the
                ' caller holds.
                Using Ocn As New MySqlConnection(dbConnBuildr.ConnectionString)

                    Ocn.Open()


                    Using ocmd As New MySqlCommand("Insert_getvourcherno", Ocn)
                        ocmd.CommandType = CommandType.StoredProcedure
                        _VoucherNumberReservationID = GetMaxNo("getvourcherno", "TrnasID", "", Ocn)
                        ocmd.Parameters.AddWithValue("pTrnasID", _VoucherNumberReservationID)
                        ocmd.Parameters.AddWithValue("pdrvSerial", DrvSerial)
                        ocmd.Parameters.AddWithValue("pVouchrNo", VoucrNo)
                        ocmd.Parameters.AddWithValue("pBillNo", BillNo)
                        ocmd.Parameters.AddWithValue("pMenuType", mnuType)
                        ocmd.Parameters.AddWithValue("pCoID", CompanyId)
                        ocmd.ExecuteNonQuery()
                    End Using
                End Using
            End If

        Catch ex As Exception
            ' Errors are reported through Me.Exceptions and not rethrown; the reservation ID
            ' is 0 then, as no reservation row exists.
            _VoucherNumberReservationID = 0
            Me.Exceptions(ex.Message, "KeepAllotedVourcher")

        End Try
    End Sub

    ''' <summary>
    ''' Passes the reservation ID and drive serial to Delete_VoucherReservation, which decides which
    ''' rows go. The Sub reports errors only through Me.Exceptions and gives no sign of whether a
    ''' row was removed.
    ''' </summary>
    Public Sub ReleaseVoucherReservation(ByVal rTransactionID As Integer, ByVal DSerial As String, Optional mysqlConn As MySqlConnection = Nothing)
        Try
            ' Same rule as the other methods: a non-Nothing connection is used as is and must
            ' already be open.
            If IsNothing(mysqlConn) = 0 Then

                Using ocmd As New MySqlCommand("Delete_VoucherReservation", mysqlConn)
                    ocmd.CommandType = CommandType.StoredProcedure
                    ocmd.Parameters.AddWithValue("pTrnasID", rTransactionID)
                    ocmd.Parameters.AddWithValue("pdrvSerial", DSerial)
                    ocmd.ExecuteNonQuery()
                End Using
            Else
                Using Ocn As New MySqlConnection(dbConnBuildr.ConnectionString)

                    Ocn.Open()
                    Using ocmd As New MySqlCommand("Delete_VoucherReservation", Ocn)
                        ocmd.CommandType = CommandType.StoredProcedure
                        ocmd.Parameters.AddWithValue("pTrnasID", rTransactionID)
                        ocmd.Parameters.AddWithValue("pdrvSerial", DSerial)

                        ocmd.ExecuteNonQuery()
                    End Using
                End Using
            End If
        Catch ex As Exception
            Me.Exceptions(ex.Message, "ReleaseVoucherReservation")
        End Try

    End Sub


    ''' <summary>
    ''' Returns the TrnasID taken before the insert. It returns 0 if GetMaxNo failed or the insert
    ''' failed, and Me.Exceptions reports the error.
    ''' </summary>
    Public Function AddEditModeResevation(ByVal mBillID As Integer, ByVal mPCName As String, ByVal mDrvSerial As String, ByVal mUserID As Integer, ByVal MenuType As Integer, ByVal CompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing) As Integer
        ' rtn starts at 0, so an exception thrown before GetMaxNo returns also makes the function
        ' return 0.
        Dim rtn As Integer = 0
        Try
            If IsNothing(mysqlConn) = 0 Then

                Using ocmd As New MySqlCommand("Insert_Bill_Reservation", mysqlConn)
                    ocmd.CommandType = CommandType.StoredProcedure
                    ' The caller should keep this ID and later pass it, with the same drive serial
                    ' and menu type, to ReleaseEditModeReserveations.
                    rtn = GetMaxNo("billreservation", "TrnasID", "", Nothing)

                    ocmd.Parameters.AddWithValue("pTrnasID", rtn)
                    ocmd.Parameters.AddWithValue("pBillID", mBillID)
                    ocmd.Parameters.AddWithValue("pPCName", mPCName)
                    ocmd.Parameters.AddWithValue("pdrvSerial", mDrvSerial)
                    ocmd.Parameters.AddWithValue("pUserID", mUserID)
                    ocmd.Parameters.AddWithValue("pmnuType", MenuType)
                    ocmd.Parameters.AddWithValue("pCompanyID", CompanyID)


                    ocmd.ExecuteNonQuery()
                End Using

            Else
                Using Ocn As New MySqlConnection(dbConnBuildr.ConnectionString)

                    Ocn.Open()
                    Using ocmd As New MySqlCommand("Insert_Bill_Reservation", Ocn)
                        ocmd.CommandType = CommandType.StoredProcedure
                        rtn = GetMaxNo("billreservation", "TrnasID", "", Nothing)
                        ocmd.Parameters.AddWithValue("pTrnasID", rtn)
                        ocmd.Parameters.AddWithValue("pBillID", mBillID)
                        ocmd.Parameters.AddWithValue("pPCName", mPCName)
                        ocmd.Parameters.AddWithValue("pdrvSerial", mDrvSerial)
                        ocmd.Parameters.AddWithValue("pUserID", mUserID)
                        ocmd.Parameters.AddWithValue("pmnuType", MenuType)
                        ocmd.Parameters.AddWithValue("pCompanyID", CompanyID)

                        ocmd.ExecuteNonQuery()
                    End Using
                End Using
            End If
        Catch ex As Exception
            rtn = 0
            Me.Exceptions(ex.Message, "AddEditModeResevation")
        End Try
        Return rtn

    End Function
    ''' <summary>
    ''' Deletes an edit-mode reservation through Delete_Bill_Reservation, using the TrnasID from
    ''' AddEditModeResevation together with the serial and menu type. If the reservation had failed
    ''' and returned 0, a call with 0 still reaches the procedure.
    ''' </summary>
    Public Sub ReleaseEditModeReserveations(ByVal TransactionID As Integer, ByVal mDrvSerial As String, ByVal MenuType As Integer, Optional mysqlConn As MySqlConnection = Nothing)
        Try
            If IsNothing(mysqlConn) = 0 Then

                Using ocmd As New MySqlCommand("Delete_Bill_Reservation", mysqlConn)
                    ocmd.CommandType = CommandType.StoredProcedure
                    ocmd.Parameters.AddWithValue("pTrnasID", TransactionID)

                    ocmd.Parameters.AddWithValue("pdrvSerial", mDrvSerial)
                    ocmd.Parameters.AddWithValue("pmnuType", MenuType)


                    ocmd.ExecuteNonQuery()
                End Using
            Else
                Using Ocn As New MySqlConnection(dbConnBuildr.ConnectionString)

                    Ocn.Open()
                    Using ocmd As New MySqlCommand("Delete_Bill_Reservation", Ocn)
                        ocmd.CommandType = CommandType.StoredProcedure
                        ocmd.Parameters.AddWithValue("pTrnasID", TransactionID)
                        ocmd.Parameters.AddWithValue("pdrvSerial", mDrvSerial)
                        ocmd.Parameters.AddWithValue("pmnuType", MenuType)


                        ocmd.ExecuteNonQuery()
                    End Using
                End Using
            End If
        Catch ex As Exception
            Me.Exceptions(ex.Message, "ReleaseEditModeReserveations")
        End Try
    End Sub
    ''' <summary>
    ''' Deletes the child rows of one bill from the tables chosen by RemoveWhat. It returns True
    ''' when the SQL ran without an exception, even if no row matched, and False once an error has
    ''' been reported.
    ''' </summary>
    Public Function RemoveItemsFromBill(ByVal RemoveWhat As RemoveWhatFromBill, ByVal BillID As Integer, ByVal CompanyID As Integer, Optional mysqlConn As MySqlConnection = Nothing, _
                                        Optional ByVal ALID As Integer = 0) As Boolean
        Dim rtn As Boolean = False
        Dim qry As String = ""
        ' Each statement list ends in commit;, so on a caller's connection it also commits
        ' whatever transaction that connection has open.
        Select Case RemoveWhat
            Case RemoveWhatFromBill.AddLessDescriptions
                qry = "delete from bill_add_less_trans where (billtransid=" & BillID & ");commit;"


            Case RemoveWhatFromBill.AL_ITEM_DEC
                qry = "delete from bill_add_less_trans where (billtransid=" & BillID & ") and (ttype='item');commit;"

            Case RemoveWhatFromBill.QualityItems_bill  ''bill qualities
                ' CompanyID 0 drops the company filter. For BillID 12, CompanyID 0 deletes every
                ' btrans row with billtransid=12, while CompanyID 3 deletes only those that also
                ' have companyid=3.
                If CompanyID = 0 Then
                    qry = "delete from btrans where (billtransid=" & BillID & "); commit;"
                Else
                    qry = "delete from btrans where billtransid=" & BillID & " and companyid=" & CompanyID & ";commit;"
                End If

            Case RemoveWhatFromBill.QualityItems_challan  '' challan qualities

                ' Challan rows have no CompanyID-0 branch, so a 0 here matches only rows whose
                ' companyid is 0.
                qry = "delete from ctrans where billtransid=" & BillID & " and companyid=" & CompanyID & ";commit;"

            Case RemoveWhatFromBill.TakaEntries
                qry = "delete from takas where billid=" & BillID & ";commit;"


            Case RemoveWhatFromBill.receiptAddLessDescriptions
                ' ALID defaults to 0, so unless the caller passes one, only add-less rows with
                ' altransid=0 for this bill and company are removed.
                qry = "delete from bill_add_less_trans where billtransid=" & BillID & " and companyid=" & CompanyID & " and ttype='brec' and altransid=" & ALID & ";commit;"


            Case RemoveWhatFromBill.PackingTransctions
                qry = "delete from pcktrans where (billtransid=" & BillID & ") and (companyid=" & CompanyID & ");commit;"

            Case RemoveWhatFromBill.All
                ' All clears the five detail tables by bill id alone and ignores CompanyID; takas
                ' is keyed by its billid column, not billtransid.
                qry = "delete from btrans where billtransid=" & BillID & "; delete from ctrans where billtransid=" & BillID & "; delete from bill_add_less_trans where billtransid=" & BillID & "; delete from takas where billid=" & BillID & "; delete from pcktrans where billtransid=" & BillID & "; commit;"

            Case RemoveWhatFromBill.Items
                ' Items clears only the quality tables btrans and ctrans, again with no company
                ' filter.
                qry = "delete from btrans where billtransid=" & BillID & "; delete from ctrans where billtransid=" & BillID & "; commit;"

        End Select

        Try
            Try
                If IsNothing(mysqlConn) = 0 Then

                    Using ocmd As New MySqlCommand(qry, mysqlConn)
                        ocmd.ExecuteNonQuery()
                    End Using
                Else
                    ' The private connection here is built from GetConnectionString, while the
                    ' other methods in this file use dbConnBuildr.ConnectionString.
                    Using Ocn As New MySqlConnection(GetConnectionString)
                        Ocn.Open()
                        Using ocmd As New MySqlCommand(qry, Ocn)
                            ocmd.ExecuteNonQuery()
                        End Using
                    End Using
                End If

                ' Reached only if ExecuteNonQuery returned without throwing; the affected-row
                ' count is ignored.
                rtn = True

            Catch ex As Exception
                Me.Exceptions(ex.Message, "RemoveItemsFromBill")
            End Try
        Finally
        End Try
        Return rtn

    End Function


    ''' <summary>
    ''' Deletes every recdtrn_trans row for one recdtrn ID through ExecuteQuery with no connection,
    ''' and returns ExecuteQuery's Boolean. Errors here are reported with the tag
    ''' "RemoveItemsFromBill".
    ''' </summary>
    Public Function RemoveItemsFrom_recdtrn(ByVal mrecdtrnID As Integer) As Boolean
        Dim rtn As Boolean = False

        Dim qry As String = "DELETE FROM recdtrn_trans WHERE recdtrnID=" & mrecdtrnID & ";"
        Try
            rtn = ExecuteQuery(qry, True, Nothing)
        Catch ex As Exception
            Me.Exceptions(ex.Message, "RemoveItemsFromBill")
        Finally

        End Try
        Return rtn

    End Function
    ''' <summary>
    ''' Removes only the recdtrn row with this transId; its recdtrn_trans rows are handled
    ''' separately by RemoveItemsFrom_recdtrn.
    ''' </summary>
    Public Function RemoveJournalMaster(ByVal TransID As Integer) As Boolean
        Dim rtn As Boolean = False

        Dim qry As String = "DELETE FROM recdtrn WHERE transId=" & TransID & ";"
        Try
            rtn = ExecuteQuery(qry, True, Nothing)
        Catch ex As Exception
            Me.Exceptions(ex.Message, "RemoveJournalMaster")
        Finally

        End Try
        Return rtn

    End Function
    ''' <summary>
    ''' Deletes rows from GARRETRA_agency for one bill or voucher, with MenuType and CompanyID
    ''' always in the filter. The query text carries no commit, unlike the GARRETRA queries.
    ''' </summary>
    Public Function RemoveFromGARRETRAAgency(ByVal RemoveWhat As RemoveWhat, ByVal BillIDOrVoucherNo As String, ByVal mnuType As Integer, ByVal CompanyID As Integer, Optional ByVal mAccID As Integer = 0, Optional RefAccID As Integer = 0, Optional ByVal mysqlConn As MySqlConnection = Nothing) As Boolean
        Dim rtn As Boolean = False


        Dim qry As String = ""
        ' Integer.Parse runs here, before the Try, so a value such as "12A" throws FormatException
        ' to the caller and is not reported through Me.Exceptions.
        Select Case RemoveWhat
            Case RemoveWhat.PurchaseBill
                qry = "DELETE FROM GARRETRA_agency WHERE BillID=" & Integer.Parse(BillIDOrVoucherNo) & " AND MenuType=" & mnuType & _
                " AND CompanyID=" & CompanyID & ";"
            Case RemoveWhat.SaleBill
                qry = "DELETE FROM GARRETRA_agency WHERE BillID=" & Integer.Parse(BillIDOrVoucherNo) & " AND MenuType=" & mnuType & _
                " AND CompanyID=" & CompanyID & ";"
            Case RemoveWhat.PaymentEntry
                ' Voucher cases match on VoucherNo plus a fixed BillID and an empty Bill. For
                ' voucher "8", mnuType 5 and CompanyID 1 the text is: DELETE FROM GARRETRA_agency
                ' WHERE VoucherNo=8 AND MenuType=5 AND CompanyID=1 AND BillID=-20 AND Bill='';
                qry = "DELETE FROM GARRETRA_agency WHERE VoucherNo=" & Integer.Parse(BillIDOrVoucherNo) & " AND MenuType=" & mnuType & _
                    " AND CompanyID=" & CompanyID & " AND BillID=-20 AND Bill='" & "';"

            Case RemoveWhat.ReceiptEntry

                qry = "DELETE FROM GARRETRA_agency WHERE VoucherNo=" & Integer.Parse(BillIDOrVoucherNo) & " AND MenuType=" & mnuType & _
                " AND CompanyID=" & CompanyID & " AND BillID=-10 AND Bill='" & "';"

            Case RemoveWhat.JournalEntry
                qry = "DELETE FROM GARRETRA_agency WHERE VoucherNo=" & Integer.Parse(BillIDOrVoucherNo) & " AND MenuType=" & mnuType & _
                " AND CompanyID=" & CompanyID & " AND BillID=0 AND Bill='" & "';"
            Case RemoveWhat.ReceiptAddLessEntry

                ' The conditions here are the same as for ReceiptEntry, only in a different order,
                ' so both cases delete the same rows; PaymentAddLessEntry and PaymentEntry match
                ' in the same way.
                qry = "DELETE FROM GARRETRA_agency WHERE VoucherNo=" & Integer.Parse(BillIDOrVoucherNo) & " AND BillID=" & (-10) & " AND MenuType=" & mnuType & _
               " AND CompanyID=" & CompanyID & " AND Bill='" & "';"

            Case RemoveWhat.PaymentAddLessEntry

                qry = "DELETE FROM GARRETRA_agency WHERE VoucherNo=" & Integer.Parse(BillIDOrVoucherNo) & " AND BillID=" & (-20) & " AND MenuType=" & mnuType & _
               " AND CompanyID=" & CompanyID & " AND Bill='" & "';"


            Case RemoveWhat.PurchaseReturnEntry
                qry = "DELETE FROM GARRETRA_agency WHERE BillID=" & Integer.Parse(BillIDOrVoucherNo) & " AND MenuType=" & mnuType & _
                " AND CompanyID=" & CompanyID & ";"

            Case RemoveWhat.SaleReturnEntry
                qry = "DELETE FROM GARRETRA_agency WHERE BillID=" & Integer.Parse(BillIDOrVoucherNo) & " AND MenuType=" & mnuType & _
               " AND CompanyID=" & CompanyID & ";"

        End Select


        Try
            ' Both branches hand ExecuteQuery either the caller's connection or Nothing, so the
            ' result is the same as passing mysqlConn directly.
            If Not IsNothing(mysqlConn) Then
                rtn = ExecuteQuery(qry, True, mysqlConn)
            Else
                rtn = ExecuteQuery(qry, True, Nothing)
            End If


        Catch ex As Exception
            Me.Exceptions(ex.Message, "RemoveFromGARRETRAAgency")
        Finally
        End Try
        Return rtn

    End Function


    ''' <summary>
    ''' Deletes rows from GARRETRA for one bill or voucher. Each query ends in commit; and, apart
    ''' from the add-less cases, it does not filter on BillID or Bill.
    ''' </summary>
    Public Function RemoveFromGARRETRA(ByVal RemoveWhat As RemoveWhat, ByVal BillIDOrVoucherNo As String, ByVal mnuType As Integer, CompanyID As Integer, Optional ByVal mAccID As Integer = 0, Optional RefAccID As Integer = 0, Optional ByVal mysqlConn As MySqlConnection = Nothing) As Boolean
        Dim rtn As Boolean = False


        Dim qry As String = ""
        ' Sends MySQL's FLUSH QUERY CACHE on the caller's connection or on Nothing. It runs before
        ' the Try and its result is ignored.
        ExecuteQuery("flush query cache", mysqlConn)
        Select Case RemoveWhat
            Case RemoveWhat.PurchaseBill
                ' For "45", mnuType 7 and CompanyID 0 the text is: DELETE FROM GARRETRA WHERE
                ' BillID=45 AND MenuType=7; commit; so the rows of every company for that bill are
                ' removed.
                If CompanyID = 0 Then
                    qry = "DELETE FROM GARRETRA WHERE BillID=" & Integer.Parse(BillIDOrVoucherNo) & " AND MenuType=" & mnuType & "; commit;"
                Else
                    qry = "DELETE FROM GARRETRA WHERE BillID=" & Integer.Parse(BillIDOrVoucherNo) & " AND MenuType=" & mnuType & " AND CompanyID=" & CompanyID & ";commit;"
                End If

            Case RemoveWhat.SaleBill
                qry = "DELETE FROM GARRETRA WHERE BillID=" & Integer.Parse(BillIDOrVoucherNo) & " AND MenuType=" & mnuType & _
                " AND CompanyID=" & CompanyID & ";commit;"

            Case RemoveWhat.PaymentEntry
                ' Like ReceiptEntry, this has no BillID filter, so it also deletes the voucher's
                ' add-less rows.
                qry = "DELETE FROM GARRETRA WHERE VoucherNo=" & Integer.Parse(BillIDOrVoucherNo) & " AND MenuType=" & mnuType & _
                    " AND CompanyID=" & CompanyID & ";commit;"


            Case RemoveWhat.ReceiptEntry
                ' Unlike RemoveFromGARRETRAAgency, this has no BillID filter, so it also deletes the
                ' voucher's add-less rows (BillID -10).
                qry = "DELETE FROM GARRETRA WHERE VoucherNo=" & Integer.Parse(BillIDOrVoucherNo) & " AND MenuType=" & mnuType & _
                " AND CompanyID=" & CompanyID & ";commit;"

            Case RemoveWhat.JournalEntry
                qry = "DELETE FROM GARRETRA WHERE VoucherNo=" & Integer.Parse(BillIDOrVoucherNo) & " AND MenuType=" & mnuType & _
                " AND CompanyID=" & CompanyID & ";commit;"

            Case RemoveWhat.ReceiptAddLessEntry
                ' Joining "Bill" & "='" & "'" gives Bill='', the same condition the agency version
                ' writes in one piece.
                qry = "DELETE FROM GARRETRA WHERE VoucherNo=" & Integer.Parse(BillIDOrVoucherNo) & " AND BillID=" & (-10) & " AND MenuType=" & mnuType & _
               " AND CompanyID=" & CompanyID & " AND Bill" & "='" & "';commit;"


            Case RemoveWhat.PaymentAddLessEntry
                qry = "DELETE FROM GARRETRA WHERE VoucherNo=" & Integer.Parse(BillIDOrVoucherNo) & " AND BillID=" & (-20) & " AND MenuType=" & mnuType & _
              " AND CompanyID=" & CompanyID & " AND Bill" & "='" & "';commit;"

            Case RemoveWhat.PurchaseReturnEntry
                qry = "DELETE FROM GARRETRA WHERE BillID=" & Integer.Parse(BillIDOrVoucherNo) & " AND MenuType=" & mnuType & _
                " AND CompanyID=" & CompanyID & ";commit;"

            Case RemoveWhat.SaleReturnEntry
                qry = "DELETE FROM GARRETRA WHERE BillID=" & Integer.Parse(BillIDOrVoucherNo) & " AND MenuType=" & mnuType & _
               " AND CompanyID=" & CompanyID & ";commit;"

        End Select
        Try
            ' The same IsNothing comparison as elsewhere; both branches reach ExecuteQuery with
            ' mysqlConn or Nothing.
            If IsNothing(mysqlConn) = 0 Then

                rtn = ExecuteQuery(qry, True, mysqlConn)
            Else
                rtn = ExecuteQuery(qry, True, Nothing)
            End If


        Catch ex As Exception
            Me.Exceptions(ex.Message, "RemoveFromGARRETRA")

        Finally

        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Deletes one menumaster row by TrnasID and returns ExecuteQuery's result, or False when the
    ''' delete is refused or fails.
    ''' </summary>
    Public Function RemoveMenuPoint(ByVal mnuTransID As Integer, Optional ByVal forUpdate As Boolean = False, Optional ByVal mysqlConn As MySqlConnection = Nothing) As Boolean
        Dim rtn As Boolean = False

        Dim qry As String = "DELETE FROM menumaster WHERE TrnasID=" & mnuTransID & ";"
        Try
            ' forUpdate skips the transaction check, so the menu row is deleted even if GARRETRA rows
            ' still use its MenuType.
            If forUpdate = True Then
                ' This path passes mysqlConn through even when it is Nothing, leaving ExecuteQuery
                ' to supply a connection.
                rtn = ExecuteQuery(qry, True, mysqlConn)
            Else

                If IsNothing(mysqlConn) = 0 Then
                    ' The check runs before the delete, using GetMenuType on the same connection.
                    ' If any GARRETRA row has that MenuType, a message box is shown, nothing is
                    ' deleted, and the method returns False.
                    If EntryExist("garretra", "MenuType=" & GetMenuType(mnuTransID, mysqlConn), mysqlConn, False) > 0 Then
                        ' A modal message box is shown from this data method and blocks until it
                        ' is dismissed; rtn stays False, so the caller sees the same result as a
                        ' failed delete.
                        MessageBox.Show("Transactions found with this Menu." & vbCrLf & _
                                     "This Menu can not be deleted.", My.Application.Info.Title, MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
                    Else
                        rtn = ExecuteQuery(qry, True, mysqlConn)
                    End If

                Else
                    ' Opening one connection here keeps GetMenuType, EntryExist and the delete on
                    ' the same connection.
                    Using Ocn As New MySqlConnection(dbConnBuildr.ConnectionString)
                        Ocn.Open()
                        If EntryExist("garretra", "MenuType=" & GetMenuType(mnuTransID, Ocn), Ocn, False) > 0 Then
                            MessageBox.Show("Transactions found with this Menu." & vbCrLf & _
                                         "This Menu can not be deleted.", My.Application.Info.Title, MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
                        Else
                            rtn = ExecuteQuery(qry, True, Ocn)
                        End If
                    End Using
                End If
            End If
        Catch ex As Exception
            Me.Exceptions(ex.Message, "RemoveMenuPoint")
        Finally
        End Try
        Return rtn
    End Function

    ''' <summary>
    ''' Returns account rows with their city, state and company names for the import view, filtered
    ''' by company according to pAcShowType.
    ''' </summary>
    Public Function ShowAccountsForImport(ByVal pAcShowType As ACSHOWTYPES, ByVal pCompanyid As Integer, Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataTable
        Dim data_table As New System.Data.DataTable

        Dim whr As String = ""
        ' With pCompanyid 2, THISCOMPANY gives WHERE (accountmaster.CompanyID=2); and
        ' ALLBUTTHISCOMPANY gives CompanyID<>2. ALLCOMPANIES adds only the terminating semicolon.
        Select Case pAcShowType
            Case ACSHOWTYPES.THISCOMPANY
                whr = "WHERE (accountmaster.CompanyID=" & pCompanyid & ");"
            Case ACSHOWTYPES.ALLCOMPANIES
                whr = ";"
            Case ACSHOWTYPES.ALLBUTTHISCOMPANY
                whr = "WHERE (accountmaster.CompanyID<>" & pCompanyid & ");"
        End Select
        ' City and state use left joins, so accounts without them still appear with null names.
        ' Companymaster uses an inner join, so an account whose CompanyID has no companymaster row
        ' is left out.
        Dim qry As String = "SELECT accountmaster.TrnasID,accountmaster.AcName,accountmaster.accode,accountmaster.AcFlatNo, " & _
"accountmaster.AcStreetRd,accountmaster.AcOthers,accountmaster.AcPIN,accountmaster.AcPAN, " & _
" accountmaster.CompanyID, statemaster.StName, citymaster.CityName, companymaster.CoName FROM accountmaster" & _
                        " LEFT OUTER JOIN citymaster ON (accountmaster.CityCode = citymaster.TrnasID) LEFT OUTER JOIN statemaster ON (accountmaster.AcState = statemaster.TrnasID)" & _
                        " INNER JOIN `companymaster` ON (accountmaster.CompanyID = `companymaster`.TrnasID) " & whr

        Try

            If IsNothing(mysqlConn) = 0 Then
                Using ocmd As New MySqlDataAdapter(qry, mysqlConn)

                    ocmd.Fill(data_table)
                End Using
            Else
                Using Ocn As New MySqlConnection(dbConnBuildr.ConnectionString)
                    Ocn.Open()
                    Using ocmd As New MySqlDataAdapter(qry, Ocn)

                        ocmd.Fill(data_table)
                    End Using
                End Using

            End If
        Catch ex As Exception
            Me.Exceptions(ex.Message, "ShowAccountsForImport")
        Finally

        End Try
        ' The DataTable object is returned even after an error, never Nothing, so callers can read
        ' its Rows without a null check.
        Return data_table

    End Function


End Class
