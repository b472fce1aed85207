' Posts and reads ledger entries in the garretra tables through MySQL stored procedures.
' GetItemOpeningBalance turns the output parameters of Get_Item_OpeningBalance into a one-row
' table, and builds a zero row when the procedure reports no data. SaveGARRETRATransaction and its
' agency variant write a transaction either as one row or as a pair of mirrored rows with swapped
' account IDs, and each new row gets its ID from GetMaxNo. The tallied updaters later find a row's
' partner by stepping that ID up or down by one. Methods that receive a caller's connection leave
' it open, while the update methods open and close their own. Failures are handed to Exceptions;
' if Exceptions returns, the method returns False or the table as built so far.
Imports System.Data.Common
Imports GARRETRA.Validators
Imports MySql.Data.MySqlClient
Imports GARRETRA.Enums
Imports RaldaDor.Models
Imports RaldaDor.Enums
Imports RaldaDor.Vaidators


Partial Public Class Fetch
    Inherits ObjectDisposeClass

#Region "Fill ItemOpeningBalance"
#End Region

    ''' <summary>
    ''' Returns a one-row table with the columns RefAccount, Value, Company, CoShrtName, Remarks and
    ''' TransID, holding the item's opening balance as of mFromDate. A caller's connection is used
    ''' as it is and left open. Without one, the method opens a private connection and closes it in
    ''' Finally. When the procedure raises MySQL's "No data - zero rows fetched" error, the row is
    ''' built with Value 0 and TransID 0, and the company names are looked up by mCompanyID. Any
    ''' other error is passed to Exceptions, and the table comes back without a data row.
    ''' </summary>
    Public Function GetItemOpeningBalance(mFromDate As Date,
                                          mItemID As Integer,
                                          mStartingYear As Integer,
                                          mCompanyID As Integer,
                                          Optional ByVal mysqlConn As MySqlConnection = Nothing) As DataTable
        ' These locals seed the four InputOutput parameters and receive their values after the
        ' call. AddWithValue infers each parameter's type from them: a Double, two strings and an
        ' Integer.
        Dim mOpening As Double = 0
        Dim mCompanyName As String = ""
        Dim mCoShrtName As String = ""
        Dim mTRansID As Integer = 0
        Dim tblOpBalance As New DataTable("OpTable")

        ' mysqlconn1 is set only when this method opens its own connection. Finally closes just
        ' that connection, so a connection passed in by the caller is not closed here.
        Dim mysqlconn1 As MySqlConnection = Nothing
        Dim mysqlCmd As MySqlCommand = Nothing
        Try
            If Not IsNothing(mysqlConn) Then
                mysqlCmd = New MySqlCommand("Get_Item_OpeningBalance", mysqlConn)
            Else
                ' Falls back to a fresh connection built from the shared dbConnBuildr connection
                ' string.
                mysqlconn1 = New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlconn1.Open()
                mysqlCmd = New MySqlCommand("Get_Item_OpeningBalance", mysqlconn1)
            End If
            mysqlCmd.CommandType = CommandType.StoredProcedure
            ' The date is sent as a yyyy-MM-dd string, so the procedure receives the same text
            ' whatever the machine's culture.
            mysqlCmd.Parameters.AddWithValue("pFromDate", Format(mFromDate, "yyyy-MM-dd"))
            mysqlCmd.Parameters.AddWithValue("pItemID", mItemID)
            mysqlCmd.Parameters.AddWithValue("pStartYr", mStartingYear)
            mysqlCmd.Parameters.AddWithValue("pCompanyID", mCompanyID)

            ' The outputs are declared InputOutput and seeded, so the procedure also sees the
            ' local defaults as input. They are read back below under the same names.
            mysqlCmd.Parameters.AddWithValue("oOpening", mOpening).Direction = ParameterDirection.InputOutput
            mysqlCmd.Parameters.AddWithValue("oCompanyName", mCompanyName).Direction = ParameterDirection.InputOutput
            mysqlCmd.Parameters.AddWithValue("oCompanyShrt", mCoShrtName).Direction = ParameterDirection.InputOutput
            mysqlCmd.Parameters.AddWithValue("oTransID", mTRansID).Direction = ParameterDirection.InputOutput

            ' Results come only through the output parameters; no result set is read.
            mysqlCmd.ExecuteNonQuery()

            ' Each output value is read back by name and converted implicitly to the type of its
            ' local.
            mOpening = mysqlCmd.Parameters("oOpening").Value
            mCompanyName = mysqlCmd.Parameters("oCompanyName").Value
            mCoShrtName = mysqlCmd.Parameters("oCompanyShrt").Value
            mTRansID = mysqlCmd.Parameters("oTransID").Value

            ' The columns are defined here, after the procedure has run. The no-data branch in
            ' Catch defines the same six columns in the same order, so callers get the same table
            ' shape either way.
            tblOpBalance.Columns.Add("RefAccount", Type.GetType("System.String")).ColumnName = "RefAccount"
            tblOpBalance.Columns.Add("Value", Type.GetType("System.Double")).ColumnName = "Value"
            tblOpBalance.Columns.Add("Company", Type.GetType("System.String")).ColumnName = "Company"
            tblOpBalance.Columns.Add("CoShrtName", Type.GetType("System.String")).ColumnName = "CoShrtName"
            tblOpBalance.Columns.Add("Remarks", Type.GetType("System.String")).ColumnName = "Remarks"
            tblOpBalance.Columns.Add("TransID", GetType(Integer)).ColumnName = "TransID"

            Dim rowData As DataRow
            rowData = tblOpBalance.NewRow()
            rowData.Item("RefAccount") = "Opening Balance"
            rowData.Item("Value") = mOpening
            rowData.Item("Company") = mCompanyName
            rowData.Item("CoShrtName") = mCoShrtName
            ' Remarks adds mFromDate through VB's default Date-to-String conversion, which follows
            ' the current culture.
            rowData.Item("Remarks") = "Opening Balance [ " & mFromDate & " ]"
            rowData.Item("TransID") = mTRansID

            tblOpBalance.Rows.Add(rowData)
            rowData = Nothing

        Catch ex As Exception
            ' The no-data case is recognised by the message text, compared upper-cased. Any other
            ' wording of that error falls to the general branch instead.
            If ex.Message.ToUpper = ("No data - zero rows fetched, selected, or processed").ToUpper Then
                tblOpBalance.Columns.Add("RefAccount", Type.GetType("System.String")).ColumnName = "RefAccount"
                tblOpBalance.Columns.Add("Value", Type.GetType("System.Double")).ColumnName = "Value"
                tblOpBalance.Columns.Add("Company", Type.GetType("System.String")).ColumnName = "Company"
                tblOpBalance.Columns.Add("CoShrtName", Type.GetType("System.String")).ColumnName = "CoShrtName"
                tblOpBalance.Columns.Add("Remarks", Type.GetType("System.String")).ColumnName = "Remarks"
                tblOpBalance.Columns.Add("TransID", GetType(Integer)).ColumnName = "TransID"

                Dim rowData As DataRow
                rowData = tblOpBalance.NewRow()
                rowData.Item("RefAccount") = "Opening Balance"
                ' No stored opening was returned, so the balance is 0, TransID is 0 and Remarks
                ' carries no date. The company name and short name are fetched separately because
                ' the procedure supplied none.
                rowData.Item("Value") = 0
                rowData.Item("Company") = GetCompanyName(mCompanyID, Nothing, "")
                rowData.Item("CoShrtName") = GetCompanyShortName(mCompanyID, "", Nothing)
                rowData.Item("Remarks") = "Opening Balance"
                rowData.Item("TransID") = 0
                tblOpBalance.Rows.Add(rowData)
                rowData = Nothing
            Else
                ' Any other error is reported through Exceptions, and tblOpBalance is still
                ' returned, possibly with no columns and no rows.
                Exceptions(ex.Message, "GetItemOpeningBalance")
            End If
        Finally
            ' Closes only the private connection, and only if it is still open.
            If Not IsNothing(mysqlconn1) Then
                If mysqlconn1.State = ConnectionState.Open Then mysqlconn1.Close()
            End If
            ' The command is disposed on every path, whether the call succeeded or failed.
            If Not IsNothing(mysqlCmd) Then mysqlCmd.Dispose()
        End Try
        Return tblOpBalance
    End Function

