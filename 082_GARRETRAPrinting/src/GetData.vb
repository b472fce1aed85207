' Loads the data behind each printed document or report from MySQL, through stored procedures or
' SQL text built here, into DataTables whose names the report layouts expect. The caller builds
' one instance with a database prefix and then passes an open connection and a DataSet to a Get
' method. That method fills its tables, sometimes reshapes them, adds them to the DataSet and
' saves the whole DataSet as XML in a fixed folder under the application's Reports directory. The
' only state the methods share is the prefix and that folder path. Methods that return a DataTable
' write no XML. Every method reports failures in a message box and then returns normally, so the
' caller gets no exception.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.Enumerations
''' <summary>
''' No method opens or closes myCONN itself. DbDataAdapter.Fill opens a closed connection for the
''' call and closes it again, and leaves an already open one open. Each method adds tables under
''' fixed names, and a DataSet rejects a second table with the same name, so the DataSet passed in
''' must not already hold those names. WriteXml saves every table in the DataSet, including any that
''' the caller had already added.
''' </summary>
Public Class GetData
    Inherits ObjDispose
    ''' <summary>
    ''' Passed unchanged as pDBPREFIX to each stored procedure that declares that parameter. The SQL
    ''' text built in this class never uses it.
    ''' </summary>
    Private _DBPREFIX As String
    ''' <summary>
    ''' Ends in a backslash, so each writer only appends "Folder\File.xml". WriteXml does not create
    ''' missing folders. A missing subfolder throws, and the method's catch then shows the error.
    ''' </summary>
    Private _INV_XML_PATH As String

    ''' <summary>
    ''' Both fields are fixed here and never change afterwards, so one instance can serve any number
    ''' of print calls for the same prefix.
    ''' </summary>
    Public Sub New(dbPrefix As String)
        _DBPREFIX = dbPrefix
        _INV_XML_PATH = My.Application.Info.DirectoryPath & "\Reports\"
    End Sub

    ''' <summary>
    ''' Builds the sales invoice data set. It loads the bill lines as BILDATA and the add/less lines
    ''' as ALDATA, and adds string columns for the e-way header, a sub-entry summary and the QR
    ''' text. It fills those columns on every row and writes Invoices\Invoice.xml with its schema.
    ''' ChallanNos and AmountInWords go to the procedure as given, with no formatting here.
    ''' </summary>
    Public Sub GetInvoiceData(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal AmountInWords As String, ByVal ChallanNos As String, myCONN As MySqlConnection)
        ' The table names BILDATA and ALDATA are what the report and the saved XML use to find the
        ' tables. Renaming either one breaks that binding.
        Dim billdtable As DataTable = New DataTable("BILDATA")
        Dim adlsdtable As DataTable = New DataTable("ALDATA")
        ' A single helper instance serves every row in the loop below and is released in Finally.
        Dim cmnfn As GARRETRA.Common.comfunc = New GARRETRA.Common.comfunc
        Dim invQRCODE As String = ""


        Try

            ' The adapter's select command is named after the stored procedure. Because the
            ' CommandType is StoredProcedure, the parameter names must match the procedure's own
            ' parameter names.
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("INVOICE", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                ' Uses the connection's ConnectionTimeout value as the command timeout, so a slow
                ' invoice query gets as many seconds as a connection attempt would.
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp.SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                adp.SelectCommand.Parameters.AddWithValue("pAMTWORDS", AmountInWords)
                adp.SelectCommand.Parameters.AddWithValue("pCHALNNOS", ChallanNos)
                ' Fill creates the columns from the result set. Every column name read later, such
                ' as CO_NAME, EWAY_NO or ISUB_ENTRY, must therefore come back from the INVOICE
                ' procedure.
                adp.Fill(billdtable)
            End Using

            ' Add/less lines depend only on the bill id. The same INVOICE_ADDLESS call appears in
            ' several other methods in this class.
            Using adp1 As MySqlDataAdapter = New MySqlDataAdapter("INVOICE_ADDLESS", myCONN)
                adp1.SelectCommand.CommandType = CommandType.StoredProcedure
                adp1.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp1.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp1.Fill(adlsdtable)
            End Using

            ' DefaultValue is set after Add, so it applies only to rows added later. The rows
            ' already filled get each of these columns written explicitly in the loop below.
            billdtable.Columns.Add("ISUB_MTRS_DETAILS", GetType(String)).DefaultValue = " "
            billdtable.Columns.Add("EW_UNIQNO", GetType(String)).DefaultValue = " " 'EW_ENTERED_DT_HEADER,EW_ENTERED_BY,EW_GSTIN_SUPPLIER,
            billdtable.Columns.Add("EW_ENTERED_DT_HEADER", GetType(String)).DefaultValue = " "
            billdtable.Columns.Add("EW_ENTERED_BY", GetType(String)).DefaultValue = " "
            billdtable.Columns.Add("EW_GSTIN_SUPPLIER", GetType(String)).DefaultValue = " "
            billdtable.Columns.Add("EW_PLACE_DISPATH", GetType(String)).DefaultValue = " "
            billdtable.Columns.Add("EW_GSTIN_RECIPIENT", GetType(String)).DefaultValue = " "
            billdtable.Columns.Add("EW_PLACE_DELIVERY", GetType(String)).DefaultValue = " "
            billdtable.Columns.Add("EW_TRANSPORTER", GetType(String)).DefaultValue = " "
            ' Holds the QR text. The same text goes on every row, so the report can show it from
            ' whichever row it reads.
            billdtable.Columns.Add("INV_QRCODE", GetType(String)).DefaultValue = " "

            ' Runs before the loop because it reads only columns from the procedure. Computing it
            ' once means the string is not rebuilt for each row.
            invQRCODE = GenerateInvoiceQRCode(billdtable)

            ' Each row is enriched on its own. A failure in one row shows a message for that row,
            ' and the loop continues with the next row.
            For Each rw As DataRow In billdtable.Rows
                SetExtraDataForInvoice(rw, cmnfn)
                'Temporary
                rw("INV_QRCODE") = invQRCODE
            Next
            ' Commits the edits so that every row is in the Unchanged state before the table goes
            ' into the DataSet.
            billdtable.AcceptChanges()
            pdSet.Tables.Add(billdtable)
            pdSet.Tables.Add(adlsdtable)
            ' XmlWriteMode.WriteSchema writes the column types with the data, so a reader of this
            ' file gets typed columns instead of plain strings.
            pdSet.WriteXml(_INV_XML_PATH & "Invoices\Invoice.xml", XmlWriteMode.WriteSchema)
        Catch ex As Exception
            ' The exception is swallowed after the message. Tables already added stay in pdSet,
            ' and the XML file may be missing or out of date.
            MessageBox.Show("[GetInvoiceData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Drops the helper reference whether or not the work succeeded.
            cmnfn = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Fills the added e-way and sub-entry columns of one invoice row from columns the procedure
    ''' returned. The comfunc instance is shared across rows by the caller.
    ''' </summary>
    Private Sub SetExtraDataForInvoice(d As DataRow, c As GARRETRA.Common.comfunc)
        ' Every value is computed into these locals before any column is written. If one of the
        ' computations throws, none of the e-way columns on that row is changed.
        Dim ewUniq As String = ""
        Dim ewUser As String = ""
        Dim ewGstinSup As String = ""
        Dim dispPlace As String = ""
        Dim ewGstinRcp As String = ""
        Dim delivPlace As String = ""
        Dim ewTransporter As String = ""
        Dim entDtHead As String = ""
        Try
            ' EWAY_NO and the GSTIN columns go through comfunc.SplitStringInBlocks, with block
            ' sizes of 4 and 5 and a third argument of 1.
            ewUniq = c.SplitStringInBlocks(d.Item("EWAY_NO"), 4, 1)
            ' The "entered by" text is the company's blocked CO_EXNO, a " - " separator, then
            ' CO_NAME.
            ewUser = c.SplitStringInBlocks(d.Item("CO_EXNO"), 5, 1) & " - " & d.Item("CO_NAME")
            ewGstinSup = d.Item("CO_EXNO") & ", " & d.Item("CO_NAME")
            ' Place text follows the pattern CITY, STATE-PIN. The delivery place below uses the
            ' same pattern with the DELVTO columns.
            dispPlace = d.Item("CO_CITY") & ", " & d.Item("CO_STATE") & "-" & d.Item("CO_PIN")
            ewGstinRcp = c.SplitStringInBlocks(d.Item("DELVTO_EXNO"), 5, 1) & ", " & d.Item("DELVTO")
            delivPlace = d.Item("DELVTO_CITY") & ", " & d.Item("DELVTO_STATE") & "-" & d.Item("DELVTO_PIN")
            ' Transporter text is TRNP_GSTIN, then " & ", then TRANSPORT.
            ewTransporter = d.Item("TRNP_GSTIN") & " & " & d.Item("TRANSPORT")
            ' A blank or whitespace-only EW_ENTERED_DT leaves the header date as an empty string.
            ' Any other value must parse as a date in the current culture, or the whole row goes
            ' to the catch.
            If d.Item("EW_ENTERED_DT").ToString().Trim().Length > 0 Then
                ' The "d/M/yyyy" format drops leading zeros from the day and month. The QR code's
                ' bill date uses "dd/MM/yyyy" instead.
                entDtHead = Date.Parse(d.Item("EW_ENTERED_DT")).ToString("d/M/yyyy")
            End If
            d.Item("EW_UNIQNO") = ewUniq
            d.Item("EW_ENTERED_DT_HEADER") = entDtHead
            d.Item("EW_ENTERED_BY") = ewUser
            d.Item("EW_GSTIN_SUPPLIER") = ewGstinSup
            d.Item("EW_PLACE_DISPATH") = dispPlace
            d.Item("EW_GSTIN_RECIPIENT") = ewGstinRcp
            d.Item("EW_PLACE_DELIVERY") = delivPlace
            d.Item("EW_TRANSPORTER") = ewTransporter
            ' Assigned last. SplitItemSubData catches its own errors, so a malformed ISUB_ENTRY
            ' yields an empty string and does not undo the e-way columns written above.
            d.Item("ISUB_MTRS_DETAILS") = SplitItemSubData(d.Item("ISUB_ENTRY"))
        Catch ex As Exception
            ' Uses the same message pattern as the other methods. A bad row shows its own dialog,
            ' and then the caller moves on to the next row.
            MessageBox.Show("[SetExtraDataForInvoice]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the multi-line text encoded in the invoice or challan QR code. Header and total
    ''' fields come from the first row, and there is one item line per row. If the table is empty,
    ''' Rows(0) throws, the message is shown and an empty string is returned.
    ''' </summary>
    Private Function GenerateInvoiceQRCode(d As DataTable) As String
        Dim QRCODE As String = ""
        Try
            ' Header lines in order are company name, party name, INV.NO, INV.DT and CHLN.NO. Each
            ' line ends with vbCrLf.
            QRCODE = d.Rows(0).Item("CO_NAME") & vbCrLf
            QRCODE = QRCODE & d.Rows(0).Item("PARTY_NAME") & vbCrLf
            QRCODE = QRCODE & "INV.NO:" & d.Rows(0).Item("BIL_NO") & vbCrLf
            ' The bill date is re-parsed and formatted as dd/MM/yyyy.
            QRCODE = QRCODE & "INV.DT:" & Date.Parse(d.Rows(0).Item("BIL_DATE")).ToString("dd/MM/yyyy") & vbCrLf
            QRCODE = QRCODE & "CHLN.NO:" & d.Rows(0).Item("BIL_CHLN") & vbCrLf
            ' One line per row, in table order, so the sequence of SRNO values follows the
            ' procedure's row order.
            For Each r As DataRow In d.Rows
                ' A PER value of "P", in either case, reports the item by PCS with a "PCS" suffix.
                ' Any other value, including an empty one, reports QTY with "MTR". For example,
                ' SRNO 1, DESC1 "cotton", PCS 10, RATE 50 and AMOUNT 500 give
                ' "1-cotton-10PCS-50-500", which is later upper-cased to "1-COTTON-10PCS-50-500".
                If r.Item("PER").ToString().ToUpper = "P" Then
                    QRCODE = QRCODE & r.Item("SRNO") & "-" & r.Item("DESC1") & "-" & r.Item("PCS") & "PCS-" & r.Item("RATE") & "-" & r.Item("AMOUNT") & vbCrLf
                Else
                    QRCODE = QRCODE & r.Item("SRNO") & "-" & r.Item("DESC1") & "-" & r.Item("QTY") & "MTR-" & r.Item("RATE") & "-" & r.Item("AMOUNT") & vbCrLf
                End If
            Next
            ' The totals come from row 0 only, so every row is expected to carry the same
            ' bill-level totals.
            QRCODE = QRCODE & "TAXABLE VALUE:" & d.Rows(0).Item("TAXBLE_AMT") & vbCrLf
            QRCODE = QRCODE & "GST VALUE:" & d.Rows(0).Item("GST_AMT") & vbCrLf
            QRCODE = QRCODE & "NET VALUE:" & d.Rows(0).Item("BIL_NETAMT") & vbCrLf
        Catch ex As Exception
            MessageBox.Show("[GenerateInvoiceQRCode]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ' Trim removes the final vbCrLf. ToUpper makes the whole payload capital letters, and that
        ' includes the item descriptions.
        Return QRCODE.Trim.ToUpper
    End Function

    ''' <summary>
    ''' Builds the job invoice data set from three procedures, producing bill lines, add/less lines
    ''' and taka lines. It then writes JOBINVOICE\JOBINVOICE.xml with its schema. No e-way or QR
    ''' columns are added here.
    ''' </summary>
    Public Sub GetJobInvoiceData(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal AmountInWords As String, myCONN As MySqlConnection, ByVal TakaList As Boolean)
        Dim billdtable As DataTable = New DataTable("BILDATA")
        Dim adlsdtable As DataTable = New DataTable("ALDATA")
        ' Named TAKAS, the same name as the table SetJobInvoiceTakaDataSet builds. Whichever of
        ' the two is added, the report finds it under one name.
        Dim takadtable As DataTable = New DataTable("TAKAS")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("JOBINVOICE", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp.SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                adp.SelectCommand.Parameters.AddWithValue("pAMTWORDS", AmountInWords)
                adp.Fill(billdtable)
            End Using

            Using adp1 As MySqlDataAdapter = New MySqlDataAdapter("INVOICE_ADDLESS", myCONN)
                adp1.SelectCommand.CommandType = CommandType.StoredProcedure
                adp1.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp1.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp1.Fill(adlsdtable)
            End Using

            ' JOBINVOICE_TAKA returns one row per taka. The pivot below reads TAKA_LOT_HEADER,
            ' BSRNO, TAKA_LOTNO, TAKA_CQTY, TAKA_QTY, TAKA_TP_DESC and TAKA_SHORT from it.
            Using adp2 As MySqlDataAdapter = New MySqlDataAdapter("JOBINVOICE_TAKA", myCONN)
                adp2.SelectCommand.CommandType = CommandType.StoredProcedure
                adp2.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp2.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp2.Fill(takadtable)
            End Using

            pdSet.Tables.Add(billdtable)
            pdSet.Tables.Add(adlsdtable)
            ' When TakaList is True, the raw one-row-per-taka table is printed. When it is False,
            ' the takas are laid out side by side in up to four column groups.
            If TakaList = True Then
                pdSet.Tables.Add(takadtable)
            Else
                pdSet.Tables.Add(SetJobInvoiceTakaDataSet(takadtable))
            End If

            ' Three tables are written, or the pivoted TAKAS table in place of the raw one, all
            ' with schema. If an earlier step fails, the file is not written.
            pdSet.WriteXml(_INV_XML_PATH & "JOBINVOICE\JOBINVOICE.xml", XmlWriteMode.WriteSchema)
        Catch ex As Exception
            MessageBox.Show("[GetJobInvoiceData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the flat taka list into a table where each distinct TAKA_LOT_HEADER gets its own
    ''' column group, PC01 through PC04. Row n of the result holds the n-th taka of every lot
    ''' header, ordered by BSRNO. Only the first four headers appear. Takas under a fifth or later
    ''' header match no Case and are dropped.
    ''' </summary>
    Private Function SetJobInvoiceTakaDataSet(ByVal d As DataTable) As DataTable
        Dim r As DataRow()
        Dim newrow As DataRow
        Dim jobInvDts As DataTable = New DataTable("TAKAS")
        ' mxr is the 1-based number of the current lot header, and it chooses the column group. rr
        ' is the row index within that header's takas and restarts at 0 for each header.
        Dim mxr As Integer = 0
        Dim rr As Integer = 0
        Dim lot_header_dtTable As DataTable = New DataTable
        Try
            ' Five columns per group: lot number, inward quantity, outward quantity, type
            ' description and short quantity. Defaults of "" and 0 fill the cells of groups that
            ' have fewer takas than the longest group.
            jobInvDts.Columns.Add("PC01", GetType(String)).DefaultValue = ""
            jobInvDts.Columns.Add("PC01_INW", GetType(Double)).DefaultValue = 0
            jobInvDts.Columns.Add("PC01_OUT", GetType(Double)).DefaultValue = 0
            jobInvDts.Columns.Add("PC01_TP", GetType(String)).DefaultValue = ""
            jobInvDts.Columns.Add("PC01_SHRT", GetType(Double)).DefaultValue = 0
            jobInvDts.Columns.Add("PC02", GetType(String)).DefaultValue = ""
            jobInvDts.Columns.Add("PC02_INW", GetType(Double)).DefaultValue = 0
            jobInvDts.Columns.Add("PC02_OUT", GetType(Double)).DefaultValue = 0
            jobInvDts.Columns.Add("PC02_TP", GetType(String)).DefaultValue = ""
            jobInvDts.Columns.Add("PC02_SHRT", GetType(Double)).DefaultValue = 0
            jobInvDts.Columns.Add("PC03", GetType(String)).DefaultValue = ""
            jobInvDts.Columns.Add("PC03_INW", GetType(Double)).DefaultValue = 0
            jobInvDts.Columns.Add("PC03_OUT", GetType(Double)).DefaultValue = 0
            jobInvDts.Columns.Add("PC03_TP", GetType(String)).DefaultValue = ""
            jobInvDts.Columns.Add("PC03_SHRT", GetType(Double)).DefaultValue = 0
            jobInvDts.Columns.Add("PC04", GetType(String)).DefaultValue = ""
            jobInvDts.Columns.Add("PC04_INW", GetType(Double)).DefaultValue = 0
            jobInvDts.Columns.Add("PC04_OUT", GetType(Double)).DefaultValue = 0
            jobInvDts.Columns.Add("PC04_TP", GetType(String)).DefaultValue = ""
            jobInvDts.Columns.Add("PC04_SHRT", GetType(Double)).DefaultValue = 0
            ' ToTable(True, ...) keeps one row per distinct header value. The headers come in the
            ' order the view yields them, and that order decides which header lands in PC01, PC02
            ' and so on.
            lot_header_dtTable = d.DefaultView.ToTable(True, "TAKA_LOT_HEADER")
            For Each rw As DataRow In lot_header_dtTable.Rows
                mxr += 1
                rr = 0
                ' Each header's takas are selected with a quoted-value filter and sorted by BSRNO.
                ' This sort, not the source table order, fixes which row each taka lands in.
                r = d.Select("TAKA_LOT_HEADER=" & "'" & rw.Item("TAKA_LOT_HEADER") & "'", "BSRNO")
                For cnt As Integer = 0 To r.Length - 1
                    Select Case mxr
                        Case 1
                            ' The first header always creates the rows. For example, with header A
                            ' holding 3 takas and header B holding 5, A creates rows 0 to 2 in
                            ' PC01.
                            newrow = jobInvDts.NewRow()
                            newrow.Item("PC01") = r(cnt).Item("TAKA_LOTNO")
                            newrow.Item("PC01_INW") = r(cnt).Item("TAKA_CQTY")
                            newrow.Item("PC01_OUT") = r(cnt).Item("TAKA_QTY")
                            newrow.Item("PC01_TP") = r(cnt).Item("TAKA_TP_DESC")
                            newrow.Item("PC01_SHRT") = r(cnt).Item("TAKA_SHORT")
                            jobInvDts.Rows.Add(newrow)
                        Case 2

                            ' Later headers write into an existing row while one exists and append
                            ' a new row after that. Continuing the example, B fills PC02 on rows 0
                            ' to 2, then appends rows 3 and 4, which carry only PC02 values and
                            ' the PC01 defaults.
                            If rr < jobInvDts.Rows.Count Then
                                jobInvDts.Rows(rr).Item("PC02") = r(cnt).Item("TAKA_LOTNO")
                                jobInvDts.Rows(rr).Item("PC02_INW") = r(cnt).Item("TAKA_CQTY")
                                jobInvDts.Rows(rr).Item("PC02_OUT") = r(cnt).Item("TAKA_QTY")
                                jobInvDts.Rows(rr).Item("PC02_TP") = r(cnt).Item("TAKA_TP_DESC")
                                jobInvDts.Rows(rr).Item("PC02_SHRT") = r(cnt).Item("TAKA_SHORT")
                                ' Commits each in-place edit, leaving the whole table Unchanged.
                                jobInvDts.AcceptChanges()
                            Else
                                newrow = jobInvDts.NewRow()
                                newrow.Item("PC02") = r(cnt).Item("TAKA_LOTNO")
                                newrow.Item("PC02_INW") = r(cnt).Item("TAKA_CQTY")
                                newrow.Item("PC02_OUT") = r(cnt).Item("TAKA_QTY")
                                newrow.Item("PC02_TP") = r(cnt).Item("TAKA_TP_DESC")
                                newrow.Item("PC02_SHRT") = r(cnt).Item("TAKA_SHORT")
                                jobInvDts.Rows.Add(newrow)
                            End If
                        Case 3
                            If rr < jobInvDts.Rows.Count Then
                                jobInvDts.Rows(rr).Item("PC03") = r(cnt).Item("TAKA_LOTNO")
                                jobInvDts.Rows(rr).Item("PC03_INW") = r(cnt).Item("TAKA_CQTY")
                                jobInvDts.Rows(rr).Item("PC03_OUT") = r(cnt).Item("TAKA_QTY")
                                jobInvDts.Rows(rr).Item("PC03_TP") = r(cnt).Item("TAKA_TP_DESC")
                                jobInvDts.Rows(rr).Item("PC03_SHRT") = r(cnt).Item("TAKA_SHORT")
                                jobInvDts.AcceptChanges()
                            Else
                                newrow = jobInvDts.NewRow()
                                newrow.Item("PC03") = r(cnt).Item("TAKA_LOTNO")
                                newrow.Item("PC03_INW") = r(cnt).Item("TAKA_CQTY")
                                newrow.Item("PC03_OUT") = r(cnt).Item("TAKA_QTY")
                                newrow.Item("PC03_TP") = r(cnt).Item("TAKA_TP_DESC")
                                newrow.Item("PC03_SHRT") = r(cnt).Item("TAKA_SHORT")
                                jobInvDts.Rows.Add(newrow)
                            End If
                        Case 4
                            If rr < jobInvDts.Rows.Count Then
                                jobInvDts.Rows(rr).Item("PC04") = r(cnt).Item("TAKA_LOTNO")
                                jobInvDts.Rows(rr).Item("PC04_INW") = r(cnt).Item("TAKA_CQTY")
                                jobInvDts.Rows(rr).Item("PC04_OUT") = r(cnt).Item("TAKA_QTY")
                                jobInvDts.Rows(rr).Item("PC04_TP") = r(cnt).Item("TAKA_TP_DESC")
                                jobInvDts.Rows(rr).Item("PC04_SHRT") = r(cnt).Item("TAKA_SHORT")
                                jobInvDts.AcceptChanges()
                            Else
                                newrow = jobInvDts.NewRow()
                                newrow.Item("PC04") = r(cnt).Item("TAKA_LOTNO")
                                newrow.Item("PC04_INW") = r(cnt).Item("TAKA_CQTY")
                                newrow.Item("PC04_OUT") = r(cnt).Item("TAKA_QTY")
                                newrow.Item("PC04_TP") = r(cnt).Item("TAKA_TP_DESC")
                                newrow.Item("PC04_SHRT") = r(cnt).Item("TAKA_SHORT")
                                jobInvDts.Rows.Add(newrow)
                            End If
                    End Select
                    ' Moves to the next row slot for the next taka of this header, whichever Case
                    ' ran.
                    rr += 1
                Next
            Next
        Catch ex As Exception
            MessageBox.Show("[SetJobInvoiceTakaDataSet]" & vbCrLf & ex.Message, My.Application.Info.Title & " [Print Interfaces]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            r = Nothing
            newrow = Nothing
            ' Only the temporary table of distinct headers is disposed. The returned table belongs
            ' to the caller.
            If Not (IsNothing(lot_header_dtTable)) Then lot_header_dtTable.Dispose()
        End Try
        Return jobInvDts
    End Function

    ''' <summary>
    ''' Reduces a packed sub-entry string to its fourth field, or to the fourth fields of several
    ''' entries joined with "+". For example, "a;b;c;2.5|d;e;f;3" gives "2.5+3" and "a;b;c;4" gives
    ''' "4". A blank string gives an empty string. A segment with fewer than four ";" fields throws,
    ''' and the result is an empty string.
    ''' </summary>
    Private Function SplitItemSubData(ByVal itemsbString As String) As String
        Dim retStr As String = ""
        Dim rsbS As String() = Nothing, dtRows As String() = Nothing
        Try
            If itemsbString.Trim.Length > 0 Then
                If itemsbString.Contains("|") Then
                    ' Entries are separated by "|" and fields within each entry by ";". Index 3 is
                    ' therefore the fourth field.
                    rsbS = itemsbString.Split("|")
                    For c As Integer = 0 To rsbS.Length - 1
                        dtRows = rsbS(c).Split(";")
                        retStr = retStr & dtRows(3) & "+"
                    Next
                    ' The loop always leaves one "+" too many at the end. Mid keeps every
                    ' character except the last, so "2.5+3+" becomes "2.5+3".
                    If retStr.Contains("+") Then
                        retStr = Mid(retStr, 1, retStr.Length - 1)
                    End If
                Else
                    dtRows = itemsbString.Split(";")
                    retStr = dtRows(3)
                End If
            End If
        Catch ex As Exception
            ' A failure anywhere discards any partial result, so the caller gets an empty string.
            retStr = ""
            MessageBox.Show("[SplitItemSubData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            rsbS = Nothing
            dtRows = Nothing
        End Try
        Return retStr
    End Function

    ''' <summary>
    ''' Builds the job challan data set. The item table to read and the design image folder are
    ''' passed to the JOBCHALLAN procedure. The result becomes JOBCHDATA and is written to
    ''' JobChalan\JobChalan.xml.
    ''' </summary>
    Public Sub GetJobChallanData(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal AmountInWords As String, ByVal ItemTable As String, myCONN As MySqlConnection)
        Dim crvdstbl As DataTable = New DataTable("JOBCHDATA")
        Dim ImagePath As String = My.Application.Info.DirectoryPath & "\images\designs\"
        Try

            ' Backslashes become forward slashes before the path goes to the procedure. For
            ' example, "C:\App\images\designs\" becomes "C:/App/images/designs/", and the trailing
            ' separator is kept.
            ImagePath = Replace(ImagePath, "\", "/")

            Using adp As MySqlDataAdapter = New MySqlDataAdapter("JOBCHALLAN", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp.SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                adp.SelectCommand.Parameters.AddWithValue("pAMTWORDS", AmountInWords)
                ' ItemTable is passed as text for the procedure to use. Nothing in this method
                ' checks it.
                adp.SelectCommand.Parameters.AddWithValue("pTABLE", ItemTable)
                adp.SelectCommand.Parameters.AddWithValue("pIMGPATH", ImagePath)
                adp.Fill(crvdstbl)
            End Using
            pdSet.Tables.Add(crvdstbl)
            ' This call passes no XmlWriteMode, so no schema is written and a reader sees the
            ' columns as strings. The invoice methods, by contrast, write their schema.
            pdSet.WriteXml(_INV_XML_PATH & "JobChalan\JobChalan.xml")
        Catch ex As Exception
            MessageBox.Show("[GetJobChallanData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same JOBCHALLAN call and image-path handling as GetJobChallanData. The table is
    ''' named JOBINWDATA, the add/less lines are added as ALDATA, and the file goes to JobInwChalan.
    ''' </summary>
    Public Sub GetJobInwardChallanData(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal AmountInWords As String, ByVal ItemTable As String, myCONN As MySqlConnection)
        Dim crvdstbl As DataTable = New DataTable("JOBINWDATA")
        Dim adlsdtable As DataTable = New DataTable("ALDATA")
        Dim ImagePath As String = My.Application.Info.DirectoryPath & "\images\designs\"
        Try
            ImagePath = Replace(ImagePath, "\", "/")
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("JOBCHALLAN", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp.SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                adp.SelectCommand.Parameters.AddWithValue("pAMTWORDS", AmountInWords)
                adp.SelectCommand.Parameters.AddWithValue("pTABLE", ItemTable)
                adp.SelectCommand.Parameters.AddWithValue("pIMGPATH", ImagePath)
                adp.Fill(crvdstbl)
            End Using
            Using adp1 As MySqlDataAdapter = New MySqlDataAdapter("INVOICE_ADDLESS", myCONN)
                adp1.SelectCommand.CommandType = CommandType.StoredProcedure
                adp1.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp1.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp1.Fill(adlsdtable)
            End Using
            pdSet.Tables.Add(crvdstbl)
            pdSet.Tables.Add(adlsdtable)
            pdSet.WriteXml(_INV_XML_PATH & "JobInwChalan\JobInwChalan.xml")
        Catch ex As Exception
            MessageBox.Show("[GetJobInwardChallanData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Sales return printing reuses the INVOICE and INVOICE_ADDLESS procedures with the same table
    ''' names as the sales invoice. It adds no e-way or QR columns and writes SRetrun\SRetrun.xml
    ''' without a schema.
    ''' </summary>
    Public Sub GetSalesRetrun(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal AmountInWords As String, myCONN As MySqlConnection)
        Dim billdtable As DataTable = New DataTable("BILDATA")
        Dim adlsdtable As DataTable = New DataTable("ALDATA")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("INVOICE", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                ' Both commands here take a fixed timeout value, not the connection's
                ' ConnectionTimeout.
                adp.SelectCommand.CommandTimeout = 60000
                adp.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp.SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                adp.SelectCommand.Parameters.AddWithValue("pAMTWORDS", AmountInWords)
                ' An empty challan list is sent because a return carries none.
                adp.SelectCommand.Parameters.AddWithValue("pCHALNNOS", "")
                adp.Fill(billdtable)
            End Using
            Using adp1 As MySqlDataAdapter = New MySqlDataAdapter("INVOICE_ADDLESS", myCONN)
                adp1.SelectCommand.CommandType = CommandType.StoredProcedure
                adp1.SelectCommand.CommandTimeout = 60000
                adp1.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp1.Fill(adlsdtable)
            End Using
            pdSet.Tables.Add(billdtable)
            pdSet.Tables.Add(adlsdtable)
            pdSet.WriteXml(_INV_XML_PATH & "SRetrun\SRetrun.xml")
        Catch ex As Exception
            MessageBox.Show("[GetSalesRetrun]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Identical to GetSalesRetrun except for the output folder. A change to one of the two should
    ''' be checked against the other.
    ''' </summary>
    Public Sub GetPurchaseRetrun(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal AmountInWords As String, myCONN As MySqlConnection)
        Dim billdtable As DataTable = New DataTable("BILDATA")
        Dim adlsdtable As DataTable = New DataTable("ALDATA")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("INVOICE", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = 60000
                adp.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp.SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                adp.SelectCommand.Parameters.AddWithValue("pAMTWORDS", AmountInWords)
                adp.SelectCommand.Parameters.AddWithValue("pCHALNNOS", "")
                adp.Fill(billdtable)
            End Using
            Using adp1 As MySqlDataAdapter = New MySqlDataAdapter("INVOICE_ADDLESS", myCONN)
                adp1.SelectCommand.CommandType = CommandType.StoredProcedure
                adp1.SelectCommand.CommandTimeout = 60000
                adp1.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp1.Fill(adlsdtable)
            End Using
            pdSet.Tables.Add(billdtable)
            pdSet.Tables.Add(adlsdtable)
            pdSet.WriteXml(_INV_XML_PATH & "PRetrun\PRetrun.xml")
        Catch ex As Exception
            MessageBox.Show("[GetPurchaseRetrun]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Loads sale challan lines as CHLNDATA with add/less lines as ALDATA. It adds the same QR text
    ''' as an invoice and writes the XML for the sale challan, sale order or purchase order layout,
    ''' chosen by PRINT_MODEL.
    ''' </summary>
    Public Sub GetSaleChallanData(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal AmountInWords As String, myCONN As MySqlConnection, PRINT_MODEL As PRINTMODEL)
        Dim meddtable As DataTable = New DataTable("CHLNDATA")
        Dim adlsdtable As DataTable = New DataTable("ALDATA")
        Dim invQRCODE As String = ""
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("SALE_CHALLAN", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp.SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                adp.SelectCommand.Parameters.AddWithValue("pAMTWORDS", AmountInWords)
                adp.Fill(meddtable)
            End Using

            Using adp As MySqlDataAdapter = New MySqlDataAdapter("INVOICE_ADDLESS", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp.Fill(adlsdtable)
            End Using

            ' The QR column is added before the text is built, and the same text is then copied
            ' onto every row, just as in GetInvoiceData.
            meddtable.Columns.Add("INV_QRCODE", GetType(String)).DefaultValue = " "
            ' GenerateInvoiceQRCode reads CO_NAME, PARTY_NAME, BIL_NO, BIL_DATE, BIL_CHLN, PER,
            ' SRNO, DESC1, PCS, QTY, RATE, AMOUNT and the three totals. SALE_CHALLAN must
            ' therefore return all of them, or the QR text comes back empty after a message.
            invQRCODE = GenerateInvoiceQRCode(meddtable)
            For Each rw As DataRow In meddtable.Rows
                rw("INV_QRCODE") = invQRCODE
            Next
            meddtable.AcceptChanges()

            pdSet.Tables.Add(meddtable)
            pdSet.Tables.Add(adlsdtable)
            ' Sale orders and purchase orders share one file. Any other PRINT_MODEL value writes
            ' no XML, but the tables stay in pdSet.
            Select Case PRINT_MODEL
                Case PRINTMODEL.SALE_CHALLAN
                    pdSet.WriteXml(_INV_XML_PATH & "Salechln\Salechln.xml")
                Case PRINTMODEL.SALE_ORDER, PRINTMODEL.PURCHASE_ORDER
                    pdSet.WriteXml(_INV_XML_PATH & "Orders\Orders.xml")
            End Select
        Catch ex As Exception
            MessageBox.Show("[GetSaleChallanData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Loads one payment voucher for cheque printing as PAYDATA and writes it to
    ''' Payment\CheqPrint.xml. In this method the connection parameter comes before the amount in
    ''' words.
    ''' </summary>
    Public Sub GetChequeData(ByRef pdSet As DataSet, ByVal invID As Integer, myCONN As MySqlConnection, ByVal AmountInWords As String)
        Dim crvdstbl As DataTable = New DataTable("PAYDATA")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("PAYMENT_PRINT", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                ' This procedure's key parameter is pVHERID, not pBILLID.
                adp.SelectCommand.Parameters.AddWithValue("pVHERID", invID)
                adp.SelectCommand.Parameters.AddWithValue("pAMTWORDS", AmountInWords)
                adp.Fill(crvdstbl)
            End Using
            pdSet.Tables.Add(crvdstbl)
            pdSet.WriteXml(_INV_XML_PATH & "Payment\CheqPrint.xml")
        Catch ex As Exception
            MessageBox.Show("[GetChequeData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Bank deposit slips are looked up by slip number as text, together with the company and menu
    ''' type. The amount in words is passed through and the result is written to
    ''' Receipts\BankSlip.xml.
    ''' </summary>
    Public Sub GetBankSlipData(ByRef pdSet As DataSet, ByVal SlipNo As String, ByVal Companyid As Integer, ByVal MenuType As Integer, ByVal amountinwords As String, myCONN As MySqlConnection)
        Dim crvdstbl As DataTable = New DataTable("BANKSLIP")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("BANK_SLIP", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("pSLIPNO", SlipNo)
                adp.SelectCommand.Parameters.AddWithValue("pCOMPANYID", Companyid)
                adp.SelectCommand.Parameters.AddWithValue("pMENUTYPE", MenuType)
                adp.SelectCommand.Parameters.AddWithValue("pAMTWORDS", amountinwords)
                adp.Fill(crvdstbl)
            End Using
            pdSet.Tables.Add(crvdstbl)
            pdSet.WriteXml(_INV_XML_PATH & "Receipts\BankSlip.xml")
        Catch ex As Exception
            MessageBox.Show("[GetBankSlipData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Loads bank payment rows as RBIADAPTER. It rewrites TRN_TYPE_HDFC from PAY_MODE and adds the
    ''' amount in words for each row, then writes Payment\RBIADAPTER.xml.
    ''' </summary>
    Public Sub GetPaymentBankSlipData(ByRef pdSet As DataSet, ByVal SlipNo As String, ByVal Companyid As Integer, ByVal MenuType As Integer, myCONN As MySqlConnection)
        Dim crvdstbl As DataTable = New DataTable("RBIADAPTER")
        Dim c As GARRETRA.Common.comfunc = New GARRETRA.Common.comfunc
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("RBI_ADAPTER", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("pSLIPNO", SlipNo)
                adp.SelectCommand.Parameters.AddWithValue("pCOMPANYID", Companyid)
                adp.SelectCommand.Parameters.AddWithValue("pMENUTYPE", MenuType)
                adp.Fill(crvdstbl)
            End Using
            ' Every row gets this value set in the loop below, and it is computed per row, not
            ' passed in by the caller.
            crvdstbl.Columns.Add("AMT_IN_WORDS", GetType(String)).DefaultValue = ""
            For Each r As DataRow In crvdstbl.Rows
                ' PAY_MODE is upper-cased before matching, so "neft" and "NEFT" both map to "N".
                ' TRN_TYPE_HDFC is not added here, so the procedure must already return it.
                Select Case r.Item("PAY_MODE").ToString.ToUpper
                    Case "HDFC TO HDFC"
                        r.Item("TRN_TYPE_HDFC") = "I"
                    Case "NEFT"
                        r.Item("TRN_TYPE_HDFC") = "N"
                    Case "RTGS"
                        r.Item("TRN_TYPE_HDFC") = "R"
                    Case "IMPS"
                        r.Item("TRN_TYPE_HDFC") = "M"
                    ' Modes with no mapping are copied through upper-cased, so for example
                    ' "cheque" becomes "CHEQUE".
                    Case Else
                        r.Item("TRN_TYPE_HDFC") = r.Item("PAY_MODE").ToString.ToUpper
                End Select
                ' RupeesToWords is given the raw PAY_AMOUNT value of this row.
                r.Item("AMT_IN_WORDS") = c.RupeesToWords(r.Item("PAY_AMOUNT"))
                ' Commits the table after each row. The effect is the same as a single commit once
                ' the loop ends.
                crvdstbl.AcceptChanges()
            Next
            pdSet.Tables.Add(crvdstbl)
            pdSet.WriteXml(_INV_XML_PATH & "Payment\RBIADAPTER.xml")
        Catch ex As Exception
            MessageBox.Show("[GetPaymentBankSlipData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Drops the helper reference, as GetInvoiceData does.
            c = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Loads a receipt or payment voucher as RECPAYVOHER and writes no XML. Instead it hands the
    ''' caller the Reports folder through xmlPath, for the caller to use.
    ''' </summary>
    Public Sub GetReceiptPaymentVoucherData(ByRef pdSet As DataSet, ByVal pvhid As Integer, myCONN As MySqlConnection, Optional ByRef xmlPath As String = "")
        Dim crvdstbl As DataTable = New DataTable("RECPAYVOHER")
        Try
            ' Set before the query runs, so xmlPath holds the folder even when loading fails.
            xmlPath = _INV_XML_PATH
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("RECPAY_VOUCHER", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                ' This parameter name has no "p" prefix. It must still match the RECPAY_VOUCHER
                ' procedure exactly.
                adp.SelectCommand.Parameters.AddWithValue("RECD_TRN_ID", pvhid)
                adp.Fill(crvdstbl)
            End Using
            pdSet.Tables.Add(crvdstbl)
        Catch ex As Exception
            MessageBox.Show("[GetReceiptPaymentVoucherData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Same shape as GetReceiptPaymentVoucherData but calls RECPAY_VOUCHER_RG_PART into
    ''' RECPAYVHWPART. Here xmlPath is required, not optional.
    ''' </summary>
    Public Sub GetReceiptPaymentWithPartVoucherData(ByRef pdSet As DataSet, ByVal pvhid As Integer, myCONN As MySqlConnection, ByRef xmlPath As String)
        Dim crvdstbl As DataTable = New DataTable("RECPAYVHWPART")
        Try
            xmlPath = _INV_XML_PATH
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("RECPAY_VOUCHER_RG_PART", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("RECD_TRN_ID", pvhid)
                adp.Fill(crvdstbl)
            End Using
            pdSet.Tables.Add(crvdstbl)
        Catch ex As Exception
            MessageBox.Show("[GetReceiptPaymentWithPartVoucherData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Packing slips reuse the BILDATA and ALDATA table names with a fixed timeout. No amount in
    ''' words is passed.
    ''' </summary>
    Public Sub GetPackingSlipData(ByRef pdSet As DataSet, ByVal invID As Integer, myCONN As MySqlConnection)
        Dim billdtable As DataTable = New DataTable("BILDATA")
        Dim adlsdtable As DataTable = New DataTable("ALDATA")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("PACKING_SLIP", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = 60000
                adp.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp.SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                adp.Fill(billdtable)
            End Using
            Using adp1 As MySqlDataAdapter = New MySqlDataAdapter("INVOICE_ADDLESS", myCONN)
                adp1.SelectCommand.CommandType = CommandType.StoredProcedure
                adp1.SelectCommand.CommandTimeout = 60000
                adp1.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp1.Fill(adlsdtable)
            End Using
            pdSet.Tables.Add(billdtable)
            pdSet.Tables.Add(adlsdtable)
            pdSet.WriteXml(_INV_XML_PATH & "PSlip\PSlip.xml")
        Catch ex As Exception
            MessageBox.Show("[GetPackingSlipData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows for a mill inward print into INWDATA. By default it runs the inline SQL
    ''' below. With voucherprint set to True it calls MILL_INW_CHALAN instead. Either way the file
    ''' goes to MilInwrd\MilInwrd.xml without a schema.
    ''' </summary>
    Public Sub GetMillInwardData(ByRef pdSet As DataSet, ByVal invID As Integer, myCONN As MySqlConnection, Optional ByVal voucherprint As Boolean = False)
        Dim inwdtable As DataTable = New DataTable("INWDATA")
        Dim g_SQLSTR As String = ""
        Try
            If voucherprint = False Then
                ' The inline SQL lists the outward bills whose TrnasID appears as a contakarow in
                ' the takas of bill invID. For each taka it joins a per-contakarow sum of inward
                ' metres, short metres and pieces. BALQTY is dispatched minus inward plus short.
                ' For example, 100 dispatched, 95 inward and 3 short give a BALQTY of 2, and a
                ' short of 3 on a CQTY of 100 gives an INW_SHRT_PERC of 3. NEW_PIECES is inward
                ' metres divided by the item's CUT.
                g_SQLSTR = "SELECT companymaster.CoName AS CO_NAME,TRIM(CONCAT(companymaster.CoShopNo, SPACE(1), companymaster.CoStreetRd)) AS CO_ADD1, " & _
                    "TRIM(CONCAT(companymaster.CoOthers, SPACE(1), IFNULL(CO_CITY.CityName, SPACE(1)), SPACE(1), IFNULL(CO_STATE.StName, SPACE(1)))) " & _
                    "AS CO_ADD2,  " & _
                    "TRIM(CONCAT(companymaster.CoShopNo, SPACE(1), companymaster.CoStreetRd,space(1),companymaster.CoOthers,space(1)," & _
                    "IFNULL(CO_CITY.CityName, SPACE(1)),space(1),UPPER(IFNULL(CO_STATE.StName, SPACE(1))))) " & _
                    "AS CO_ADD_JOIND," & _
                    "TRIM(CONCAT(companymaster.CoPhone, SPACE(1), companymaster.CoMobile)) AS CO_PHONE, companymaster.CoPAN AS CO_PAN, companymaster.CoTAN AS CO_TAN, " & _
                    "  companymaster.CoStateTIN AS CO_STIN,companymaster.CoCentralTIN AS CO_CTIN,companymaster.CoExciseNo AS CO_EXNO, companymaster.CoEmail AS CO_EMAIL,  " & _
                    " companymaster.CoFactAdd AS CO_FACT_ADD, PARTY.AcName AS PARTY_NAME, TRIM(CONCAT(PARTY.AcFlatNo, SPACE(1), PARTY.AcStreetRd)) AS PARTY_ADD1,  " & _
                    " TRIM(PARTY.AcOthers) AS PARTY_ADD2, TRIM(CONCAT(PARTY.AcPhone, SPACE(1), PARTY.mobile)) AS PARTY_PHONE, PARTY.AcPAN AS PARTY_PAN,  " & _
                    " PARTY.AcTAN AS PARTY_TAN, PARTY.AcGSTTIN AS PARTY_STIN, PARTY.AcCSTTIN AS PARTY_CTIN, PARTY.AcExiseNO AS PARTY_EXNO, PARTY.CityName AS PARTY_CITY,  " & _
                    " PARTY.mobile AS PARTY_MOBILE,PARTY.AcPIN AS PARTY_PIN, TRIM(CONCAT(PARTY.CityName,'-',PARTY.AcPIN)) AS PARTY_CITY_PIN," & _
                    "billmaster.Challn AS PARTY_CHALN, billmaster.Bill AS OUT_CHALLAN, billmaster.BillDate AS OUT_DATE," & _
                    "BTRANS.`DESC1` AS QUALITY,BTRANS.`RATE` AS OUT_RATE,UPPER(BTRANS.`PARTY`) AS WEAVER, " & _
                    "CAST(IFNULL(INW_TAKA.`IN_VHNO`,SPACE(1)) AS CHAR) AS IN_VHNO, CAST(IFNULL(INW_TAKA.`IN_CHALLAN`,SPACE(1)) AS CHAR) AS IN_CHALLAN," & _
                    "CAST(IFNULL(INW_TAKA.`IN_DATE`,space(1)) AS CHAR) AS IN_DATE," & _
                    "CAST(SUBSTRING(takas.`takarow`,17,3) AS SIGNED) AS TAKANO, takas.`lotno` AS LOTNO ,takas.`qty` as DQTY," & _
                    "IFNULL(INW_TAKA.INW_MTRS,0) as INW_RQTY,IFNULL(INW_TAKA.INW_SHRT_MTRS,0) AS INW_SHRTQTY, " & _
                    "IFNULL(INW_TAKA.INW_SHRT_PERC,0) AS INW_SHRT_PERC,(takas.`qty` - (IFNULL(INW_TAKA.INW_MTRS,0) + IFNULL(INW_TAKA.INW_SHRT_MTRS,0))) AS BALQTY, " & _
                    "(CASE WHEN CAST(SUBSTRING(takas.`takarow`,17,3) AS SIGNED)=1 THEN IFNULL(BTRANS.`CUT`,0) ELSE BTRANS.CUT END) AS CUT, " & _
                    "IFNULL(INW_TAKA.INW_MTRS,0)/BTRANS.CUT AS NEW_PIECES, IFNULL(INW_TAKA.INW_RATE,0) AS INW_RATE, IFNULL(INW_TAKA.INW_PCS,0) AS INW_PCS, " & _
                    "IFNULL(INW_TAKA.INW_MTRS,0) AS INW_MTRS, IFNULL(INW_TAKA.INW_HSNCODE,'') AS INW_HSNCODE, " & _
                    "billmaster.VoucherNo AS OUT_VHNO FROM billmaster " & _
                     "INNER JOIN takas ON (billmaster.TrnasID = takas.billid) " & _
                    "INNER JOIN BTRANS ON (BTRANS.`BILLTRANSID`=billmaster.TrnasID) " & _
                    "LEFT JOIN itemmaster ON (BTRANS.`ITEMCODE`=itemmaster.TrnasID) " & _
                    "INNER JOIN companymaster ON (billmaster.CoID = companymaster.TrnasID)   " & _
                    "LEFT  JOIN citymaster CO_CITY ON (companymaster.CoCityCode = CO_CITY.TrnasID)   " & _
                    "LEFT  JOIN statemaster CO_STATE ON (companymaster.CoState = CO_STATE.TrnasID)   " & _
                    "INNER JOIN accountmaster PARTY ON (billmaster.AcTrnasID = PARTY.TrnasID)   " & _
                    "Left Join ( select  IFNULL(INBILL.`VoucherNo`,SPACE(1)) AS IN_VHNO, " & _
                    "IFNULL(INBILL.`Bill`,SPACE(1)) AS IN_CHALLAN, " & _
                    "IFNULL(DATE_FORMAT(INBILL.`BillDate`,'%d/%m/%Y'),space(1)) AS IN_DATE, " & _
                    "takas.`contakarow` AS INW_TAKAROW, SUM(ifnull(takas.taka,0)) as INW_PCS, SUM(ifnull(takas.qty,0)) as INW_MTRS, " & _
                    "SUM(IFNULL(takas.`SHORT`,0)) AS INW_SHRT_MTRS, takas.rate AS INW_RATE,((SUM(IFNULL(takas.`SHORT`,0))/SUM(ifnull(takas.cqty,0)))*100) AS INW_SHRT_PERC, ITEMMASTER.`CUT`, " & _
                    "CAST((SUM(ifnull(takas.qty,0))/ITEMMASTER.`CUT`) AS SIGNED) AS NEWPCS, INBILL.godown as INW_HSNCODE FROM takas LEFT JOIN billmaster INBILL ON (INBILL.`TrnasID`=takas.`billid`) " & _
                    " LEFT JOIN ITEMMASTER ON (ITEMMASTER.`TRNASID`=takas.`itemcode`) " & _
                    " GROUP BY takas.`contakarow` ORDER BY INBILL.VoucherNo DESC ) INW_TAKA ON (INW_TAKA.INW_TAKAROW=takas.`takarow`) WHERE billmaster.`TrnasID` IN (SELECT DISTINCT CAST(TAKAS.`contakarow` AS SIGNED) FROM TAKAS WHERE TAKAS.`billid`=" & invID & ") group by takas.`takarow`;"

                ' The command timeout is set from the connection here. The stored-procedure branch
                ' below leaves the command's default timeout in place.
                Using adp As MySqlDataAdapter = New MySqlDataAdapter(g_SQLSTR, myCONN)
                    adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                    adp.Fill(inwdtable)
                End Using
            Else
                Using adp As MySqlDataAdapter = New MySqlDataAdapter("MILL_INW_CHALAN", myCONN)
                    adp.SelectCommand.CommandType = CommandType.StoredProcedure
                    adp.SelectCommand.Parameters.AddWithValue("pINWID", invID)
                    adp.Fill(inwdtable)
                End Using
            End If


            pdSet.Tables.Add(inwdtable)
            pdSet.WriteXml(_INV_XML_PATH & "MilInwrd\MilInwrd.xml")
        Catch ex As Exception
            MessageBox.Show("[GetMillInwardData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Loads sale challan taka rows by the pID parameter into SCHALLANTAKA and writes
    ''' SalechlnTaka\SCHALLANTAKA.xml.
    ''' </summary>
    Public Sub GetSaleChallanTakawise(ByRef pdSet As DataSet, ByVal invID As Integer, myCONN As MySqlConnection)
        Dim crvdstbl As DataTable = New DataTable("SCHALLANTAKA")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("SALECHALN_TAKA", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("pID", invID)
                adp.Fill(crvdstbl)
            End Using
            pdSet.Tables.Add(crvdstbl)
            pdSet.WriteXml(_INV_XML_PATH & "SalechlnTaka\SCHALLANTAKA.xml")
        Catch ex As Exception
            MessageBox.Show("[GetSaleChallanTakawise]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a mill outward challan by the pOUTID parameter into OUTDATA and writes
    ''' MilChlan\MilChlan.xml.
    ''' </summary>
    Public Sub GetMillOutwardData(ByRef pdSet As DataSet, ByVal invID As Integer, myCONN As MySqlConnection)
        Dim crvdstbl As DataTable = New DataTable("OUTDATA")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("MILL_OUT_CHALAN", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("pOUTID", invID)
                adp.Fill(crvdstbl)
            End Using
            pdSet.Tables.Add(crvdstbl)
            pdSet.WriteXml(_INV_XML_PATH & "MilChlan\MilChlan.xml")
        Catch ex As Exception
            MessageBox.Show("[GetMillOutwardData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' The WHERE, GROUP BY and HAVING fragments are built by the caller and passed as text to
    ''' P_PCS_S_PCS_COMPARE. The result is written as PCSDATA to PCSQTYCM\PCSQTYCM.xml.
    ''' </summary>
    Public Sub GetPCSMTRSData(ByRef pdSet As DataSet, ByVal pWhere As String, ByVal pGroupby As String, ByVal pHaving As String, myCONN As MySqlConnection)
        Dim meddtable As DataTable = New DataTable("PCSDATA")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("P_PCS_S_PCS_COMPARE", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = 60000
                adp.SelectCommand.Parameters.AddWithValue("pWHERE", pWhere)
                adp.SelectCommand.Parameters.AddWithValue("pGROUPBY", pGroupby)
                adp.SelectCommand.Parameters.AddWithValue("pHAVING", pHaving)
                adp.Fill(meddtable)
            End Using
            pdSet.Tables.Add(meddtable)
            pdSet.WriteXml(_INV_XML_PATH & "PCSQTYCM\PCSQTYCM.xml")
        Catch ex As Exception
            MessageBox.Show("[GetPCSMTRSData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Passes a caller-built condition to AG_DISPTCH_LETTER and writes the AG_DISP table to
    ''' AG_DISP\AG_DISP.xml.
    ''' </summary>
    Public Sub GetAgencyDispatchLetter(ByRef pdSet As DataSet, myCONN As MySqlConnection, ByVal pWhereCondition As String)
        Dim crvdstbl As DataTable = New DataTable("AG_DISP")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("AG_DISPTCH_LETTER", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = 60000
                adp.SelectCommand.Parameters.AddWithValue("ST_WHERE", pWhereCondition)
                adp.Fill(crvdstbl)
            End Using
            pdSet.Tables.Add(crvdstbl)
            pdSet.WriteXml(_INV_XML_PATH & "AG_DISP\AG_DISP.xml")
        Catch ex As Exception
            MessageBox.Show("[GetAgencyDispatchLetter]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Returns one row per item with pieces, quantity and amount in twelve month columns from April
    ''' to March, plus totals across the year. It writes no XML. On failure it returns an empty
    ''' table named ITMALYSIS after the message.
    ''' </summary>
    Public Function GetItemMonlyAnlysis(myCONN As MySqlConnection, ByVal pWhereCondition As String, ByVal pPeriod As String, ByVal SortOn As String, movedOnly As Boolean) As DataTable
        Dim meddtable As DataTable = New DataTable("ITMALYSIS")
        Dim adpStr As String = ""
        Try
            ' There are twelve UNION ALL branches, one for each calendar month, starting with
            ' April. Each branch puts a line's PCS, QTY and AMOUNT in its own month's columns and
            ' 0 everywhere else, and the outer query sums them per ITEMID. For example, 10 pieces
            ' billed in April and 5 in March give PCS_APR 10, PCS_MAR 5 and TOT_PCS 15.
            ' pWhereCondition is appended right after "MONTH(...)=n " in every branch, so it must
            ' be empty or begin with AND.
            adpStr = "SELECT @pPERIOD AS REPO_PERIOD,IFNULL(TBL.ITEM_NAME,'ITEM NOT FOUND') AS ITEM_NAME,IFNULL(SUM(TBL.PCS_APR),0) AS PCS_APR, " & _
                "TBL.MONTHS AS MONTH_NAME, " & _
                "IFNULL(SUM(TBL.QTY_APR),0) AS QTY_APR,IFNULL(SUM(TBL.AMT_APR),0) AS AMT_APR, " & _
                "IFNULL(SUM(TBL.PCS_MAY),0) AS PCS_MAY,IFNULL(SUM(TBL.QTY_MAY),0) AS QTY_MAY, " & _
                "IFNULL(SUM(TBL.AMT_MAY),0) AS AMT_MAY,IFNULL(SUM(TBL.PCS_JUN),0) AS PCS_JUN, " & _
                "IFNULL(SUM(TBL.QTY_JUN),0) AS QTY_JUN,IFNULL(SUM(TBL.AMT_JUN),0) AS AMT_JUN, " & _
                "IFNULL(SUM(TBL.PCS_JUL),0) AS PCS_JUL,IFNULL(SUM(TBL.QTY_JUL),0) AS QTY_JUL, " & _
                "IFNULL(SUM(TBL.AMT_JUL),0) AS AMT_JUL,IFNULL(SUM(TBL.PCS_AUG),0) AS PCS_AUG, " & _
                "IFNULL(SUM(TBL.QTY_AUG),0) AS QTY_AUG,IFNULL(SUM(TBL.AMT_AUG),0) AS AMT_AUG, " & _
                "IFNULL(SUM(TBL.PCS_SEP),0) AS PCS_SEP,IFNULL(SUM(TBL.QTY_SEP),0) AS QTY_SEP, " & _
                "IFNULL(SUM(TBL.AMT_SEP),0) AS AMT_SEP,IFNULL(SUM(TBL.PCS_OCT),0) AS PCS_OCT, " & _
                "IFNULL(SUM(TBL.QTY_OCT),0) AS QTY_OCT,IFNULL(SUM(TBL.AMT_OCT),0) AS AMT_OCT, " & _
                "IFNULL(SUM(TBL.PCS_NOV),0) AS PCS_NOV,IFNULL(SUM(TBL.QTY_NOV),0) AS QTY_NOV, " & _
                "IFNULL(SUM(TBL.AMT_NOV),0) AS AMT_NOV,IFNULL(SUM(TBL.PCS_DEC),0) AS PCS_DEC, " & _
                "IFNULL(SUM(TBL.QTY_DEC),0) AS QTY_DEC,IFNULL(SUM(TBL.AMT_DEC),0) AS AMT_DEC, " & _
                "IFNULL(SUM(TBL.PCS_JAN),0) AS PCS_JAN,IFNULL(SUM(TBL.QTY_JAN),0) AS QTY_JAN, " & _
                "IFNULL(SUM(TBL.AMT_JAN),0) AS AMT_JAN,IFNULL(SUM(TBL.PCS_FEB),0) AS PCS_FEB, " & _
                "IFNULL(SUM(TBL.QTY_FEB),0) AS QTY_FEB,IFNULL(SUM(TBL.AMT_FEB),0) AS AMT_FEB, " & _
                "IFNULL(SUM(TBL.PCS_MAR),0) AS PCS_MAR,IFNULL(SUM(TBL.QTY_MAR),0) AS QTY_MAR, " & _
                "IFNULL(SUM(TBL.AMT_MAR),0) AS AMT_MAR,(IFNULL(SUM(TBL.PCS_APR),0)+IFNULL(SUM(TBL.PCS_MAY),0)+" & _
                " IFNULL(SUM(TBL.PCS_JUN),0)+IFNULL(SUM(TBL.PCS_JUL),0)+IFNULL(SUM(TBL.PCS_AUG),0)+IFNULL(SUM(TBL.PCS_SEP),0)+" & _
                " IFNULL(SUM(TBL.PCS_OCT),0)+IFNULL(SUM(TBL.PCS_NOV),0)+IFNULL(SUM(TBL.PCS_DEC),0)+IFNULL(SUM(TBL.PCS_JAN),0)+" & _
                " IFNULL(SUM(TBL.PCS_FEB),0)+IFNULL(SUM(TBL.PCS_MAR),0)) AS TOT_PCS," & _
                " (IFNULL(SUM(TBL.QTY_APR),0)+IFNULL(SUM(TBL.QTY_MAY),0)+IFNULL(SUM(TBL.QTY_JUN),0)+IFNULL(SUM(TBL.QTY_JUL),0)+" & _
                " IFNULL(SUM(TBL.QTY_AUG),0)+IFNULL(SUM(TBL.QTY_SEP),0)+IFNULL(SUM(TBL.QTY_OCT),0)+IFNULL(SUM(TBL.QTY_NOV),0)+" & _
                " IFNULL(SUM(TBL.QTY_DEC),0)+IFNULL(SUM(TBL.QTY_JAN),0)+IFNULL(SUM(TBL.QTY_FEB),0)+IFNULL(SUM(TBL.QTY_MAR),0)) AS TOT_QTY " & _
                "FROM " & _
                " (SELECT " & _
                " IFNULL(UPPER(CAST(MONTHNAME(BILLMASTER.`BillDate`) AS CHAR)),'EMPTY') as MONTHS," & _
                " IFNULL(CAST(DATE_FORMAT(BILLMASTER.`BillDate`,'%Y%m') AS UNSIGNED),0) as MONTH_HEADER," & _
                " IFNULL(itemmaster.`ITEMNAME`,'NOT FOUND IN MASTER') AS ITEM_MST_NAME," & _
                " IFNULL(BTRANS.`DESC1`,SPACE(1)) AS ITEM_NAME," & _
                " IFNULL(BTRANS.`ITEMCODE`,0) AS ITEMID," & _
                " BILLMASTER.`TrnasID` AS BILLID," & _
                " IFNULL(BTRANS.`PCS`,0) as PCS_APR,IFNULL(BTRANS.`QTY`,0) as QTY_APR,IFNULL(BTRANS.`AMOUNT`,0) as AMT_APR," & _
                " 0 as PCS_MAY, 0 as QTY_MAY,0 as AMT_MAY,0 as PCS_JUN, 0 as QTY_JUN,0 as AMT_JUN," & _
                " 0 as PCS_JUL, 0 as QTY_JUL,0 as AMT_JUL,0 as PCS_AUG, 0 as QTY_AUG,0 as AMT_AUG," & _
                " 0 as PCS_SEP, 0 as QTY_SEP,0 as AMT_SEP,0 as PCS_OCT, 0 as QTY_OCT,0 as AMT_OCT," & _
                " 0 as PCS_NOV, 0 as QTY_NOV,0 as AMT_NOV,0 as PCS_DEC, 0 as QTY_DEC,0 as AMT_DEC," & _
                " 0 as PCS_JAN, 0 as QTY_JAN,0 as AMT_JAN,0 as PCS_FEB, 0 as QTY_FEB,0 as AMT_FEB," & _
                " 0 as PCS_MAR, 0 as QTY_MAR,0 as AMT_MAR FROM BILLMASTER" & _
                " LEFT JOIN BTRANS ON (BTRANS.`BILLTRANSID`=BILLMASTER.`TRNASID`)" & _
                " LEFT JOIN `itemmaster` ON (BTRANS.`ITEMCODE`=itemmaster.`TRNASID`)" & _
                " WHERE MONTH(BILLMASTER.`BillDate`)=4 " & _
                pWhereCondition & _
                " UNION ALL" & _
                " SELECT " & _
                " IFNULL(UPPER(CAST(MONTHNAME(BILLMASTER.`BillDate`) AS CHAR)),'EMPTY') as MONTHS," & _
                " IFNULL(CAST(DATE_FORMAT(BILLMASTER.`BillDate`,'%Y%m') AS UNSIGNED),0) as MONTH_HEADER," & _
                " IFNULL(itemmaster.`ITEMNAME`,'NOT FOUND IN MASTER') AS ITEM_MST_NAME," & _
                " IFNULL(BTRANS.`DESC1`,SPACE(1)) AS ITEM_NAME," & _
                " IFNULL(BTRANS.`ITEMCODE`,0) AS ITEMID," & _
                " BILLMASTER.`TrnasID` AS BILLID," & _
                " 0 as PCS_APR, 0 as QTY_APR,0 as AMT_APR," & _
                " IFNULL(BTRANS.`PCS`,0) as PCS_MAY, IFNULL(BTRANS.`QTY`,0) as QTY_MAY,IFNULL(BTRANS.`AMOUNT`,0) as AMT_MAY," & _
                " 0 as PCS_JUN, 0 as QTY_JUN,0 as AMT_JUN,0 as PCS_JUL, 0 as QTY_JUL,0 as AMT_JUL," & _
                " 0 as PCS_AUG, 0 as QTY_AUG,0 as AMT_AUG,0 as PCS_SEP, 0 as QTY_SEP,0 as AMT_SEP," & _
                " 0 as PCS_OCT, 0 as QTY_OCT,0 as AMT_OCT,0 as PCS_NOV, 0 as QTY_NOV,0 as AMT_NOV," & _
                " 0 as PCS_DEC, 0 as QTY_DEC,0 as AMT_DEC,0 as PCS_JAN, 0 as QTY_JAN,0 as AMT_JAN," & _
                " 0 as PCS_FEB, 0 as QTY_FEB,0 as AMT_FEB,0 as PCS_MAR, 0 as QTY_MAR,0 as AMT_MAR" & _
                " FROM BILLMASTER LEFT JOIN BTRANS ON (BTRANS.`BILLTRANSID`=BILLMASTER.`TRNASID`)" & _
                "  LEFT JOIN `itemmaster` ON (BTRANS.`ITEMCODE`=itemmaster.`TRNASID`) WHERE MONTH(BILLMASTER.`BillDate`)=5 " & _
                pWhereCondition & _
                " UNION ALL" & _
                " SELECT " & _
                " IFNULL(UPPER(CAST(MONTHNAME(BILLMASTER.`BillDate`) AS CHAR)),'EMPTY') as MONTHS," & _
                " IFNULL(CAST(DATE_FORMAT(BILLMASTER.`BillDate`,'%Y%m') AS UNSIGNED),0) as MONTH_HEADER," & _
                " IFNULL(itemmaster.`ITEMNAME`,'NOT FOUND IN MASTER') AS ITEM_MST_NAME," & _
                " IFNULL(BTRANS.`DESC1`,SPACE(1)) AS ITEM_NAME," & _
                " IFNULL(BTRANS.`ITEMCODE`,0) AS ITEMID," & _
                " BILLMASTER.`TrnasID` AS BILLID," & _
                " 0 as PCS_APR, 0 as QTY_APR,0 as AMT_APR,0 as PCS_MAY, 0 as QTY_MAY,0 as AMT_MAY," & _
                " IFNULL(BTRANS.`PCS`,0) as PCS_JUN, IFNULL(BTRANS.`QTY`,0) as QTY_JUN,IFNULL(BTRANS.`AMOUNT`,0) as AMT_JUN," & _
                " 0 as PCS_JUL, 0 as QTY_JUL,0 as AMT_JUL,0 as PCS_AUG, 0 as QTY_AUG,0 as AMT_AUG,0 as PCS_SEP, 0 as QTY_SEP, " & _
                "0 as AMT_SEP,0 as PCS_OCT, 0 as QTY_OCT,0 as AMT_OCT,0 as PCS_NOV, 0 as QTY_NOV,0 as AMT_NOV,0 as PCS_DEC," & _
                "  0 as QTY_DEC,0 as AMT_DEC,0 as PCS_JAN, 0 as QTY_JAN,0 as AMT_JAN,0 as PCS_FEB, 0 as QTY_FEB,0 as AMT_FEB," & _
                " 0 as PCS_MAR, 0 as QTY_MAR,0 as AMT_MAR" & _
                " FROM BILLMASTER LEFT JOIN BTRANS ON (BTRANS.`BILLTRANSID`=BILLMASTER.`TRNASID`)" & _
                " LEFT JOIN `itemmaster` ON (BTRANS.`ITEMCODE`=itemmaster.`TRNASID`)" & _
                " WHERE MONTH(BILLMASTER.`BillDate`)=6 " & _
                pWhereCondition & _
                " UNION ALL " & _
                " SELECT " & _
                " IFNULL(UPPER(CAST(MONTHNAME(BILLMASTER.`BillDate`) AS CHAR)),'EMPTY') as MONTHS," & _
                " IFNULL(CAST(DATE_FORMAT(BILLMASTER.`BillDate`,'%Y%m') AS UNSIGNED),0) as MONTH_HEADER," & _
                " IFNULL(itemmaster.`ITEMNAME`,'NOT FOUND IN MASTER') AS ITEM_MST_NAME," & _
                " IFNULL(BTRANS.`DESC1`,SPACE(1)) AS ITEM_NAME," & _
                " IFNULL(BTRANS.`ITEMCODE`,0) AS ITEMID," & _
                " BILLMASTER.`TrnasID` AS BILLID," & _
                " 0 as PCS_APR, 0 as QTY_APR,0 as AMT_APR,0 as PCS_MAY, 0 as QTY_MAY,0 as AMT_MAY," & _
                " 0 as PCS_JUN, 0 as QTY_JUN,0 as AMT_JUN,IFNULL(BTRANS.`PCS`,0) as PCS_JUL, " & _
                " IFNULL(BTRANS.`QTY`,0) as QTY_JUL,IFNULL(BTRANS.`AMOUNT`,0) as AMT_JUL, 0 as PCS_AUG," & _
                " 0 as QTY_AUG,0 as AMT_AUG,0 as PCS_SEP, 0 as QTY_SEP,0 as AMT_SEP," & _
                " 0 as PCS_OCT, 0 as QTY_OCT,0 as AMT_OCT,0 as PCS_NOV, 0 as QTY_NOV,0 as AMT_NOV," & _
                " 0 as PCS_DEC, 0 as QTY_DEC,0 as AMT_DEC,0 as PCS_JAN, 0 as QTY_JAN,0 as AMT_JAN," & _
                " 0 as PCS_FEB, 0 as QTY_FEB,0 as AMT_FEB,0 as PCS_MAR, 0 as QTY_MAR,0 as AMT_MAR" & _
                " FROM BILLMASTER LEFT JOIN BTRANS ON (BTRANS.`BILLTRANSID`=BILLMASTER.`TRNASID`)" & _
                " LEFT JOIN `itemmaster` ON (BTRANS.`ITEMCODE`=itemmaster.`TRNASID`)" & _
                " WHERE MONTH(BILLMASTER.`BillDate`)=7 " & _
                pWhereCondition & _
                " UNION ALL " & _
                " SELECT " & _
                " IFNULL(UPPER(CAST(MONTHNAME(BILLMASTER.`BillDate`) AS CHAR)),'EMPTY') as MONTHS," & _
                " IFNULL(CAST(DATE_FORMAT(BILLMASTER.`BillDate`,'%Y%m') AS UNSIGNED),0) as MONTH_HEADER," & _
                " IFNULL(itemmaster.`ITEMNAME`,'NOT FOUND IN MASTER') AS ITEM_MST_NAME," & _
                " IFNULL(BTRANS.`DESC1`,SPACE(1)) AS ITEM_NAME," & _
                " IFNULL(BTRANS.`ITEMCODE`,0) AS ITEMID," & _
                " BILLMASTER.`TrnasID` AS BILLID," & _
                " 0 as PCS_APR,0 as QTY_APR,0 as AMT_APR,0 as PCS_MAY, 0 as QTY_MAY,0 as AMT_MAY," & _
                "0 as PCS_JUN, 0 as QTY_JUN,0 as AMT_JUN,0 as PCS_JUL, 0 as QTY_JUL,0 as AMT_JUL," & _
                "IFNULL(BTRANS.`PCS`,0) as PCS_AUG, IFNULL(BTRANS.`QTY`,0) as QTY_AUG,IFNULL(BTRANS.`AMOUNT`,0) as AMT_AUG," & _
                "0 as PCS_SEP, 0 as QTY_SEP, 0 as AMT_SEP,0 as PCS_OCT, 0 as QTY_OCT,0 as AMT_OCT,0 as PCS_NOV, 0 as QTY_NOV,0 as AMT_NOV," & _
                " 0 as PCS_DEC, 0 as QTY_DEC,0 as AMT_DEC,0 as PCS_JAN, 0 as QTY_JAN,0 as AMT_JAN,0 as PCS_FEB, 0 as QTY_FEB,0 as AMT_FEB," & _
                "0 as PCS_MAR, 0 as QTY_MAR,0 as AMT_MAR" & _
                " FROM BILLMASTER LEFT JOIN BTRANS ON (BTRANS.`BILLTRANSID`=BILLMASTER.`TRNASID`)" & _
                " LEFT JOIN `itemmaster` ON (BTRANS.`ITEMCODE`=itemmaster.`TRNASID`)" & _
                " WHERE MONTH(BILLMASTER.`BillDate`)=8 " & _
                pWhereCondition & _
                " UNION ALL SELECT" & _
                " IFNULL(UPPER(CAST(MONTHNAME(BILLMASTER.`BillDate`) AS CHAR)),'EMPTY') as MONTHS," & _
                " IFNULL(CAST(DATE_FORMAT(BILLMASTER.`BillDate`,'%Y%m') AS UNSIGNED),0) as MONTH_HEADER," & _
                " IFNULL(itemmaster.`ITEMNAME`,'NOT FOUND IN MASTER') AS ITEM_MST_NAME," & _
                " IFNULL(BTRANS.`DESC1`,SPACE(1)) AS ITEM_NAME," & _
                " IFNULL(BTRANS.`ITEMCODE`,0) AS ITEMID," & _
                " BILLMASTER.`TrnasID` AS BILLID," & _
                " 0 as PCS_APR, 0 as QTY_APR,0 as AMT_APR,0 as PCS_MAY, 0 as QTY_MAY,0 as AMT_MAY," & _
                " 0 as PCS_JUN, 0 as QTY_JUN,0 as AMT_JUN,0 as PCS_JUL, 0 as QTY_JUL,0 as AMT_JUL," & _
                " 0 as PCS_AUG, 0 as QTY_AUG,0 as AMT_AUG,IFNULL(BTRANS.`PCS`,0) as PCS_SEP, " & _
                " IFNULL(BTRANS.`QTY`,0) as QTY_SEP,IFNULL(BTRANS.`AMOUNT`,0) as AMT_SEP, 0 as PCS_OCT, 0 as QTY_OCT," & _
                "0 as AMT_OCT,0 as PCS_NOV, 0 as QTY_NOV,0 as AMT_NOV, 0 as PCS_DEC, 0 as QTY_DEC," & _
                "0 as AMT_DEC,0 as PCS_JAN, 0 as QTY_JAN,0 as AMT_JAN, 0 as PCS_FEB, 0 as QTY_FEB," & _
                "0 as AMT_FEB,0 as PCS_MAR, 0 as QTY_MAR,0 as AMT_MAR" & _
                " FROM BILLMASTER LEFT JOIN BTRANS ON (BTRANS.`BILLTRANSID`=BILLMASTER.`TRNASID`)" & _
                " LEFT JOIN `itemmaster` ON (BTRANS.`ITEMCODE`=itemmaster.`TRNASID`)" & _
                " WHERE MONTH(BILLMASTER.`BillDate`)=9 " & _
                pWhereCondition & _
                " UNION ALL " & _
                " SELECT" & _
                " IFNULL(UPPER(CAST(MONTHNAME(BILLMASTER.`BillDate`) AS CHAR)),'EMPTY') as MONTHS," & _
                " IFNULL(CAST(DATE_FORMAT(BILLMASTER.`BillDate`,'%Y%m') AS UNSIGNED),0) as MONTH_HEADER," & _
                " IFNULL(itemmaster.`ITEMNAME`,'NOT FOUND IN MASTER') AS ITEM_MST_NAME," & _
                " IFNULL(BTRANS.`DESC1`,SPACE(1)) AS ITEM_NAME," & _
                " IFNULL(BTRANS.`ITEMCODE`,0) AS ITEMID," & _
                " BILLMASTER.`TrnasID` AS BILLID," & _
                " 0 as PCS_APR, 0 as QTY_APR,0 as AMT_APR,0 as PCS_MAY, 0 as QTY_MAY,0 as AMT_MAY," & _
                " 0 as PCS_JUN, 0 as QTY_JUN,0 as AMT_JUN,0 as PCS_JUL, 0 as QTY_JUL,0 as AMT_JUL," & _
                " 0 as PCS_AUG, 0 as QTY_AUG,0 as AMT_AUG,0 as PCS_SEP, 0 as QTY_SEP,0 as AMT_SEP," & _
                " IFNULL(BTRANS.`PCS`,0) as PCS_OCT, IFNULL(BTRANS.`QTY`,0) as QTY_OCT, IFNULL(BTRANS.`AMOUNT`,0) as AMT_OCT," & _
                "0 as PCS_NOV, 0 as QTY_NOV,0 as AMT_NOV, 0 as PCS_DEC, 0 as QTY_DEC,0 as AMT_DEC," & _
                "0 as PCS_JAN, 0 as QTY_JAN,0 as AMT_JAN, 0 as PCS_FEB, 0 as QTY_FEB,0 as AMT_FEB," & _
                "0 as PCS_MAR, 0 as QTY_MAR,0 as AMT_MAR" & _
                " FROM BILLMASTER LEFT JOIN BTRANS ON (BTRANS.`BILLTRANSID`=BILLMASTER.`TRNASID`)" & _
                " LEFT JOIN `itemmaster` ON (BTRANS.`ITEMCODE`=itemmaster.`TRNASID`)" & _
                " WHERE MONTH(BILLMASTER.`BillDate`)=10 " & _
                pWhereCondition & _
                " UNION ALL " & _
                " SELECT " & _
                " IFNULL(UPPER(CAST(MONTHNAME(BILLMASTER.`BillDate`) AS CHAR)),'EMPTY') as MONTHS," & _
                " IFNULL(CAST(DATE_FORMAT(BILLMASTER.`BillDate`,'%Y%m') AS UNSIGNED),0) as MONTH_HEADER," & _
                " IFNULL(itemmaster.`ITEMNAME`,'NOT FOUND IN MASTER') AS ITEM_MST_NAME," & _
                " IFNULL(BTRANS.`DESC1`,SPACE(1)) AS ITEM_NAME," & _
                " IFNULL(BTRANS.`ITEMCODE`,0) AS ITEMID," & _
                " BILLMASTER.`TrnasID` AS BILLID," & _
                " 0 as PCS_APR,0 as QTY_APR,0 as AMT_APR,0 as PCS_MAY, 0 as QTY_MAY,0 as AMT_MAY," & _
                " 0 as PCS_JUN, 0 as QTY_JUN,0 as AMT_JUN,0 as PCS_JUL, 0 as QTY_JUL,0 as AMT_JUL," & _
                " 0 as PCS_AUG, 0 as QTY_AUG,0 as AMT_AUG,0 as PCS_SEP, 0 as QTY_SEP,0 as AMT_SEP," & _
                " 0 as PCS_OCT, 0 as QTY_OCT,0 as AMT_OCT,IFNULL(BTRANS.`PCS`,0) as PCS_NOV," & _
                " IFNULL(BTRANS.`QTY`,0) as QTY_NOV,IFNULL(BTRANS.`AMOUNT`,0) as AMT_NOV, 0 as PCS_DEC," & _
                " 0 as QTY_DEC,0 as AMT_DEC,0 as PCS_JAN, 0 as QTY_JAN," & _
                " 0 as AMT_JAN,0 as PCS_FEB, 0 as QTY_FEB,0 as AMT_FEB,0 as PCS_MAR, " & _
                " 0 as QTY_MAR,0 as AMT_MAR" & _
                " FROM BILLMASTER LEFT JOIN BTRANS ON (BTRANS.`BILLTRANSID`=BILLMASTER.`TRNASID`)  " & _
                " LEFT JOIN `itemmaster` ON (BTRANS.`ITEMCODE`=itemmaster.`TRNASID`)  " & _
                " WHERE MONTH(BILLMASTER.`BillDate`)=11 " & _
                pWhereCondition & _
                " UNION ALL " & _
                " SELECT " & _
                " IFNULL(UPPER(CAST(MONTHNAME(BILLMASTER.`BillDate`) AS CHAR)),'EMPTY') as MONTHS," & _
                " IFNULL(CAST(DATE_FORMAT(BILLMASTER.`BillDate`,'%Y%m') AS UNSIGNED),0) as MONTH_HEADER," & _
                " IFNULL(itemmaster.`ITEMNAME`,'NOT FOUND IN MASTER') AS ITEM_MST_NAME," & _
                " IFNULL(BTRANS.`DESC1`,SPACE(1)) AS ITEM_NAME," & _
                " IFNULL(BTRANS.`ITEMCODE`,0) AS ITEMID," & _
                " BILLMASTER.`TrnasID` AS BILLID," & _
                " 0 as PCS_APR, 0 as QTY_APR,0 as AMT_APR,0 as PCS_MAY, 0 as QTY_MAY,0 as AMT_MAY," & _
                " 0 as PCS_JUN, 0 as QTY_JUN,0 as AMT_JUN,0 as PCS_JUL, 0 as QTY_JUL,0 as AMT_JUL," & _
                " 0 as PCS_AUG, 0 as QTY_AUG,0 as AMT_AUG,0 as PCS_SEP, 0 as QTY_SEP,0 as AMT_SEP," & _
                " 0 as PCS_OCT, 0 as QTY_OCT,0 as AMT_OCT,0 as PCS_NOV, 0 as QTY_NOV,0 as AMT_NOV," & _
                " IFNULL(BTRANS.`PCS`,0) as PCS_DEC, IFNULL(BTRANS.`QTY`,0) as QTY_DEC, IFNULL(BTRANS.`AMOUNT`,0) as AMT_DEC," & _
                "0 as PCS_JAN, 0 as QTY_JAN,0 as AMT_JAN, 0 as PCS_FEB, 0 as QTY_FEB,0 as AMT_FEB," & _
                "0 as PCS_MAR, 0 as QTY_MAR,0 as AMT_MAR" & _
                " FROM BILLMASTER LEFT JOIN BTRANS ON (BTRANS.`BILLTRANSID`=BILLMASTER.`TRNASID`)  " & _
                " LEFT JOIN `itemmaster` ON (BTRANS.`ITEMCODE`=itemmaster.`TRNASID`)  " & _
                " WHERE MONTH(BILLMASTER.`BillDate`)=12 " & _
                pWhereCondition & _
                " UNION ALL " & _
                " SELECT " & _
                " IFNULL(UPPER(CAST(MONTHNAME(BILLMASTER.`BillDate`) AS CHAR)),'EMPTY') as MONTHS," & _
                " IFNULL(CAST(DATE_FORMAT(BILLMASTER.`BillDate`,'%Y%m') AS UNSIGNED),0) as MONTH_HEADER," & _
                " IFNULL(itemmaster.`ITEMNAME`,'NOT FOUND IN MASTER') AS ITEM_MST_NAME," & _
                " IFNULL(BTRANS.`DESC1`,SPACE(1)) AS ITEM_NAME," & _
                " IFNULL(BTRANS.`ITEMCODE`,0) AS ITEMID," & _
                " BILLMASTER.`TrnasID` AS BILLID," & _
                " 0 as PCS_APR, 0 as QTY_APR,0 as AMT_APR,0 as PCS_MAY, 0 as QTY_MAY,0 as AMT_MAY," & _
                " 0 as PCS_JUN, 0 as QTY_JUN,0 as AMT_JUN,0 as PCS_JUL, 0 as QTY_JUL,0 as AMT_JUL," & _
                " 0 as PCS_AUG, 0 as QTY_AUG,0 as AMT_AUG,0 as PCS_SEP, 0 as QTY_SEP,0 as AMT_SEP," & _
                " 0 as PCS_OCT, 0 as QTY_OCT,0 as AMT_OCT,0 as PCS_NOV, 0 as QTY_NOV,0 as AMT_NOV," & _
                " 0 as PCS_DEC, 0 as QTY_DEC,0 as AMT_DEC,IFNULL(BTRANS.`PCS`,0) as PCS_JAN, " & _
                " IFNULL(BTRANS.`QTY`,0) as QTY_JAN,IFNULL(BTRANS.`AMOUNT`,0) as AMT_JAN, 0 as PCS_FEB," & _
                " 0 as QTY_FEB,0 as AMT_FEB,0 as PCS_MAR, 0 as QTY_MAR,0 as AMT_MAR" & _
                " FROM BILLMASTER LEFT JOIN BTRANS ON (BTRANS.`BILLTRANSID`=BILLMASTER.`TRNASID`)  " & _
                " LEFT JOIN `itemmaster` ON (BTRANS.`ITEMCODE`=itemmaster.`TRNASID`)" & _
                " WHERE MONTH(BILLMASTER.`BillDate`)=1 " & _
                pWhereCondition & _
                " UNION ALL " & _
                " SELECT " & _
                " IFNULL(UPPER(CAST(MONTHNAME(BILLMASTER.`BillDate`) AS CHAR)),'EMPTY') as MONTHS," & _
                " IFNULL(CAST(DATE_FORMAT(BILLMASTER.`BillDate`,'%Y%m') AS UNSIGNED),0) as MONTH_HEADER," & _
                " IFNULL(itemmaster.`ITEMNAME`,'NOT FOUND IN MASTER') AS ITEM_MST_NAME," & _
                " IFNULL(BTRANS.`DESC1`,SPACE(1)) AS ITEM_NAME," & _
                " IFNULL(BTRANS.`ITEMCODE`,0) AS ITEMID," & _
                " BILLMASTER.`TrnasID` AS BILLID," & _
                " 0 as PCS_APR,0 as QTY_APR,0 as AMT_APR,0 as PCS_MAY, 0 as QTY_MAY,0 as AMT_MAY," & _
                " 0 as PCS_JUN, 0 as QTY_JUN,0 as AMT_JUN,0 as PCS_JUL, 0 as QTY_JUL,0 as AMT_JUL," & _
                " 0 as PCS_AUG, 0 as QTY_AUG,0 as AMT_AUG,0 as PCS_SEP, 0 as QTY_SEP,0 as AMT_SEP," & _
                " 0 as PCS_OCT, 0 as QTY_OCT,0 as AMT_OCT,0 as PCS_NOV, 0 as QTY_NOV,0 as AMT_NOV," & _
                " 0 as PCS_DEC, 0 as QTY_DEC,0 as AMT_DEC,0 as PCS_JAN, 0 as QTY_JAN,0 as AMT_JAN," & _
                " IFNULL(BTRANS.`PCS`,0) as PCS_FEB, IFNULL(BTRANS.`QTY`,0) as QTY_FEB, IFNULL(BTRANS.`AMOUNT`,0) as AMT_FEB," & _
                "0 as PCS_MAR,  0 as QTY_MAR,0 as AMT_MAR" & _
                " FROM BILLMASTER LEFT JOIN BTRANS ON (BTRANS.`BILLTRANSID`=BILLMASTER.`TRNASID`)  " & _
                " LEFT JOIN `itemmaster` ON (BTRANS.`ITEMCODE`=itemmaster.`TRNASID`)  " & _
                " WHERE MONTH(BILLMASTER.`BillDate`)=2 " & _
                pWhereCondition & _
                " UNION ALL " & _
                " SELECT " & _
                " IFNULL(UPPER(CAST(MONTHNAME(BILLMASTER.`BillDate`) AS CHAR)),'EMPTY') as MONTHS," & _
                " IFNULL(CAST(DATE_FORMAT(BILLMASTER.`BillDate`,'%Y%m') AS UNSIGNED),0) as MONTH_HEADER," & _
                " IFNULL(itemmaster.`ITEMNAME`,'NOT FOUND IN MASTER') AS ITEM_MST_NAME," & _
                " IFNULL(BTRANS.`DESC1`,SPACE(1)) AS ITEM_NAME," & _
                " IFNULL(BTRANS.`ITEMCODE`,0) AS ITEMID," & _
                " BILLMASTER.`TrnasID` AS BILLID," & _
                " 0 as PCS_APR, 0 as QTY_APR,0 as AMT_APR,0 as PCS_MAY, 0 as QTY_MAY,0 as AMT_MAY," & _
                " 0 as PCS_JUN, 0 as QTY_JUN,0 as AMT_JUN,0 as PCS_JUL, 0 as QTY_JUL,0 as AMT_JUL," & _
                " 0 as PCS_AUG, 0 as QTY_AUG,0 as AMT_AUG,0 as PCS_SEP, 0 as QTY_SEP,0 as AMT_SEP," & _
                " 0 as PCS_OCT, 0 as QTY_OCT,0 as AMT_OCT,0 as PCS_NOV, 0 as QTY_NOV,0 as AMT_NOV," & _
                " 0 as PCS_DEC, 0 as QTY_DEC,0 as AMT_DEC,0 as PCS_JAN, 0 as QTY_JAN,0 as AMT_JAN," & _
                " 0 as PCS_FEB, 0 as QTY_FEB,0 as AMT_FEB,IFNULL(BTRANS.`PCS`,0) as PCS_MAR, " & _
                " IFNULL(BTRANS.`QTY`,0) as QTY_MAR,IFNULL(BTRANS.`AMOUNT`,0) as AMT_MAR" & _
                " FROM BILLMASTER LEFT JOIN BTRANS ON (BTRANS.`BILLTRANSID`=BILLMASTER.`TRNASID`)  " & _
                " LEFT JOIN `itemmaster` ON (BTRANS.`ITEMCODE`=itemmaster.`TRNASID`)  " & _
                " WHERE MONTH(BILLMASTER.`BillDate`)=3 " & _
                pWhereCondition & _
                ") TBL GROUP BY TBL.ITEMID " & _
                IIf(movedOnly = True, "HAVING ((TOT_PCS+TOT_QTY)>0)", "") & _
                " ORDER BY " & IIf(SortOn = "NONE", "ITEM_NAME", SortOn) & ";"

            ' @pPERIOD is the only bound parameter. Its value comes back unchanged as REPO_PERIOD
            ' on every row. The optional HAVING clause, added when movedOnly is True, keeps only
            ' items with pieces plus quantity above 0. SortOn "NONE" orders the rows by ITEM_NAME,
            ' and any other value is used as the ORDER BY text.
            Using adp As MySqlDataAdapter = New MySqlDataAdapter(adpStr, myCONN)
                adp.SelectCommand.CommandTimeout = 60000
                adp.SelectCommand.Parameters.AddWithValue("@pPERIOD", pPeriod)
                adp.Fill(meddtable)
            End Using
        Catch ex As Exception
            MessageBox.Show("[GetItemMonlyAnlysis]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        ' Returned even after a failure, so callers always get a table, which may have no columns.
        Return meddtable
    End Function

    ''' <summary>
    ''' Returns the BROKLIST procedure's rows for a caller-built condition, a period label and a
    ''' brokerage figure. The figure is passed as ST_BR_PRC, and how it is applied is up to the
    ''' procedure.
    ''' </summary>
    Public Function GetBrokerageList(ByVal myCONN As MySqlConnection, ByVal pWhereCondition As String, ByVal pPeriod As String, ByVal brokerage As Double) As DataTable
        Dim meddtable As DataTable = New DataTable("BROKLIST")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("BROKLIST", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = 60000
                adp.SelectCommand.Parameters.AddWithValue("ST_WHERE", pWhereCondition)
                adp.SelectCommand.Parameters.AddWithValue("ST_PERIOD", pPeriod)
                adp.SelectCommand.Parameters.AddWithValue("ST_BR_PRC", brokerage)
                adp.Fill(meddtable)
            End Using
        Catch ex As Exception
            MessageBox.Show("[GetBrokerageList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return meddtable
    End Function

    ''' <summary>
    ''' Returns RETAIL_PROFIT_REPO rows. The title and period text are passed through for the report
    ''' header.
    ''' </summary>
    Public Function GetRetailProfitReport(ByVal myCONN As MySqlConnection, ByVal pWhereCondition As String, ByVal pRepPeriod As String, ByVal pRepTitle As String) As DataTable
        Dim meddtable As DataTable = New DataTable("PROREP")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("RETAIL_PROFIT_REPO", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = 60000
                adp.SelectCommand.Parameters.AddWithValue("ST_WHERE", pWhereCondition)
                adp.SelectCommand.Parameters.AddWithValue("pREPTILE", pRepTitle)
                adp.SelectCommand.Parameters.AddWithValue("pREPPERIOD", pRepPeriod)
                adp.Fill(meddtable)
            End Using
        Catch ex As Exception
            MessageBox.Show("[GetRetailProfitReport]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return meddtable
    End Function

    ''' <summary>
    ''' Returns pending sale order rows. Both the WHERE and HAVING fragments are built by the
    ''' caller.
    ''' </summary>
    Public Function GetSOrderPendingList(ByVal myCONN As MySqlConnection, ByVal pWhereCondition As String, ByVal pHaving As String, ByVal pPeriod As String) As DataTable
        Dim meddtable As DataTable = New DataTable("SOPENDLST")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("SORDR_PENDING", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = 60000
                adp.SelectCommand.Parameters.AddWithValue("ST_WHERE", pWhereCondition)
                adp.SelectCommand.Parameters.AddWithValue("ST_HAVING", pHaving)
                adp.SelectCommand.Parameters.AddWithValue("ST_PERIOD", pPeriod)
                adp.Fill(meddtable)
            End Using
        Catch ex As Exception
            MessageBox.Show("[GetSOrderPendingList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return meddtable
    End Function

    ''' <summary>
    ''' Returns AG_PAY_VHER rows for a parent bill id and voucher id, using the connection's
    ''' timeout.
    ''' </summary>
    Public Function GetAgPayVher(ByVal myCONN As MySqlConnection, ByVal parantbillid As Integer, ByVal vhid As Integer) As DataTable
        Dim meddtable As DataTable = New DataTable("AGPAYVHER")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("AG_PAY_VHER", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("ST_PRMRYBID", parantbillid)
                adp.SelectCommand.Parameters.AddWithValue("ST_VHID", vhid)
                adp.Fill(meddtable)
            End Using
        Catch ex As Exception
            MessageBox.Show("[GetAgPayVher]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return meddtable
    End Function

    ''' <summary>
    ''' Takes the same inputs as GetAgPayVher but calls AG_PAY_VH_SINLE_SIDE with a fixed timeout.
    ''' Both results use the table name AGPAYVHER.
    ''' </summary>
    Public Function GetAgPayVherSingleSide(ByVal myCONN As MySqlConnection, ByVal parantbillid As Integer, ByVal vhid As Integer) As DataTable
        Dim meddtable As DataTable = New DataTable("AGPAYVHER")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("AG_PAY_VH_SINLE_SIDE", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = 60000
                adp.SelectCommand.Parameters.AddWithValue("ST_PRMRYBID", parantbillid)
                adp.SelectCommand.Parameters.AddWithValue("ST_VHID", vhid)
                adp.Fill(meddtable)
            End Using
        Catch ex As Exception
            MessageBox.Show("[GetAgPayVherSingleSide]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return meddtable
    End Function

    ''' <summary>
    ''' Returns JOBPENDING rows. The message on failure carries the tag "[GetPendingList]".
    ''' </summary>
    Public Function GetJobPendingList(ByVal myCONN As MySqlConnection, ByVal pWhereCondition As String, ByVal pPeriod As String) As DataTable
        Dim meddtable As DataTable = New DataTable("JOBPDNG")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("JOBPENDING", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("ST_WHERE", pWhereCondition)
                adp.SelectCommand.Parameters.AddWithValue("ST_PERIOD", pPeriod)
                adp.Fill(meddtable)
            End Using
        Catch ex As Exception
            MessageBox.Show("[GetPendingList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return meddtable
    End Function

    ''' <summary>
    ''' Loads every barcode row for one bill, adding the item's HSN code and the company name and
    ''' short name. A missing master row gives a single space in place of those names. BARCODETYPE
    ''' then chooses which layout folder the XML goes to.
    ''' </summary>
    Public Sub GetRetailerBarCodeData(ByRef pdSet As DataSet, myCONN As MySqlConnection, ByVal pbillid As Integer, ByVal BARCODETYPE As BARCODE)
        Dim ddtable As DataTable = New DataTable("BARCODES")
        Dim g_SQLSTR As String = ""
        Try

            ' Every column of barcodes comes back, so the set of columns the report sees changes
            ' whenever the barcodes table does.
            g_SQLSTR = "select barcodes.*,ifnull(itemmaster.hsncode,space(1)) as hsncode,ifnull(companymaster.coname,space(1)) as company,ifnull(companymaster.coshtname,space(1)) as coshrt from barcodes left join itemmaster on (barcodes.itemid=itemmaster.trnasid) left join companymaster on (barcodes.companyid=companymaster.trnasid) where billtransid=" & pbillid & ";"

            Using adp As MySqlDataAdapter = New MySqlDataAdapter(g_SQLSTR, myCONN)
                adp.Fill(ddtable)
            End Using
            pdSet.Tables.Add(ddtable)
            ' Only the three BARCODE members are handled. The table is added to pdSet before the
            ' choice is made.
            Select Case BARCODETYPE
                Case BARCODE.NORMAL
                    pdSet.WriteXml(_INV_XML_PATH & "Barcodes\Barcodes.xml")
                Case BARCODE.ITEMCODEBASE
                    pdSet.WriteXml(_INV_XML_PATH & "ItmCdBarCd\ItmCdBarCd.xml")
                Case BARCODE.DESIGNBASE
                    pdSet.WriteXml(_INV_XML_PATH & "DesgBarCd\DesgBarCd.xml")
            End Select
        Catch ex As Exception
            MessageBox.Show("[GetRetailerBarCodeData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Members take the default values 0, 1 and 2, and each selects one barcode XML folder in
    ''' GetRetailerBarCodeData.
    ''' </summary>
    Public Enum BARCODE As Integer
        NORMAL
        ITEMCODEBASE
        DESIGNBASE
    End Enum

    ''' <summary>
    ''' Used here only as the type of a GetProductStockData parameter. The method does not read that
    ''' parameter.
    ''' </summary>
    Public Enum PROVALUEMETHOD As Integer
        AVERAGERATE
        MARKETVALUE
    End Enum

    ''' <summary>
    ''' Returns stock per stock-flagged item: opening, inward, outward, balance, average rate and
    ''' stock value. StockOnQty chooses whether the figures are in metres or in pieces. pItemCodes
    ''' and pCompanyids are comma lists inserted into IN (...). An empty list means no filter, and
    ''' each list is applied to both the inward and the outward side.
    ''' </summary>
    Public Function GetProductStockData(ByVal myCONN As MySqlConnection, ByVal pPROVALUEMETHOD As PROVALUEMETHOD, ByVal pItemCodes As String, pCompanyids As String, ByVal StockOnQty As Boolean) As DataTable
        Dim meddtable As DataTable = New DataTable
        Dim g_SQLSTR As String = ""
        Dim btm As String = ""
        Dim nsum As String = ""
        Dim StockName As String = ""
        Try
            ' The three names chosen here are substituted into the SQL below. The opening stock
            ' column, the outward sum and the inward sum must all use the same unit.
            If StockOnQty = True Then
                StockName = "`OpMeters`"
                btm = "`SQTY`"
                nsum = "`PQTY`"
            Else
                StockName = "`OpPieces`"
                btm = "`SPCS`"
                nsum = "`PPCS`"
            End If

            ' Rows with MENU_TYPE 101 to 199 feed INWARD, and rows with MENU_TYPE 201 to 299 feed
            ' OUTWARD through the SALES subquery. BALNCE is opening plus inward minus outward.
            ' AVGRATE is the sum of RATE divided by the row count, rounded to 3 decimals. For
            ' example, an opening of 10, inward of 50 and outward of 20 give a balance of 40, and
            ' rates of 100 and 110 give an average rate of 105.000 and a STOK_VAL of 4200.
            g_SQLSTR = "Select DISTINCT itemmaster.`ITEMNAME` as PRODUCT, itemmaster.GPNAME AS ITEM_GROUP, IFNULL(itemopeningmst." & StockName & ",0) AS OP_PCS, SUM(btrans." & nsum & ") AS INWARD,IFNULL(SALES.OUTWARD,0) AS OUTWARD," & _
            "((IFNULL(itemopeningmst." & StockName & ",0)+SUM(btrans." & nsum & "))-IFNULL(SALES.OUTWARD,0)) AS BALNCE, CAST(ROUND((SUM(btrans.`RATE`)/COUNT(itemmaster.`TRNASID`)),3) AS DECIMAL(13,3)) AS AVGRATE, " & _
            "(((IFNULL(itemopeningmst." & StockName & ",0)+SUM(btrans." & nsum & "))-IFNULL(SALES.OUTWARD,0))*CAST(ROUND((SUM(btrans.`RATE`)/COUNT(itemmaster.`TRNASID`)),3) AS DECIMAL(13,3))) AS STOK_VAL from btrans " & _
           "INNER JOIN itemmaster on (btrans.`ITEMCODE`=itemmaster.`TRNASID`) " & _
           "LEFT  JOIN itemopeningmst ON (itemmaster.TrnasID = itemopeningmst.`ItemId`) AND (btrans.`COMPANYID`=itemopeningmst.`CompanyId`) " & _
           "LEFT  JOIN ( select btrans.`ITEMCODE` AS ITEMID, SUM(btrans." & btm & ") AS OUTWARD from btrans left join itemmaster on (btrans.ITEMCODE=itemmaster.TRNASID) where  (btrans.`MENU_TYPE` BETWEEN 201 AND 299) " & _
                IIf(pItemCodes.Trim.Length = 0, "", " and btrans.`ITEMCODE` in (" & pItemCodes & ")") & IIf(pCompanyids.Trim.Length = 0, "", " and (btrans.`COMPANYID` IN (" & pCompanyids & ")) ") & "GROUP BY btrans.`ITEMCODE` ) SALES ON (SALES.ITEMID=btrans.ITEMCODE) " & _
           "where (itemmaster.STOCK='1') and (btrans.`MENU_TYPE` BETWEEN 101 AND 199) " & _
            IIf(pItemCodes.Trim.Length = 0, "", " and btrans.`ITEMCODE` in (" & pItemCodes & ")") & IIf(pCompanyids.Trim.Length = 0, "", " and (btrans.`COMPANYID` IN (" & pCompanyids & ")) ") & "GROUP BY itemmaster.`TRNASID`;"

            ' No command timeout is set, so the adapter's default applies. The returned table has
            ' no name.
            Using adp As MySqlDataAdapter = New MySqlDataAdapter(g_SQLSTR, myCONN)
                adp.Fill(meddtable)
            End Using
        Catch ex As Exception
            MessageBox.Show("[GetProductStockData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return meddtable
    End Function

    ''' <summary>
    ''' Loads a grey purchase bill as GREYPBIL and writes GREYPBIL\GREYPBIL.xml with its schema.
    ''' </summary>
    Public Sub GetGreyPurchaseBill(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal AmountInWords As String, myCONN As MySqlConnection)
        Dim billdtable As DataTable = New DataTable("GREYPBIL")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("GREYPBILL", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp.SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                adp.SelectCommand.Parameters.AddWithValue("pAMTWORDS", AmountInWords)
                adp.Fill(billdtable)
            End Using
            pdSet.Tables.Add(billdtable)
            pdSet.WriteXml(_INV_XML_PATH & "GREYPBIL\GREYPBIL.xml", XmlWriteMode.WriteSchema)
        Catch ex As Exception
            MessageBox.Show("[GetGreyPurchaseBill]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Calls the same INVOICE and INVOICE_ADDLESS procedures as the sales invoice but names the
    ''' tables GPDATA and GPALDATA. The report for GREYPRETURN\GREYPRETURN.xml binds to those names.
    ''' </summary>
    Public Sub GreyPurchaseReturnData(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal AmountInWords As String, ByVal ChallanNos As String, myCONN As MySqlConnection)
        Dim billdtable As DataTable = New DataTable("GPDATA")
        Dim adlsdtable As DataTable = New DataTable("GPALDATA")
        ' Only created here. No query fills it and it is never added to pdSet.
        Dim takadtable As DataTable = New DataTable("GPTAKADATA")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("INVOICE", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp.SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                adp.SelectCommand.Parameters.AddWithValue("pAMTWORDS", AmountInWords)
                adp.SelectCommand.Parameters.AddWithValue("pCHALNNOS", ChallanNos)
                adp.Fill(billdtable)
            End Using
            Using adp1 As MySqlDataAdapter = New MySqlDataAdapter("INVOICE_ADDLESS", myCONN)
                adp1.SelectCommand.CommandType = CommandType.StoredProcedure
                adp1.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp1.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp1.Fill(adlsdtable)
            End Using

            pdSet.Tables.Add(billdtable)
            pdSet.Tables.Add(adlsdtable)

            pdSet.WriteXml(_INV_XML_PATH & "GREYPRETURN\GREYPRETURN.xml", XmlWriteMode.WriteSchema)

        Catch ex As Exception
            MessageBox.Show("[GreyPurchaseReturnData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a cutting voucher by bill id and prefix as CUTNGVHER and writes it with schema.
    ''' </summary>
    Public Sub GetCuttingVoucherData(ByRef pdSet As DataSet, ByVal invID As Integer, myCONN As MySqlConnection)
        Dim crvdstbl As DataTable = New DataTable("CUTNGVHER")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("CUTTINGVOUCHER", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp.SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                adp.Fill(crvdstbl)
            End Using
            pdSet.Tables.Add(crvdstbl)
            pdSet.WriteXml(_INV_XML_PATH & "CUTNGVHER\CUTNGVHER.xml", XmlWriteMode.WriteSchema)
        Catch ex As Exception
            MessageBox.Show("[GetCuttingVoucherData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a multi-line journal voucher as MLTIJRNLVH. The procedure takes only the bill id, with
    ''' no prefix.
    ''' </summary>
    Public Sub GetMultiJournalVoucherData(ByRef pdSet As DataSet, ByVal invID As Integer, myCONN As MySqlConnection)
        Dim crvdstbl As DataTable = New DataTable("MLTIJRNLVH")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("MLTIJRNLVH", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp.Fill(crvdstbl)
            End Using
            pdSet.Tables.Add(crvdstbl)
            pdSet.WriteXml(_INV_XML_PATH & "MLTIJRNLVH\MLTIJRNLVH.xml", XmlWriteMode.WriteSchema)
        Catch ex As Exception
            MessageBox.Show("[GetMultiJournalVoucherData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Loads a card by bill id, prefix and amount text as PCARD and writes PCARD\PCARD.xml with
    ''' schema.
    ''' </summary>
    Public Sub GetPatientCardData(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal AmountInRupees As String, myCONN As MySqlConnection)
        Dim crvdstbl As DataTable = New DataTable("PCARD")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("PCARD", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp.SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                adp.SelectCommand.Parameters.AddWithValue("pAMTWORDS", AmountInRupees)
                adp.Fill(crvdstbl)
            End Using
            pdSet.Tables.Add(crvdstbl)
            pdSet.WriteXml(_INV_XML_PATH & "PCARD\PCARD.xml", XmlWriteMode.WriteSchema)
        Catch ex As Exception
            MessageBox.Show("[GetPatientCardData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Same call shape as GetPatientCardData but uses the DIAGNOSISSLIP procedure. The table and
    ''' folder are named DIAGNOSIS.
    ''' </summary>
    Public Sub GetDiagnosisData(ByRef pdSet As DataSet, ByVal invID As Integer, ByVal AmountInRupees As String, myCONN As MySqlConnection)
        Dim crvdstbl As DataTable = New DataTable("DIAGNOSIS")
        Try
            Using adp As MySqlDataAdapter = New MySqlDataAdapter("DIAGNOSISSLIP", myCONN)
                adp.SelectCommand.CommandType = CommandType.StoredProcedure
                adp.SelectCommand.CommandTimeout = myCONN.ConnectionTimeout
                adp.SelectCommand.Parameters.AddWithValue("pBILLID", invID)
                adp.SelectCommand.Parameters.AddWithValue("pDBPREFIX", _DBPREFIX)
                adp.SelectCommand.Parameters.AddWithValue("pAMTWORDS", AmountInRupees)
                adp.Fill(crvdstbl)
            End Using
            pdSet.Tables.Add(crvdstbl)
            pdSet.WriteXml(_INV_XML_PATH & "DIAGNOSIS\DIAGNOSIS.xml", XmlWriteMode.WriteSchema)
        Catch ex As Exception
            MessageBox.Show("[GetDiagnosisData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
End Class
