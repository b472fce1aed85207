' Saves a notepad letter, a terms_ag entry and an rg_dispatch record, building one SQL text per
' call and passing it to _Services.ExecuteQuery. Each method first reads the table's columns from
' _Services.GetSchema. It then either queues a delete of the row with the given positive TrnasID
' or takes a new TrnasID from _Services.GetMaxNo, and appends an insert whose column list and
' value list walk the schema rows in the same order. Columns matched to a parameter are formatted
' by GetValueToSave and every other column gets GetDefaultColumnValue, so a column added to the
' table later still receives a value. A failure returns 0 and shows a message box rather than
' throwing.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports RaldaDor.Services
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
Imports GARRETRA.Core.Constants
Imports GARRETRA.Core.Schema

Partial Public Class DataSaver
    Inherits DtaSaverDispose

    ''' <summary>
    ''' Replaces or creates a notepad letter and returns its TrnasID, or 0 on failure. TRNASID and
    ''' VHNO are ByVal, so a new number chosen here reaches the caller only through the return value
    ''' (for TrnasID) and the message box (for VHNO).
    ''' </summary>
    Public Function SaveNotepad(TRNASID As Integer, VHNO As Integer, TDATE As DateTime, PARTYID As Integer, LETTER As String, _
                       COID As Integer, HEADER As String, mysqlconn As MySqlConnection) As Integer


        Dim sqlTEXT As String = ""
        Dim delTEXT As String = ""
        Dim mastTable As New DataTable
        Dim colNAME As String = ""
        Dim colVAL As String = ""
        Dim ErrMsg As String = ""
        Dim aError As Boolean = False

        Dim MAX_ As Long = 0

        ' Set only when a clashing VHNO is replaced, so the user can be told that the letter
        ' number differs from the one entered.
        Dim HasLetterNoChanged As Boolean = False

        Dim retval As Integer = 0

        Try
            ' The schema rows supply the column list and the type of each column that
            ' GetValueToSave and GetDefaultColumnValue look up; mastTable is disposed in Finally
            ' on every path.
            mastTable = _Services.GetSchema("notepad", mysqlconn.Database, mysqlconn).Tables(0)
            If TRNASID > 0 Then
                ' The delete and the insert travel in one batch inside a transaction, so an edit
                ' deletes and reinserts the whole row under the same TrnasID.
                delTEXT = "start transaction; delete from notepad where (TrnasID=" & TRNASID & ");" & vbCr
            Else
                ' With no positive TRNASID the row is new: the value from GetMaxNo becomes its
                ' TrnasID and no delete is queued.
                TRNASID = _Services.GetMaxNo("notepad", "TrnasID", "", mysqlconn)
                ' A VHNO already used within the same COID is swapped for the GetMaxNo value
                ' scoped to that COID; asking for 15 when COID 2 already has a 15 stores whatever
                ' GetMaxNo returns for COID=2 instead.
                If _Services.EntryExist("notepad", "VHNO=" & VHNO & " and COID=" & COID, mysqlconn, False) > 0 Then
                    VHNO = _Services.GetMaxNo("notepad", "VHNO", "COID=" & COID, mysqlconn)
                    HasLetterNoChanged = True
                End If
            End If
            ' Set before the insert is built so that a successful save returns the TrnasID; the
            ' failure paths below reset it to 0.
            retval = TRNASID
            sqlTEXT = ""
            colVAL = ""
            colNAME = "insert into `notepad` ("
            For Each Mrow As DataRow In mastTable.Rows
                ' Column names are lowercased and backquoted; the trailing comma left after the
                ' last column is cut off below.
                colNAME = colNAME & "`" & Mrow("colname").ToString.ToLower & "`,"
            Next
            ' Mid drops the last character, the extra comma: "insert into `notepad`
            ' (`trnasid`,`vhno`," becomes "insert into `notepad` (`trnasid`,`vhno`) values (".
            colNAME = Mid(colNAME, 1, colNAME.Length - 1) & ") values ("
            ' This loop must visit the schema rows in the same order as the loop above so that
            ' each value lands under its own column.
            For Each Mrow As DataRow In mastTable.Rows
                Select Case Mrow("colname").ToString.ToUpper

                    Case "TRNASID"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), TRNASID, mastTable) & ","
                    Case "VHNO"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), VHNO, mastTable) & ","
                    Case "TDATE"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), TDATE, mastTable) & ","
                    Case "PARTYID"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), PARTYID, mastTable) & ","
                    Case "LETTER"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), LETTER, mastTable) & ","
                    Case "COID"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), COID, mastTable) & ","
                    Case "HEADER"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), HEADER, mastTable) & ","

                    ' Columns not named above still need a slot in the value list, so they are
                    ' filled with the type-based default.
                    Case Else
                        colVAL = colVAL & GetDefaultColumnValue(Mrow("colname").ToString, mastTable) & ","
                End Select
            Next
            ' Removes the trailing comma and ends with a commit, which also closes the transaction
            ' opened by delTEXT on the edit path.
            colVAL = Mid(colVAL, 1, colVAL.Length - 1) & "); commit;"
            sqlTEXT = delTEXT & colNAME & vbCr & colVAL
            ' On failure the edit path sends a separate rollback so the queued delete does not
            ' stand without its insert; the new-record path opened no transaction and sends none.
            If Not _Services.ExecuteQuery(sqlTEXT, True, mysqlconn) Then
                retval = 0
                If delTEXT <> "" Then _Services.ExecuteQuery("rollback;", True, mysqlconn)
            End If

            ' The number-changed notice appears only after a successful save.
            If retval <> 0 And HasLetterNoChanged Then
                XtraMessageBox.Show("Letter number has changed to " & VHNO & ".", My.Application.Info.Title & " - Letter Number Changed", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If

        Catch ex As Exception
            ' Any exception, including one from the schema or number lookups, makes the method
            ' return 0.
            retval = 0
            XtraMessageBox.Show("[DataSaver : SaveNotepad]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            mastTable.Dispose()
        End Try
        Return retval
    End Function


    ''' <summary>
    ''' Saves the terms text for a supplier and customer pair in terms_ag. A positive TRNASID
    ''' replaces that row, -1 updates the pair's existing row if there is one, and any other value
    ''' inserts a new row. Returns the TrnasID inserted, 1 for an in-place update, or 0 on failure.
    ''' </summary>
    Public Function SaveMultipleTerms(TRNASID As Integer, SUP_ID As Integer, CUST_ID As Integer, TERMS As String, mysqlconn As MySqlConnection) As Integer

        Dim retval As Integer = 0
        Dim sqlTEXT As String = ""
        Dim delTEXT As String = ""
        Dim mastTable As New DataTable
        Dim colNAME As String = ""
        Dim colVAL As String = ""
        Dim ErrMsg As String = ""
        Dim aError As Boolean = False

        Dim MAX_ As Long = 0


        Try
            mastTable = _Services.GetSchema("terms_ag", mysqlconn.Database, mysqlconn).Tables(0)
            If TRNASID > 0 Then
                delTEXT = "start transaction; delete from terms_ag where (TrnasID=" & TRNASID & ");" & vbCr
            Else
                ' -1 asks for an update keyed on SUP_ID and CUST_ID rather than TrnasID; if no row
                ' matches, it falls through to a normal insert with a fresh TrnasID.
                If TRNASID = -1 Then
                    'UPDATING EXISTING SUPPLIER DETAILS
                    If _Services.EntryExist("terms_ag", "SUP_ID=" & SUP_ID & " and CUST_ID=" & CUST_ID, mysqlconn, False) > 0 Then
                        ' This path escapes TERMS with MySqlHelper.EscapeString and maps Nothing
                        ' to an empty string. The insert path instead goes through GetValueToSave,
                        ' which turns quotes and backslashes into spaces, so a quote in TERMS is
                        ' kept here but becomes a space on insert.
                        sqlTEXT = "update terms_ag set TERMS='" & MySqlHelper.EscapeString(If(TERMS, "")) & "' where (SUP_ID=" & SUP_ID & ") and (CUST_ID=" & CUST_ID & "); commit;"
                        If _Services.ExecuteQuery(sqlTEXT, True, mysqlconn) Then
                            retval = 1
                        End If
                        ' Returns 1, not a TrnasID, and leaves the method here; the Finally block
                        ' still disposes mastTable.
                        Return retval
                    Else
                        TRNASID = _Services.GetMaxNo("terms_ag", "TrnasID", "", mysqlconn)
                    End If
                Else
                    ' Zero, or any negative value other than -1, inserts a new row without
                    ' checking for an existing supplier and customer pair.
                    TRNASID = _Services.GetMaxNo("terms_ag", "TrnasID", "", mysqlconn)
                End If

            End If
            retval = TRNASID
            sqlTEXT = ""
            colVAL = ""
            colNAME = "insert into `terms_ag` ("
            For Each Mrow As DataRow In mastTable.Rows
                colNAME = colNAME & "`" & Mrow("colname").ToString.ToLower & "`,"
            Next
            colNAME = Mid(colNAME, 1, colNAME.Length - 1) & ") values ("
            For Each Mrow As DataRow In mastTable.Rows
                Select Case Mrow("colname").ToString.ToUpper
                    Case "TRNASID"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), TRNASID, mastTable) & ","
                    Case "SUP_ID"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), SUP_ID, mastTable) & ","
                    Case "CUST_ID"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), CUST_ID, mastTable) & ","
                    Case "TERMS"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), TERMS, mastTable) & ","

                    Case Else
                        colVAL = colVAL & GetDefaultColumnValue(Mrow("colname").ToString, mastTable) & ","
                End Select
            Next
            colVAL = Mid(colVAL, 1, colVAL.Length - 1) & "); commit;"
            sqlTEXT = delTEXT & colNAME & vbCr & colVAL
            ' Only the delete-and-insert path opened a transaction, so only that path is rolled
            ' back.
            If Not _Services.ExecuteQuery(sqlTEXT, True, mysqlconn) Then
                retval = 0
                If delTEXT <> "" Then _Services.ExecuteQuery("rollback;", True, mysqlconn)
            End If

        Catch ex As Exception
            retval = 0
            XtraMessageBox.Show("[DataSaver : SaveMultipleTerms]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            mastTable.Dispose()
        End Try
        Return retval

    End Function
    '===============================["DISPATCH" is rg_dispatch table]==============================
    '===============================================================================================
    Public Function SaveRGDispatch(TRNASID As Integer, CUSTID As Integer, SUPPID As Integer, COID As Integer,
                                   VHNO As Integer, VHDT As DateTime, VTYPE As Integer, RGVHID As Integer, BALPCS As Integer,
                                   RGPAID As Double, PCS As Integer, RGAMT As Double, EXPAMT As Double, EXTRAMT As Double, ADJRG As String, WOFEXRTA As Integer,
                                   REMARK As String, USERID As Integer, RGBILLID As Integer, DLR_BILID As Integer, DLR_LRNO As String, DLR_LRDT As DateTime, DLR_TRNSP As String, TITLE As String, UPD As String, mysqlconn As MySqlConnection) As Integer
        ' Saves one rg_dispatch record with the same replace-or-insert steps as SaveNotepad and
        ' returns the TrnasID, or 0 on failure. DLR_TRNSP is not stored as given: it is passed
        ' through GetTransporterCode and the result is written to the DLR_TRNSP_ID column.
        Dim retval As Integer = 0

        Dim sqlTEXT As String = ""
        Dim delTEXT As String = ""
        Dim mastTable As New DataTable
        Dim colNAME As String = ""
        Dim colVAL As String = ""
        Dim ErrMsg As String = ""
        Dim aError As Boolean = False

        Dim MAX_ As Long = 0
        Dim HasVoucherNoChanged As Boolean = False

        Try
            mastTable = _Services.GetSchema("rg_dispatch", mysqlconn.Database, mysqlconn).Tables(0)
            If TRNASID > 0 Then
                delTEXT = "start transaction; delete from rg_dispatch where (TrnasID=" & TRNASID & ");" & vbCr
            Else
                TRNASID = _Services.GetMaxNo("rg_dispatch", "TrnasID", "", mysqlconn)

                ' Voucher numbers are kept unique per COID here as well; a clash takes the
                ' GetMaxNo value for that COID and raises HasVoucherNoChanged.
                If _Services.EntryExist("rg_dispatch", "VHNO=" & VHNO & " and COID=" & COID, mysqlconn, False) > 0 Then
                    VHNO = _Services.GetMaxNo("rg_dispatch", "VHNO", "COID=" & COID, mysqlconn)
                    HasVoucherNoChanged = True
                End If
            End If
            retval = TRNASID
            sqlTEXT = ""
            colVAL = ""
            colNAME = "insert into `rg_dispatch` ("
            For Each Mrow As DataRow In mastTable.Rows
                colNAME = colNAME & "`" & Mrow("colname").ToString.ToLower & "`,"
            Next
            colNAME = Mid(colNAME, 1, colNAME.Length - 1) & ") values ("
            For Each Mrow As DataRow In mastTable.Rows
                Select Case Mrow("colname").ToString.ToUpper
                    Case "TRNASID"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), TRNASID, mastTable) & ","
                    Case "CUSTID"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), CUSTID, mastTable) & ","
                    Case "SUPPID"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), SUPPID, mastTable) & ","
                    Case "COID"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), COID, mastTable) & ","
                    Case "VHNO"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), VHNO, mastTable) & ","
                    Case "VHDT"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), VHDT, mastTable) & ","
                    Case "VTYPE"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), VTYPE, mastTable) & ","
                    Case "RGVHID"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), RGVHID, mastTable) & ","
                    Case "BALPCS"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), BALPCS, mastTable) & ","
                    Case "RGPAID"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), RGPAID, mastTable) & ","
                    Case "PCS"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), PCS, mastTable) & ","
                    Case "RGAMT"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), RGAMT, mastTable) & ","
                    Case "EXPAMT"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), EXPAMT, mastTable) & ","
                    Case "EXTRAMT"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), EXTRAMT, mastTable) & ","
                    Case "ADJRG"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), ADJRG, mastTable) & ","
                    Case "WOFEXRTA"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), WOFEXRTA, mastTable) & ","
                    Case "REMARK"
                        ' REMARK, and TITLE below, are trimmed and uppercased before saving; a
                        ' Nothing value throws here, and the Catch turns that into a return of 0.
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), REMARK.Trim.ToUpper, mastTable) & ","
                    Case "USERID"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), USERID, mastTable) & ","
                    Case "RGBILLID"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), RGBILLID, mastTable) & ","
                    Case "DLR_BILID"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), DLR_BILID, mastTable) & ","
                    Case "DLR_LRNO"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), DLR_LRNO, mastTable) & ","
                    Case "DLR_LRDT"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), DLR_LRDT, mastTable) & ","
                    Case "DLR_TRNSP_ID"
                        ' The transporter name is turned into its code at save time, so the stored
                        ' value is whatever GetTransporterCode returns for DLR_TRNSP.
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), GetTransporterCode(DLR_TRNSP, mysqlconn), mastTable) & ","
                    Case "TITLE"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), TITLE.Trim.ToUpper, mastTable) & ","
                    Case "UPD"
                        colVAL = colVAL & GetValueToSave(Mrow("colname"), UPD, mastTable) & ","
                    Case Else
                        colVAL = colVAL & GetDefaultColumnValue(Mrow("colname").ToString, mastTable) & ","
                End Select
            Next
            colVAL = Mid(colVAL, 1, colVAL.Length - 1) & "); commit;"
            sqlTEXT = delTEXT & colNAME & vbCr & colVAL
            If Not _Services.ExecuteQuery(sqlTEXT, True, mysqlconn) Then
                retval = 0
                If delTEXT <> "" Then _Services.ExecuteQuery("rollback;", True, mysqlconn)
            End If

            ' Shown only after a successful save, and it reports the VHNO actually written.
            If retval <> 0 And HasVoucherNoChanged Then
                XtraMessageBox.Show("Voucher number has changed to " & VHNO & ".", My.Application.Info.Title & " - Voucher Number Changed",
                     MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If


        Catch ex As Exception
            retval = 0
            XtraMessageBox.Show("[DataSaver : SaveRGDispatch]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            mastTable.Dispose()
        End Try
        Return retval

    End Function


End Class