#Region "ADD GARRETRA"

    ''' <summary>
    ''' Returns the running balance after one entry: debits add and credits subtract. For example,
    ''' CurrentBal 1000, DrAmt 250 and CrAmt 100 give 1000 + 250 - 100 = 1150.
    ''' </summary>
    Public Function GetBalanceAmt(ByVal CurrentBal As Double, ByVal DrAmt As Double, ByVal CrAmt As Double) As Double
        Dim TotAmt As Double = 0
        Try
            TotAmt = CurrentBal + DrAmt - CrAmt
            Return TotAmt
        Catch ex As Exception
            Exceptions(ex.Message, "GetBalanceAmt")
        End Try
        Return TotAmt
    End Function


    ''' <summary>
    ''' Writes one ledger transaction through Insert_garretra on the caller's connection, either as
    ''' a single row (SingleTransaction) or as a pair. Row 1 posts to mpRefAcTrnasID against the
    ''' party, and row 2 posts to the party against mpRefAcTrnasID. The method opens no connection
    ''' and starts no transaction of its own, so if row 2 fails, row 1 stays written unless the
    ''' caller rolls back. It returns True only when every row was inserted; any error goes to
    ''' Exceptions and yields False.
    ''' </summary>
    Public Function SaveGARRETRATransaction(ByVal mpVoucherNo As Integer,
                                       ByVal mpBillID As Integer,
                                       ByVal mpBill As String,
                                       ByVal mpPartyAccountID As Integer,
                                       ByVal mpRefAcTrnasID As Integer,
                                       ByVal mpCompanyID As Integer,
                                       ByVal mpMenuType As Integer,
                                       ByVal mpAcDate As Date,
                                       ByVal mpAmount As Double,
                                       ByVal mpPayDays As Integer,
                                       ByVal mpChequeNo As String,
                                       ByVal mpChequeDate As Date,
                                       ByVal mpTotalPcs As Integer,
                                       ByVal mpTotalQty As Double,
                                       ByVal mpLessQty As Double,
                                       ByVal mpRemarks As String,
                                     ByVal mpTallied As String,
                                       ByVal mpUserID As Integer,
                                       ByVal mpSlips As String,
                                       ByVal mpClearingDate As Date,
                                       ByVal mpPartyStatus As String,
                                       ByVal mpALCode As Integer,
                                       ByVal mpALRate As Double,
                                       ByVal mpALOnAmount As Double,
                                       ByVal mpbcd As Integer,
                                       ByVal mpEPTID As Integer,
                                       ByVal mpAcYear As String,
                                       ByVal IsPartyAccountDebit As Boolean,
                                       ByVal mysqlconn As MySqlConnection,
                                       Optional ByVal TransactionID As Integer = 0,
                                       Optional ByVal SingleTransaction As Boolean = False,
                                       Optional ByVal mRecType As Integer = 0,
                                       Optional ByVal IsThisOpeningBalanceEntry As Boolean = False,
                                       Optional NETAMOUNT As Double = 0,
                                       Optional RecPaySelBills As String = "",
                                       Optional ByVal mpAL_TYPE As String = "BILL",
                                       Optional ByVal CRREMARK As String = "",
                                       Optional ByVal GODOWN As String = "",
                                       Optional ByVal mpTallied2 As String = "0",
                                       Optional ByVal mpClearingDate2 As Date = Nothing,
                                       Optional ByVal AdjustRoundOff As Boolean = False,
                                       Optional ByVal RoundAmount As Double = 0) As Boolean
        Dim IsTransactionSuccess As Boolean = False
        ' TotalRecord drives the loop below: 2 writes the mirrored pair and 1 writes only row 1.
        ' With SingleTransaction set, the row-2-only options NETAMOUNT, AdjustRoundOff,
        ' RoundAmount, mpTallied2 and mpClearingDate2 therefore have no effect.
        Dim TotalRecord As Integer = 2
        If SingleTransaction Then TotalRecord = 1
        ' Amounts are rounded to two decimals before use. Math.Round's default mode rounds exact
        ' midpoints to the even digit.
        NETAMOUNT = Math.Round(NETAMOUNT, 2)
        mpAmount = Math.Round(mpAmount, 2)
        RoundAmount = Math.Round(RoundAmount, 2)
        mpALOnAmount = Math.Round(mpALOnAmount, 2)

        Try

            ExecuteQuery("flush query cache", mysqlconn)
            Using mysqlCmd As MySqlCommand = New MySqlCommand("Insert_garretra", mysqlconn)
                ' CommandTimeout takes the connection's ConnectionTimeout, both in seconds, so
                ' each insert may wait as long as opening the connection may.
                mysqlCmd.CommandTimeout = mysqlconn.ConnectionTimeout
                mysqlCmd.CommandType = CommandType.StoredProcedure

                ' One command object is reused for every row. Its parameters are rebuilt on each
                ' pass and cleared after execution, so every row sends a complete set of its own.
                For n As Integer = 1 To TotalRecord
                    If TransactionID = 0 Then
                        ' The ID is looked up again for each row, after the previous row's insert,
                        ' so the two rows of a pair get separate IDs. Update_Tallied_Into_GARRETRA
                        ' expects row 2's ID to be one above row 1's.
                        mysqlCmd.Parameters.AddWithValue("pTrnasID", GetMaxNo("garretra", "TrnasID", "", mysqlconn))
                        ' With a fresh ID, RecType is the row's position, 1 or 2. This is the
                        ' value Update_Tallied_Into_GARRETRA uses to decide which way its partner
                        ' row lies.
                        mysqlCmd.Parameters.AddWithValue("pRecType", n)
                    Else
                        ' With a TransactionID given, each row is sent with that ID and with
                        ' mRecType instead of its loop position.
                        mysqlCmd.Parameters.AddWithValue("pTrnasID", TransactionID)
                        mysqlCmd.Parameters.AddWithValue("pRecType", mRecType)
                    End If
                    mysqlCmd.Parameters.AddWithValue("pVoucherNo", mpVoucherNo)
                    mysqlCmd.Parameters.AddWithValue("pBillID", mpBillID)
                    mysqlCmd.Parameters.AddWithValue("pBill", mpBill)
                    mysqlCmd.Parameters.AddWithValue("pCompanyID", mpCompanyID)
                    mysqlCmd.Parameters.AddWithValue("pAcDate", Format(mpAcDate, "yyyy-MM-dd"))
                    mysqlCmd.Parameters.AddWithValue("pMenuType", mpMenuType)
                    If n = 1 Then   'This means the first record
                        ' Row 1 belongs to the counter account: its AcTrnasID is mpRefAcTrnasID
                        ' and its reference is the party, each paired with that account's group
                        ' code.
                        mysqlCmd.Parameters.AddWithValue("pAcTrnasID", mpRefAcTrnasID)
                        mysqlCmd.Parameters.AddWithValue("pRefAcTrnasID", mpPartyAccountID)

                        mysqlCmd.Parameters.AddWithValue("pGCODE", GetAccountPartyGroupID(mpRefAcTrnasID, mysqlconn))
                        mysqlCmd.Parameters.AddWithValue("pRefGCODE", GetAccountPartyGroupID(mpPartyAccountID, mysqlconn))
                        ' In a normal entry, row 1 takes the side opposite the party. With
                        ' IsPartyAccountDebit True and mpAmount 500, row 1 is Cr 500 and row 2
                        ' becomes Dr 500.
                        If IsThisOpeningBalanceEntry = False Then
                            If IsPartyAccountDebit Then
                                mysqlCmd.Parameters.AddWithValue("pDrAmount", 0)
                                mysqlCmd.Parameters.AddWithValue("pCrAmount", mpAmount)
                            Else
                                mysqlCmd.Parameters.AddWithValue("pDrAmount", mpAmount)
                                mysqlCmd.Parameters.AddWithValue("pCrAmount", 0)
                            End If

                            ' Menu types 501 to 599 take row 1's remark from CRREMARK instead of
                            ' mpRemarks. The values 500 and 600 themselves fall outside this
                            ' range.
                            If mpMenuType > 500 And mpMenuType < 600 Then
                                mysqlCmd.Parameters.AddWithValue("pRemarks", validaror.GetStringToSave(CRREMARK, 100, True))
                            Else
                                mysqlCmd.Parameters.AddWithValue("pRemarks", validaror.GetStringToSave(mpRemarks, 100, True))
                            End If


                        Else
                            ' An opening-balance entry does not use the opposite-side rule. Row 1
                            ' is debited when IsPartyAccountDebit is True and credited otherwise,
                            ' and row 2 below follows the same flag.
                            If IsPartyAccountDebit Then
                                mysqlCmd.Parameters.AddWithValue("pDrAmount", mpAmount)
                                mysqlCmd.Parameters.AddWithValue("pCrAmount", 0)
                            Else
                                mysqlCmd.Parameters.AddWithValue("pDrAmount", 0)
                                mysqlCmd.Parameters.AddWithValue("pCrAmount", mpAmount)
                            End If
                            mysqlCmd.Parameters.AddWithValue("pRemarks", validaror.GetStringToSave(mpRemarks, 100, True))
                        End If
                        ' Row 1 takes mpTallied and mpClearingDate, while row 2 takes the separate
                        ' mpTallied2 and mpClearingDate2, so the two halves can carry different
                        ' tallied states.
                        mysqlCmd.Parameters.AddWithValue("pTallied", mpTallied)
                        mysqlCmd.Parameters.AddWithValue("pClearingDate", validaror.GetValidFormattedDate(mpClearingDate))
                        ' Val reads the leading number of mpSlips and Format with fifteen zeros
                        ' pads it. For example, "123" becomes "000000000000123", and text without
                        ' leading digits becomes fifteen zeros.
                        mysqlCmd.Parameters.AddWithValue("pSlips", Format(Val(mpSlips), Replace(Space(15), " ", "0")))

                    Else
                        ' The round-off is added to mpAmount only here, after row 1 has been sent,
                        ' so it reaches row 2 alone. For example, mpAmount 1000 and RoundAmount
                        ' 0.4 give row 1 1000 and row 2 1000.4. Because a normal row 2 uses
                        ' NETAMOUNT whenever that is non-zero, the round-off shows there only when
                        ' NETAMOUNT is 0.
                        If AdjustRoundOff Then
                            mpAmount += RoundAmount
                        End If
                        ' Row 2 swaps the accounts: the party becomes AcTrnasID and the counter
                        ' account becomes the reference, with the group codes swapped to match.
                        mysqlCmd.Parameters.AddWithValue("pAcTrnasID", mpPartyAccountID)
                        mysqlCmd.Parameters.AddWithValue("pRefAcTrnasID", mpRefAcTrnasID)

                        mysqlCmd.Parameters.AddWithValue("pGCODE", GetAccountPartyGroupID(mpPartyAccountID, mysqlconn))
                        mysqlCmd.Parameters.AddWithValue("pRefGCODE", GetAccountPartyGroupID(mpRefAcTrnasID, mysqlconn))
                        If IsThisOpeningBalanceEntry = False Then
                            If IsPartyAccountDebit Then
                                ' A non-zero NETAMOUNT replaces mpAmount on row 2 only. With
                                ' mpAmount 1000, NETAMOUNT 980 and the party debited, row 1 is Cr
                                ' 1000 and row 2 is Dr 980.
                                If NETAMOUNT = 0 Then
                                    mysqlCmd.Parameters.AddWithValue("pDrAmount", mpAmount)
                                    mysqlCmd.Parameters.AddWithValue("pCrAmount", 0)
                                Else
                                    mysqlCmd.Parameters.AddWithValue("pDrAmount", NETAMOUNT)
                                    mysqlCmd.Parameters.AddWithValue("pCrAmount", 0)
                                End If
                                ' Row 2's remark goes through GetStringToSave with 499, rather
                                ' than the 100 used for row 1 and for opening entries.
                                mysqlCmd.Parameters.AddWithValue("pRemarks", validaror.GetStringToSave(mpRemarks, 499, True))
                            Else
                                If NETAMOUNT = 0 Then
                                    mysqlCmd.Parameters.AddWithValue("pDrAmount", 0)
                                    mysqlCmd.Parameters.AddWithValue("pCrAmount", mpAmount)
                                Else
                                    mysqlCmd.Parameters.AddWithValue("pDrAmount", 0)
                                    mysqlCmd.Parameters.AddWithValue("pCrAmount", NETAMOUNT)
                                End If
                                mysqlCmd.Parameters.AddWithValue("pRemarks", validaror.GetStringToSave(mpRemarks, 499, True))
                            End If

                        Else
                            If IsPartyAccountDebit Then
                                mysqlCmd.Parameters.AddWithValue("pDrAmount", mpAmount)
                                mysqlCmd.Parameters.AddWithValue("pCrAmount", 0)
                            Else
                                mysqlCmd.Parameters.AddWithValue("pDrAmount", 0)
                                mysqlCmd.Parameters.AddWithValue("pCrAmount", mpAmount)
                            End If
                            mysqlCmd.Parameters.AddWithValue("pRemarks", validaror.GetStringToSave(mpRemarks, 100, True))
                        End If
                        mysqlCmd.Parameters.AddWithValue("pTallied", mpTallied2)
                        mysqlCmd.Parameters.AddWithValue("pClearingDate", validaror.GetValidFormattedDate(mpClearingDate2))
                        mysqlCmd.Parameters.AddWithValue("pSlips", Format(Val(mpSlips), Replace(Space(15), " ", "0")))
                    End If

                    ' The fields from here on are the same for both rows.
                    mysqlCmd.Parameters.AddWithValue("pPayDays", mpPayDays)
                    ' The cheque number goes through GetStringToSave with 15, and both dates go
                    ' through GetValidFormattedDate. The agency variant instead formats these
                    ' values directly.
                    mysqlCmd.Parameters.AddWithValue("pChequeNo", validaror.GetStringToSave(mpChequeNo, 15, True))
                    mysqlCmd.Parameters.AddWithValue("pChequeDate", validaror.GetValidFormattedDate(mpChequeDate))
                    mysqlCmd.Parameters.AddWithValue("pTotalPcs", mpTotalPcs)
                    mysqlCmd.Parameters.AddWithValue("pTotalQty", mpTotalQty)
                    mysqlCmd.Parameters.AddWithValue("pLessQty", mpLessQty)
                    mysqlCmd.Parameters.AddWithValue("pUserID", mpUserID)
                    ' PostingDate is always today's date on this machine, not mpAcDate. The agency
                    ' variant takes it from the caller instead.
                    mysqlCmd.Parameters.AddWithValue("pPostingDate", Format(Date.Now.Date, "yyyy-MM-dd"))
                    mysqlCmd.Parameters.AddWithValue("pPartyStatus", mpPartyStatus)
                    mysqlCmd.Parameters.AddWithValue("pALCode", mpALCode)
                    mysqlCmd.Parameters.AddWithValue("pALRate", mpALRate)
                    mysqlCmd.Parameters.AddWithValue("pALOnAmount", mpALOnAmount)
                    mysqlCmd.Parameters.AddWithValue("pbcd", mpbcd)
                    mysqlCmd.Parameters.AddWithValue("pEPTID", mpEPTID)
                    mysqlCmd.Parameters.AddWithValue("pAcYear", mpAcYear)
                    mysqlCmd.Parameters.AddWithValue("prpbills", RecPaySelBills)
                    mysqlCmd.Parameters.AddWithValue("pAL_TYPE", mpAL_TYPE)
                    mysqlCmd.Parameters.AddWithValue("pGODOWN", GODOWN)
                    ' ExecuteNonQuery runs once per row, and its affected-row count is not
                    ' checked.
                    mysqlCmd.ExecuteNonQuery()
                    ' Clearing is needed before the next pass; otherwise the previous row's
                    ' parameters would stay in place beside the new ones.
                    mysqlCmd.Parameters.Clear()

                Next

            End Using
            ' This is reached only when every row has been inserted.
            IsTransactionSuccess = True
        Catch ex As Exception
            IsTransactionSuccess = False
            ' Rows already inserted by this call are not removed here.
            Exceptions(ex.Message, "SaveGARRETRATransaction")
        Finally


        End Try

        Return IsTransactionSuccess
    End Function


    ''' <summary>
    ''' This is the agency variant of SaveGARRETRATransaction, writing to garretra_agency through
    ''' Insert_garretra_agency. The posting date and slip id are taken from the caller. Amounts are not
    ''' rounded and no round-off is applied. Remarks are cut to 60 characters.
    ''' </summary>
    Public Function SaveGARRETRATransaction_Agency(ByVal mpVoucherNo As Integer,
                                       ByVal mpBillID As Integer,
                                       ByVal mpBill As String,
                                       ByVal mpPartyAccountID As Integer,
                                       ByVal mpRefAcTrnasID As Integer,
                                       ByVal mpCompanyID As Integer,
                                       ByVal mpMenuType As Integer,
                                       ByVal mpAcDate As Date,
                                       ByVal mpAmount As Double,
                                       ByVal mpPayDays As Integer,
                                       ByVal mpChequeNo As String,
                                       ByVal mpChequeDate As Date,
                                       ByVal mpTotalPcs As Integer,
                                       ByVal mpTotalQty As Double,
                                       ByVal mpLessQty As Double,
                                       ByVal mpRemarks As String,
                                       ByVal mpTallied As String,
                                       ByVal mpUserID As Integer,
                                       ByVal mpSlips As String,
                                       ByVal mpClearingDate As Date,
                                       ByVal mpPartyStatus As String,
                                       ByVal mpALCode As Integer,
                                       ByVal mpALRate As Double,
                                       ByVal mpALOnAmount As Double,
                                       ByVal mpbcd As Integer,
                                       ByVal mpEPTID As Integer,
                                       ByVal mpAcYear As String,
                                       ByVal IsPartyAccountDebit As Boolean,
                                       ByVal mysqlconn As MySqlConnection,
                                       ByVal postingdate As String,
                                       ByVal slipid As Integer,
                                       Optional ByVal TransactionID As Integer = 0,
                                       Optional ByVal SingleTransaction As Boolean = False,
                                       Optional ByVal mRecType As Integer = 0,
                                       Optional ByVal IsThisOpeningBalanceEntry As Boolean = False,
                                       Optional NETAMOUNT As Double = 0,
                                       Optional RecPaySelBills As String = "") As Boolean
        Dim IsTransactionSuccess As Boolean = False
        Dim TotalRecord As Integer = 2
        If SingleTransaction Then TotalRecord = 1
        ' Negative amounts are made positive, so -250 becomes 250. The side is therefore set by
        ' IsPartyAccountDebit and not by the sign.
        If mpAmount < 0 Then mpAmount = Math.Abs(mpAmount)

        Try
            ' Unlike the main method, no query-cache flush runs and CommandTimeout stays at the
            ' command's default.
            Using mysqlCmd As MySqlCommand = New MySqlCommand("Insert_garretra_agency", mysqlconn)
                mysqlCmd.CommandType = CommandType.StoredProcedure
                For n As Integer = 1 To TotalRecord
                    If TransactionID = 0 Then
                        ' IDs come from garretra_agency, so agency rows are numbered apart from
                        ' main rows. Each row still gets its own lookup after the previous insert.
                        mysqlCmd.Parameters.AddWithValue("pTrnasID", GetMaxNo("garretra_agency", "TrnasID", "", mysqlconn))
                        mysqlCmd.Parameters.AddWithValue("pRecType", n)
                    Else
                        mysqlCmd.Parameters.AddWithValue("pTrnasID", TransactionID)
                        mysqlCmd.Parameters.AddWithValue("pRecType", mRecType)
                    End If
                    mysqlCmd.Parameters.AddWithValue("pVoucherNo", mpVoucherNo)
                    mysqlCmd.Parameters.AddWithValue("pBillID", mpBillID)
                    mysqlCmd.Parameters.AddWithValue("pBill", mpBill)
                    mysqlCmd.Parameters.AddWithValue("pCompanyID", mpCompanyID)
                    mysqlCmd.Parameters.AddWithValue("pAcDate", Format(mpAcDate, "yyyy-MM-dd"))
                    mysqlCmd.Parameters.AddWithValue("pMenuType", mpMenuType)
                    ' The row and side rules match SaveGARRETRATransaction. Row 1 posts to the
                    ' counter account on the side opposite the party, and row 2 posts to the
                    ' party. In opening entries, both rows follow IsPartyAccountDebit directly.
                    If n = 1 Then
                        mysqlCmd.Parameters.AddWithValue("pAcTrnasID", mpRefAcTrnasID)
                        mysqlCmd.Parameters.AddWithValue("pRefAcTrnasID", mpPartyAccountID)

                        mysqlCmd.Parameters.AddWithValue("pGCODE", GetAccountPartyGroupID(mpRefAcTrnasID, mysqlconn))
                        mysqlCmd.Parameters.AddWithValue("pRefGCODE", GetAccountPartyGroupID(mpPartyAccountID, mysqlconn))
                        If IsThisOpeningBalanceEntry = False Then
                            If IsPartyAccountDebit Then
                                mysqlCmd.Parameters.AddWithValue("pDrAmount", 0)
                                mysqlCmd.Parameters.AddWithValue("pCrAmount", mpAmount)
                            Else
                                mysqlCmd.Parameters.AddWithValue("pDrAmount", mpAmount)
                                mysqlCmd.Parameters.AddWithValue("pCrAmount", 0)
                            End If
                        Else
                            If IsPartyAccountDebit Then
                                mysqlCmd.Parameters.AddWithValue("pDrAmount", mpAmount)
                                mysqlCmd.Parameters.AddWithValue("pCrAmount", 0)
                            Else
                                mysqlCmd.Parameters.AddWithValue("pDrAmount", 0)
                                mysqlCmd.Parameters.AddWithValue("pCrAmount", mpAmount)
                            End If
                        End If

                    Else
                        mysqlCmd.Parameters.AddWithValue("pAcTrnasID", mpPartyAccountID)
                        mysqlCmd.Parameters.AddWithValue("pRefAcTrnasID", mpRefAcTrnasID)

                        mysqlCmd.Parameters.AddWithValue("pGCODE", GetAccountPartyGroupID(mpPartyAccountID, mysqlconn))
                        mysqlCmd.Parameters.AddWithValue("pRefGCODE", GetAccountPartyGroupID(mpRefAcTrnasID, mysqlconn))
                        If IsThisOpeningBalanceEntry = False Then
                            If IsPartyAccountDebit Then
                                ' A non-zero NETAMOUNT replaces mpAmount on row 2, as in the main
                                ' method.
                                If NETAMOUNT = 0 Then
                                    mysqlCmd.Parameters.AddWithValue("pDrAmount", mpAmount)
                                    mysqlCmd.Parameters.AddWithValue("pCrAmount", 0)
                                Else
                                    mysqlCmd.Parameters.AddWithValue("pDrAmount", NETAMOUNT)
                                    mysqlCmd.Parameters.AddWithValue("pCrAmount", 0)
                                End If
                            Else
                                If NETAMOUNT = 0 Then
                                    mysqlCmd.Parameters.AddWithValue("pDrAmount", 0)
                                    mysqlCmd.Parameters.AddWithValue("pCrAmount", mpAmount)
                                Else
                                    mysqlCmd.Parameters.AddWithValue("pDrAmount", 0)
                                    mysqlCmd.Parameters.AddWithValue("pCrAmount", NETAMOUNT)
                                End If
                            End If
                        Else
                            If IsPartyAccountDebit Then
                                mysqlCmd.Parameters.AddWithValue("pDrAmount", mpAmount)
                                mysqlCmd.Parameters.AddWithValue("pCrAmount", 0)
                            Else
                                mysqlCmd.Parameters.AddWithValue("pDrAmount", 0)
                                mysqlCmd.Parameters.AddWithValue("pCrAmount", mpAmount)
                            End If
                        End If
                    End If
                    mysqlCmd.Parameters.AddWithValue("pPayDays", mpPayDays)
                    ' The cheque number, slips and both dates are sent as given, without the
                    ' validator calls the main method uses. The same mpTallied and mpClearingDate
                    ' go on both rows.
                    mysqlCmd.Parameters.AddWithValue("pChequeNo", mpChequeNo)
                    mysqlCmd.Parameters.AddWithValue("pChequeDate", Format(mpChequeDate, "yyyy-MM-dd"))
                    mysqlCmd.Parameters.AddWithValue("pClearingDate", Format(mpClearingDate, "yyyy-MM-dd"))
                    mysqlCmd.Parameters.AddWithValue("pTotalPcs", mpTotalPcs)
                    mysqlCmd.Parameters.AddWithValue("pTotalQty", mpTotalQty)
                    mysqlCmd.Parameters.AddWithValue("pLessQty", mpLessQty)
                    mysqlCmd.Parameters.AddWithValue("pRemarks", Mid(mpRemarks, 1, 60))
                    mysqlCmd.Parameters.AddWithValue("pTallied", mpTallied)
                    mysqlCmd.Parameters.AddWithValue("pUserID", mpUserID)
                    ' DateTime.Parse reads postingdate with the current culture. Text it cannot
                    ' parse throws, and Catch turns that into a False result with no row written
                    ' for that pass.
                    mysqlCmd.Parameters.AddWithValue("pPostingDate", Format(DateTime.Parse(postingdate), "yyyy-MM-dd"))
                    mysqlCmd.Parameters.AddWithValue("pSlips", mpSlips)
                    mysqlCmd.Parameters.AddWithValue("pPartyStatus", mpPartyStatus)
                    mysqlCmd.Parameters.AddWithValue("pALCode", mpALCode)
                    mysqlCmd.Parameters.AddWithValue("pALRate", mpALRate)
                    mysqlCmd.Parameters.AddWithValue("pALOnAmount", mpALOnAmount)
                    mysqlCmd.Parameters.AddWithValue("pbcd", mpbcd)
                    mysqlCmd.Parameters.AddWithValue("pEPTID", mpEPTID)
                    mysqlCmd.Parameters.AddWithValue("pAcYear", mpAcYear)
                    mysqlCmd.Parameters.AddWithValue("prpbills", RecPaySelBills)
                    ' pslipid is an extra argument sent to Insert_garretra_agency that the main
                    ' insert does not send.
                    mysqlCmd.Parameters.AddWithValue("pslipid", slipid)
                    mysqlCmd.ExecuteNonQuery()
                    mysqlCmd.Parameters.Clear()
                    ' This is set after each row, but a later failure resets it to False in Catch.
                    ' The result therefore still means that every row was written.
                    IsTransactionSuccess = True
                Next

            End Using

        Catch ex As Exception
            IsTransactionSuccess = False
            ' Errors are reported under the label SaveGARRETRATransaction, the same label the main
            ' method uses.
            Exceptions(ex.Message, "SaveGARRETRATransaction")
        Finally


        End Try

        Return IsTransactionSuccess
    End Function

    ''' <summary>
    ''' Sets the tallied flag on one garretra row, or on both rows of a pair when RecType is above 0. It
    ''' opens its own connection, so it is not part of any caller's transaction.
    ''' </summary>
    Public Function Update_Tallied_Into_GARRETRA(ByVal GARRETRATransID As Integer, ByVal Tallied As Boolean, RecType As Integer) As Boolean
        Dim IsTransactionSuccess As Boolean = False
        Try

            Using mysqlconn As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlconn.Open()
                Using mysqlCmd As MySqlCommand = New MySqlCommand("Update_Tallied_in_GARRETRA", mysqlconn)
                    mysqlCmd.CommandType = CommandType.StoredProcedure
                    ' The partner row is found by arithmetic on the ID: RecType 1 steps to ID + 1,
                    ' and any other positive RecType steps to ID - 1. For ID 500 with RecType 1,
                    ' rows 500 and 501 are updated. For ID 501 with RecType 2, rows 501 and 500
                    ' are updated.
                    If RecType > 0 Then 'This means update both Record of the same transaction
                        For n As Integer = 1 To 2
                            mysqlCmd.Parameters.AddWithValue("pTrnasID", GARRETRATransID)
                            ' The flag is sent as the text "1" or "0".
                            mysqlCmd.Parameters.AddWithValue("pTallied", IIf(Tallied, "1", "0"))
                            mysqlCmd.ExecuteNonQuery()
                            ' Clearing lets the second pass add the parameters again under the
                            ' same names.
                            mysqlCmd.Parameters.Clear()
                            If RecType = 1 Then
                                ' The ID is also stepped after the second pass, but the loop then
                                ' ends and that value is not used.
                                GARRETRATransID = GARRETRATransID + 1
                            Else
                                GARRETRATransID = GARRETRATransID - 1
                            End If
                        Next
                        ' If the second update fails, the first one stays applied and the method
                        ' returns False.
                        IsTransactionSuccess = True
                    Else
                        ' A RecType of 0 or below updates just the given ID.
                        mysqlCmd.Parameters.AddWithValue("pTrnasID", GARRETRATransID)
                        mysqlCmd.Parameters.AddWithValue("pTallied", IIf(Tallied, "1", "0"))
                        mysqlCmd.ExecuteNonQuery()
                        IsTransactionSuccess = True
                    End If


                End Using

            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "Update_Tallied_Into_GARRETRA")
        Finally

        End Try

        Return IsTransactionSuccess
    End Function

    ''' <summary>
    ''' Same as Update_Tallied_Into_GARRETRA, but for agency rows through Update_Tallied_in_GARRETRA_AG. The
    ''' pair rule is the same: RecType 1 steps up and any other positive value steps down.
    ''' </summary>
    Public Function Update_Tallied_Into_SASAG(ByVal GARRETRATransID As Integer, ByVal Tallied As Boolean, RecType As Integer) As Boolean
        Dim IsTransactionSuccess As Boolean = False
        Try

            Using mysqlconn As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlconn.Open()
                Using mysqlCmd As MySqlCommand = New MySqlCommand("Update_Tallied_in_GARRETRA_AG", mysqlconn)
                    mysqlCmd.CommandType = CommandType.StoredProcedure
                    ' A RecType of 0 or below updates only the given ID. As in the main version,
                    ' the step after the second pass is not used.
                    If RecType > 0 Then 'This means update both Record of the same transaction
                        For n As Integer = 1 To 2
                            mysqlCmd.Parameters.AddWithValue("pTrnasID", GARRETRATransID)
                            mysqlCmd.Parameters.AddWithValue("pTallied", IIf(Tallied, "1", "0"))
                            mysqlCmd.ExecuteNonQuery()
                            mysqlCmd.Parameters.Clear()
                            If RecType = 1 Then
                                GARRETRATransID = GARRETRATransID + 1
                            Else
                                GARRETRATransID = GARRETRATransID - 1
                            End If
                        Next
                        ' If the second update throws, the first row keeps its new flag and the
                        ' method returns False.
                        IsTransactionSuccess = True
                    Else
                        mysqlCmd.Parameters.AddWithValue("pTrnasID", GARRETRATransID)
                        mysqlCmd.Parameters.AddWithValue("pTallied", IIf(Tallied, "1", "0"))
                        mysqlCmd.ExecuteNonQuery()
                        IsTransactionSuccess = True
                    End If
                End Using

            End Using

        Catch ex As Exception
            ' Errors are reported under this method's own name, not the name of the main updater.
            Exceptions(ex.Message, "Update_Tallied_Into_SASAG")
        Finally

        End Try

        Return IsTransactionSuccess
    End Function

    ''' <summary>
    ''' Calls Update_Bill_Master_upd_Ledger_Tallied with the voucher number, menu type and company,
    ''' and sends updValue as "1" or "0". The method opens and closes its own connection, so it does
    ''' not share a caller's transaction. It returns True once the procedure has run. The number of
    ''' rows touched is not checked, so a voucher with no match still returns True.
    ''' </summary>
    Public Function UpdateBillMaserUpd(VoucherNo As Integer, MenuType As Integer, CompanyID As Integer, updValue As Boolean) As Boolean
        Dim StatusStatus As Boolean = False
        Try
            Using mysqlconn As MySqlConnection = New MySqlConnection(dbConnBuildr.ConnectionString)
                mysqlconn.Open()
                Using mysqlCmd As MySqlCommand = New MySqlCommand("Update_Bill_Master_upd_Ledger_Tallied", mysqlconn)
                    mysqlCmd.CommandType = CommandType.StoredProcedure
                    mysqlCmd.Parameters.AddWithValue("pVoucherNo", VoucherNo)
                    mysqlCmd.Parameters.AddWithValue("pMenuType", MenuType)
                    mysqlCmd.Parameters.AddWithValue("pCoID", CompanyID)
                    mysqlCmd.Parameters.AddWithValue("pUpd", IIf(updValue, "1", "0"))
                    mysqlCmd.ExecuteNonQuery()
                    StatusStatus = True
                End Using
            End Using
        Catch ex As Exception
            ' On failure the error goes to Exceptions and StatusStatus stays False.
            Exceptions(ex.Message, "UpdateBillMaserUpd")
        Finally

        End Try
        Return StatusStatus
    End Function


#End Region

End Class
