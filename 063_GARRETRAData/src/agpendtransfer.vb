' Moves bills from a chosen date range off the connected database onto a second MySQL server, then
' deletes them locally. ShowMeNow fills the date range from a year string. Read (btn_read) loads
' the matching bill ids into DTBLE_PAID and enables Detach only when some exist. Detach opens the
' second connection, then GetPayData flags related rows in five tables with DETACH_FLG='1'.
' DetachData copies ACCOUNTMASTER in full and the flagged rows of the other tables as batched
' multi-row INSERTs, and Fianalize deletes the flagged rows from the primary. Each stage runs only
' if the one before returned True, and PACKET_QRY/PACKET_COUNT carry batched SQL text between
' methods.
#Region "Imports..."
Imports MySql.Data.MySqlClient
#End Region

Public Class agpendtransfer

#Region "Variable Declaration..."
    'OBJECT VARAIABLES
    Private Servives As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Primary connection, opened in the constructor and kept open until CloseMe. All reads, flag
    ''' updates and final deletes run on it.
    ''' </summary>
    Private CONN As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Second server connection. It stays Nothing until the first SetSlaveServer call and is
    ''' replaced on every Detach click. Only the DELETE and INSERT statements of DetachData target
    ''' it.
    ''' </summary>
    Private CONN_SLAVE As MySql.Data.MySqlClient.MySqlConnection = Nothing
    ''' <summary>
    ''' Single BILL_ID column filled by ReadData and walked by GetPayData. Detach stays disabled
    ''' until ReadData has filled it with at least one row.
    ''' </summary>
    Private DTBLE_PAID As DataTable
    ''' <summary>
    ''' Rows of SHOW FULL COLUMNS for the table GetInsertQry loaded last. The INSERT column list is
    ''' built from these rows, and ConvertType reads each column's type from them.
    ''' </summary>
    Private DTBLE_SCHEMA As DataTable
    Private dbConnBuildr As System.Data.Common.DbConnectionStringBuilder
    'STRING VARIABLE
    Private PACKET_QRY As String
    ''' <summary>
    ''' Number of statements (flagging) or rows (copying) currently in PACKET_QRY. Reaching 400
    ''' triggers a flush.
    ''' </summary>
    Private PACKET_COUNT As Integer
    ''' <summary>
    ''' Set when a flush inside SetDetachFlag fails, since that Sub has no return value. GetPayData
    ''' turns it into a False result.
    ''' </summary>
    Private PACKET_FAILED As Boolean = False
#End Region

#Region "New..."
    ''' <summary>
    ''' The database name goes to the Fetch object, whose connection string opens CONN right away,
    ''' so a failed open throws out of the constructor.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        'INITIALIZE VARIABLES
        PACKET_QRY = ""
        PACKET_COUNT = 0
        'INITIALIZE OBJECTS
        DTBLE_PAID = New DataTable
        DTBLE_SCHEMA = New DataTable
        'CONSTRUCTORS
        Servives = New RaldaDor.Services.Fetch(databasename)
        CONN = New MySqlConnection(Servives.GetConnectionString)
        CONN.Open()
    End Sub

#End Region

#Region "Functions / Subs..."
    ''' <summary>
    ''' The year string must contain a dash, e.g. "2019-2020" gives 01/04/2019 to 31/03/2020.
    ''' Without a dash, Split(...)(1) throws. Detach starts disabled so Read must succeed first.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parent As Form, ByVal pacyear As String)
        'FORM SETUP
        Me.Text = "Detach Data"
        ShowProcess(False, "")
        mtxt_frmdt.Text = "01/04/" & pacyear.Split("-"c)(0)
        mtxt_todt.Text = "31/03/" & pacyear.Split("-"c)(1)
        btn_Detach.Enabled = False
        lbl_bills.Text = ""
        'SHOW THE FORM
        Me.ShowDialog(parent)
    End Sub

    ''' <summary>
    ''' Builds the second connection from the host and port text boxes, but takes the user, password
    ''' and database name from the primary's Fetch object, so the second server must accept those.
    ''' Val turns a non-numeric port into 0. Pooling is off and the timeout is 300 seconds. Any
    ''' previous second connection is closed before being replaced. Returns False and shows the
    ''' error on failure.
    ''' </summary>
    Private Function SetSlaveServer() As Boolean
        Dim FuncResult As Boolean = False
        Try
            Me.Cursor = Cursors.WaitCursor
            dbConnBuildr = New System.Data.Common.DbConnectionStringBuilder
            With dbConnBuildr
                .Add("server", txt_host.Text)
                .Add("user", Servives.GetUser)
                .Add("password", Servives.Password)
                .Add("port", Val(txt_port.Text))
                .Add("database", Servives.GetConnectedDatabaseName)
                .Add("Pooling", False)
                .Add("connection timeout", 300)
            End With
            If Not IsNothing(CONN_SLAVE) Then
                If CONN_SLAVE.State <> ConnectionState.Closed Then CONN_SLAVE.Close()
            End If
            CONN_SLAVE = New MySql.Data.MySqlClient.MySqlConnection(dbConnBuildr.ConnectionString)
            CONN_SLAVE.Open()
            FuncResult = True
        Catch ex As Exception
            FuncResult = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetSlaveServer]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return FuncResult
    End Function

    ''' <summary>
    ''' Any error while disposing is swallowed. The Finally block still closes both connections, and
    ''' the second connection only if it was ever created.
    ''' </summary>
    Private Sub CloseMe()
        Try
            DTBLE_PAID.Dispose()
            DTBLE_SCHEMA.Dispose()
            Servives.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            'CLOSE CONNECTION TO PRIMARY SERVER
            If CONN.State <> ConnectionState.Closed Then CONN.Close()
            'CLOSE CONNECTION TO SECONDARY SERVER 
            If Not IsNothing(CONN_SLAVE) Then
                If CONN_SLAVE.State <> ConnectionState.Closed Then CONN_SLAVE.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Also resets the progress bar to 0, so each stage counts from zero. DoEvents repaints the
    ''' label before long work starts.
    ''' </summary>
    Private Sub ShowProcess(ByVal mShow As Boolean, Optional ByVal pText As String = "")
        Try
            lbl_pro.Visible = mShow
            probar.Visible = mShow
            lbl_pro.Text = pText
            probar.Value = 0
            Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ShowProcess]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when at least one bill id was found, and that result decides whether
    ''' Detach is enabled.
    ''' </summary>
    Private Function ReadData() As Boolean
        Dim FuncResult As Boolean = False
        Dim q As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            'GET BILL IDS 
            q = "SELECT DISTINCT CAST(recdtrn_trans_ag.`Broker` AS UNSIGNED) AS BILL_ID FROM billmaster " & _
                "INNER JOIN `recdtrn_trans_ag` ON ((`billmaster`.TrnasID = CAST(recdtrn_trans_ag.`Broker` AS UNSIGNED)) AND " & _
                "(CreatedOn BETWEEN '" & Date.Parse(mtxt_frmdt.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(mtxt_todt.Text).ToString("yyyy/MM/dd") & "') AND " & _
                "(billmaster.`Upd` LIKE '1')) ORDER BY BILL_ID;"
            ' Reset drops both rows and columns, so a repeated Read never mixes in ids from an
            ' earlier date range.
            DTBLE_PAID.Reset()
            Using adapter As New MySqlDataAdapter(q, CONN)
                adapter.Fill(DTBLE_PAID)
            End Using
            If DTBLE_PAID.Rows.Count > 0 Then
                lbl_bills.Text = "Total Paid Primary Bills: " & DTBLE_PAID.Rows.Count.ToString
                FuncResult = True
            Else
                lbl_bills.Text = "There are no Paid Bills"
            End If
        Catch ex As Exception
            FuncResult = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ReadData]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return FuncResult
    End Function

    ''' <summary>
    ''' Resets the batch state, then lets SetDetachFlag append flag updates per bill, flushing every
    ''' 400 or so statements. Whatever is left after the loop is sent in one call. An empty
    ''' remainder counts as success, but any failed intermediate flush (PACKET_FAILED) forces False.
    ''' </summary>
    Private Function GetPayData() As Boolean
        Dim FuncResult As Boolean = False
        Dim q As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Preparing...")
            probar.Maximum = DTBLE_PAID.Rows.Count
            PACKET_QRY = ""
            PACKET_COUNT = 0
            PACKET_FAILED = False
            For Each Dr As DataRow In DTBLE_PAID.Rows
                ' SetDetachFlag takes an Integer, so the unsigned BILL_ID value is converted
                ' implicitly here.
                SetDetachFlag(Dr("BILL_ID"))
                probar.Value += 1
                lbl_pro.Text = "Seeking detachable records  [ " & probar.Value.ToString & " / " & probar.Maximum.ToString & " ]"
                Application.DoEvents()
            Next
            'EXECUTE THE DATA IF THERE IS ANY DETACHABLE DATA
            If PACKET_QRY.Trim.Length > 0 Then
                FuncResult = Servives.ExecuteQuery(PACKET_QRY, True, CONN)
            Else
                FuncResult = True
            End If
            If PACKET_FAILED Then FuncResult = False
        Catch ex As Exception
            FuncResult = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ReadData]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return FuncResult
    End Function


    ''' <summary>
    ''' Finds every recdtrn_trans_ag row whose Broker matches the bill id. A TypeID 0 row flags the
    ''' bill in billmaster and btrans, its garretra_agency rows with MenuType 10001, and itself (4
    ''' statements). Any other TypeID flags itself and the garretra_agency rows with the same slipid
    ''' and bcd (2 statements), and records its SlipID. Example: two type-1 rows sharing SlipID 7
    ''' give 2+2 statements plus one recdtrn_ag update, so 5.
    ''' </summary>
    Private Sub SetDetachFlag(ByVal billid As Integer)
        Dim Agtbl As New DataTable
        Dim strQry As String = ""
        Dim SlipID As Integer = 0
        Dim MyAd As ArrayList = New ArrayList
        Try
            strQry = "SELECT * FROM recdtrn_trans_ag WHERE (recdtrn_trans_ag.`Broker` like '" & billid.ToString & "');"
            Using adapter As New MySqlDataAdapter(strQry, CONN)
                adapter.Fill(Agtbl)
            End Using
            If Agtbl.Rows.Count > 0 Then
                For Each AgRec As DataRow In Agtbl.Rows
                    Dim TypeID As Object = AgRec("TypeID")
                    Select Case TypeID
                        Case 0
                            'PREPARE UPDATE QUERY FOR BILLMASTER TABLE
                            PACKET_QRY &= "UPDATE billmaster SET DETACH_FLG='1' WHERE (TrnasID=" & AgRec("BillID").ToString & ");"
                            PACKET_COUNT += 1
                            'PREPARE UPDATE QUERY FOR AG RELATED TRANSACTION DETAILS 
                            PACKET_QRY &= "UPDATE btrans SET DETACH_FLG='1' WHERE (BILLTRANSID=" & AgRec("BillID").ToString & ");"
                            PACKET_COUNT += 1
                            PACKET_QRY &= "UPDATE garretra_agency SET DETACH_FLG='1' WHERE (BillID=" & AgRec("BillID").ToString & ") AND (MenuType=10001);"
                            PACKET_COUNT += 1
                            'PREPARE UPDATE QUERY FOR BROKER TRANSACTION TABLE
                            PACKET_QRY &= "UPDATE recdtrn_trans_ag SET DETACH_FLG='1' WHERE (TrnasID=" & AgRec("TrnasID").ToString & ");"
                            PACKET_COUNT += 1
                        Case Else
                            SlipID = AgRec("SlipID")
                            'PREPARE UPDATE QUERY FOR BROKER TRANSACTION TABLE
                            PACKET_QRY &= "UPDATE recdtrn_trans_ag SET DETACH_FLG='1' WHERE (TrnasID=" & AgRec("TrnasID").ToString & ");"
                            PACKET_COUNT += 1
                            PACKET_QRY &= "UPDATE garretra_agency SET DETACH_FLG='1' WHERE (slipid=" & SlipID.ToString & ") AND (bcd=" & AgRec("TrnasID").ToString & ");"
                            PACKET_COUNT += 1
                            'ADD SLIPID INTO ARRAY LIST 
                            If Not MyAd.Contains(SlipID) Then MyAd.Add(SlipID)
                    End Select
                Next
                'UPDATE AG RECEIPT DETACH FLAG
                For d1 As Integer = 0 To MyAd.Count - 1
                    PACKET_QRY &= "UPDATE recdtrn_ag SET DETACH_FLG='1' WHERE (TrnasID=" & MyAd(d1).ToString & ");"
                    PACKET_COUNT += 1
                Next
            End If
            'EXECUTE QUERY
            If PACKET_COUNT >= 400 Then
                If Not Servives.ExecuteQuery(PACKET_QRY, True, CONN) Then PACKET_FAILED = True
                PACKET_COUNT = 0
                PACKET_QRY = ""
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetDetachFlag]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            Agtbl.Dispose()
        End Try
    End Sub


    Private Function StartDetach() As Boolean
        Dim FuncResult As Boolean = False
        Dim q As String = ""
        Dim DtblePaid As New DataTable
        Try
            ShowProcess(True, "Preparing...")
            q = "SELECT * FROM BILLMASTER WHERE (DETACH_FLG LIKE '1');"
            probar.Maximum = DTBLE_PAID.Rows.Count
            For Each rw As DataRow In DTBLE_PAID.Rows
                SetDetachFlag(rw("BILL_ID"))
                probar.Value += 1
                lbl_pro.Text = "Seeking detachable records  [ " & probar.Value.ToString & " / " & probar.Maximum.ToString & " ]"
                Application.DoEvents()
            Next
            'EXECUTE THE DATA IF THERE IS ANY DETACHABLE DATA
            If PACKET_QRY.Trim.Length > 0 Then Servives.ExecuteQuery(PACKET_QRY, True, CONN)
        Catch ex As Exception
            FuncResult = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [StartDetach]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            DtblePaid.Dispose()
        End Try
        Return FuncResult
    End Function

    ''' <summary>
    ''' With pMasterTable True, every row of the second server's copy of the table is deleted first
    ''' and the whole local table is copied. Otherwise only local rows with DETACH_FLG '1' are
    ''' appended. Returns False when the schema could not be read. An empty source counts as
    ''' success.
    ''' </summary>
    Private Function DetachData(ByVal pTable As String, ByVal pMasterTable As Boolean) As Boolean
        Dim FuncResult As Boolean = False
        Dim q As String = ""
        Dim DtblePaid As New DataTable
        ' Runs before any row is read, which is required because it refreshes DTBLE_SCHEMA, and
        ' ConvertType depends on that for this table.
        Dim insrt_qry As String = GetInsertQry(pTable)
        Try
            ShowProcess(True, "Reading...")
            PACKET_QRY = ""
            PACKET_COUNT = 0
            If insrt_qry.Trim.Length > 0 Then
                If pMasterTable = False Then
                    q = "SELECT * FROM " & pTable & " WHERE (DETACH_FLG LIKE '1');"
                Else
                    q = "SELECT * FROM " & pTable & ";"
                    'DELETE EXISTING DATA FROM ACCOUNT TABLE OF REMOTE TABLE
                    If Not Servives.ExecuteQuery("DELETE FROM " & pTable & ";", True, CONN_SLAVE) Then Exit Function
                End If
                Using adapter As New MySqlDataAdapter(q, CONN)
                    adapter.Fill(DtblePaid)
                End Using
                If DtblePaid.Rows.Count > 0 Then
                    probar.Maximum = DtblePaid.Rows.Count
                    q = "" 'INITIALIZE VARIABLE
                    ' Each row becomes a parenthesised value list, and lists are joined with
                    ' "),"+CR. The 400th row closes the batch with ";", gets the INSERT header
                    ' prepended and is sent. Example: 950 rows go out as 400, 400 and a final 150.
                    For Each dr As DataRow In DtblePaid.Rows
                        PACKET_COUNT += 1
                        For Each dc As DataColumn In DtblePaid.Columns
                            q &= ConvertType(dc.ColumnName, dr(dc)) & ","
                        Next
                        ' Drops the trailing comma after the last column value. A row with no
                        ' columns stays empty.
                        If q.Contains(",") Then q = Mid(q, 1, q.Length - 1)
                        If PACKET_COUNT >= 400 Then
                            PACKET_QRY &= "(" & q & ");"
                            PACKET_QRY = insrt_qry & PACKET_QRY
                            FuncResult = Servives.ExecuteQuery(PACKET_QRY, True, CONN_SLAVE)
                            PACKET_QRY = ""
                            PACKET_COUNT = 0
                            ' Stops at the first failed batch. The False result then halts the
                            ' chain in btn_Detach_Click before any local delete.
                            If Not FuncResult Then Exit For
                        Else
                            PACKET_QRY &= "(" & q & ")," & Chr(13)
                        End If
                        q = "" 'INITIALIZE VARIABLE
                        probar.Value += 1
                        lbl_pro.Text = "Detaching records from " & pTable.ToUpper & "  [ " & probar.Value.ToString & " / " & probar.Maximum.ToString & " ]"
                        Application.DoEvents()
                    Next
                    If PACKET_QRY.Trim.Length > 0 Then
                        ' Trim removes the final CR, so Trim.Length points at the last comma.
                        ' Example: "(1,'a'),"+CR trims to length 8, and char 8 is ",", so the
                        ' first 7 chars plus ";" give "(1,'a');".
                        If Mid(PACKET_QRY, PACKET_QRY.Trim.Length, 1) = "," Then PACKET_QRY = Mid(PACKET_QRY, 1, PACKET_QRY.Trim.Length - 1) + ";"
                        'INSER THE PACKET QUERY INTO SLAVE SERVER DB TABLE/OLD DB SERVER
                        PACKET_QRY = insrt_qry & PACKET_QRY
                        ' When the row count is an exact multiple of 400, PACKET_QRY is empty here
                        ' and FuncResult keeps the last batch's result.
                        FuncResult = Servives.ExecuteQuery(PACKET_QRY, True, CONN_SLAVE)
                    End If
                Else
                    FuncResult = True
                End If
            End If
        Catch ex As Exception
            FuncResult = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [DetachData]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            DtblePaid.Dispose()
        End Try
        Return FuncResult
    End Function

    ''' <summary>
    ''' Formats one value as SQL text by looking up the column's type in DTBLE_SCHEMA. A column
    ''' missing from the schema yields an empty string. A conversion error also yields an empty
    ''' string after a message, which leaves an empty slot in the VALUES list.
    ''' </summary>
    Private Function ConvertType(ByVal pColumnName As String, ByVal pValue As Object) As String
        Dim FuncResult As String = ""
        Dim dRows() As DataRow
        Try
            'FIND COLUMN AND CONVERT ACCORDING TO THE DATA TYPE
            dRows = DTBLE_SCHEMA.Select("field='" & pColumnName & "'")
            For n As Integer = 0 To dRows.Length - 1
                ' Only the first three letters of the type decide the format, e.g. "int(11)" gives
                ' INT, "datetime" gives DAT and "tinyint(1)" gives TIN. Other types such as
                ' varchar or decimal fall to Case Else and are quoted.
                Select Case Mid(dRows(n)("type").ToString.ToUpper, 1, 3)
                    Case "DOU", "INT"
                        ' Null numbers become 0, and numbers are written unquoted.
                        If IsDBNull(pValue) Then pValue = 0
                        FuncResult = pValue
                    Case "DAT"
                        If IsDBNull(pValue) Then
                            FuncResult = "NULL"
                        ElseIf dRows(n)("type").ToString.ToUpper.StartsWith("DATETIME") Then
                            FuncResult = "'" & Date.Parse(pValue.ToString).ToString("yyyy/MM/dd HH:mm:ss") & "'"
                        Else
                            FuncResult = "'" & Date.Parse(pValue.ToString).ToString("yyyy/MM/dd") & "'"
                        End If
                    Case "TIN"
                        If IsDBNull(pValue) Then
                            pValue = "0"
                            FuncResult = "'0'"
                        Else
                            ' The late-bound comparison with False treats 0 as false, so any
                            ' non-zero value, e.g. 5, is copied as '1'.
                            If pValue = False Then FuncResult = "'0'" Else FuncResult = "'1'"
                        End If
                    Case Else
                        If IsDBNull(pValue) Then pValue = ""
                        ' Single quotes become spaces and backslashes become slashes, so O'Neil is
                        ' stored as 'O Neil'. Nulls become the empty string ''.
                        FuncResult = "'" & pValue.ToString.Replace("'", " ").Replace("\", "/") & "'"
                End Select
            Next
        Catch ex As Exception
            FuncResult = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ConvertType]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            dRows = Nothing
        End Try
        Return FuncResult
    End Function

    ''' <summary>
    ''' Returns e.g. "INSERT INTO btrans (a,b,c) VALUES " with the columns in the order SHOW FULL
    ''' COLUMNS lists them. That order matches the SELECT * column order DetachData uses for the
    ''' values. Returns "" on error, which makes DetachData skip the table.
    ''' </summary>
    Private Function GetInsertQry(ByVal pTable As String) As String
        Dim FuncResult As String = ""
        Dim q As String = "SHOW FULL COLUMNS FROM " & pTable & ";"
        Try
            'GET TABLE SCHEMA
            DTBLE_SCHEMA.Reset()
            Using adapter As New MySqlDataAdapter(q, CONN)
                adapter.Fill(DTBLE_SCHEMA)
            End Using
            'PREPARE INSERT QUERY
            For Each rw As DataRow In DTBLE_SCHEMA.Rows
                FuncResult = FuncResult + rw("field") + ","
            Next
            If FuncResult.Contains(",") Then FuncResult = Mid(FuncResult, 1, FuncResult.Length - 1)
            FuncResult = "INSERT INTO " & pTable & " (" & FuncResult & ") VALUES "
        Catch ex As Exception
            FuncResult = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetInsertQry]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        Return FuncResult
    End Function

    ''' <summary>
    ''' Deletes flagged rows from the primary, one table per step. Each delete runs only if the one
    ''' before succeeded, so a failure leaves the later tables' rows flagged but in place. The
    ''' Finally block hides the progress bar whatever the outcome.
    ''' </summary>
    Private Function Fianalize() As Boolean
        Dim FuncResult As Boolean = False
        Dim q As String = ""
        Try
            ShowProcess(True, "Finalizing...")
            probar.Maximum = 5
            q = "DELETE FROM billmaster WHERE (DETACH_FLG='1');"
            If Servives.ExecuteQuery(q, True, CONN) Then
                probar.Value += 1
                lbl_pro.Text = "Finalizing  [ " & probar.Value.ToString & " / " & probar.Maximum.ToString & " ]"
                Application.DoEvents()
                q = "DELETE FROM btrans WHERE (DETACH_FLG='1');"
                If Servives.ExecuteQuery(q, True, CONN) Then
                    probar.Value += 1
                    lbl_pro.Text = "Finalizing  [ " & probar.Value.ToString & " / " & probar.Maximum.ToString & " ]"
                    Application.DoEvents()
                    q = "DELETE FROM recdtrn_ag WHERE (DETACH_FLG='1');"
                    If Servives.ExecuteQuery(q, True, CONN) Then
                        probar.Value += 1
                        lbl_pro.Text = "Finalizing  [ " & probar.Value.ToString & " / " & probar.Maximum.ToString & " ]"
                        Application.DoEvents()
                        q = "DELETE FROM recdtrn_trans_ag WHERE (DETACH_FLG='1');"
                        If Servives.ExecuteQuery(q, True, CONN) Then
                            probar.Value += 1
                            lbl_pro.Text = "Finalizing  [ " & probar.Value.ToString & " / " & probar.Maximum.ToString & " ]"
                            Application.DoEvents()
                            q = "DELETE FROM garretra_agency WHERE (DETACH_FLG='1');"
                            If Servives.ExecuteQuery(q, True, CONN) Then
                                probar.Value += 1
                                lbl_pro.Text = "Finalizing  [ " & probar.Value.ToString & " / " & probar.Maximum.ToString & " ]"
                                Application.DoEvents()
                                FuncResult = True
                            End If
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            FuncResult = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetInsertQry]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ShowProcess(False, "")
        End Try
        Return FuncResult
    End Function
#End Region

#Region "Events..."
    ''' <summary>
    ''' Marks the focused button in red, and the Leave handler below restores black.
    ''' </summary>
    Private Sub btn_read_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Detach.Enter, btn_read.Enter, btn_Close.Enter
        CType(sender, Button).ForeColor = Color.Red
    End Sub

    Private Sub btn_read_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_Detach.Leave, btn_read.Leave, btn_Close.Leave
        CType(sender, Button).ForeColor = Color.Black
    End Sub

    Private Sub mtxt_frmdt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mtxt_frmdt.Enter, mtxt_todt.Enter
        ' Puts the caret at the start of the masked date box on entry.
        SendKeys.Send("{HOME}")
    End Sub

    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub

    Private Sub detachform_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F7, F8 and F9 without Ctrl act as the Read, Detach and Close buttons. PerformClick does
        ' nothing on a disabled button, so F8 is ignored until a Read succeeds.
        If Not e.Control And e.KeyCode = Keys.F7 Then btn_read.PerformClick()
        If Not e.Control And e.KeyCode = Keys.F8 Then btn_Detach.PerformClick()
        If Not e.Control And e.KeyCode = Keys.F9 Then btn_Close.PerformClick()
    End Sub

    Private Sub detachform_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Closing the form by any route releases the tables and closes both connections.
        CloseMe()
    End Sub

    Private Sub detachform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub btn_read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_read.Click
        ' Detach is enabled only when ReadData found at least one bill.
        btn_Detach.Enabled = ReadData()
    End Sub

    Private Sub btn_Detach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Detach.Click
        ' Stops before any flagging if the second server cannot be reached.
        If SetSlaveServer() = False Then Exit Sub
        UltraGroupBox3.Enabled = False
        btn_Detach.Enabled = False
        UltraGroupBox1.Enabled = False
        ' ACCOUNTMASTER is replaced in full first, then each table's flagged rows are appended.
        ' The local deletes in Fianalize come last, so any failed copy leaves the primary rows in
        ' place.
        If GetPayData() Then
            If DetachData("ACCOUNTMASTER", True) Then
                If DetachData("BILLMASTER", False) Then
                    If DetachData("btrans", False) Then
                        If DetachData("recdtrn_ag", False) Then
                            If DetachData("recdtrn_trans_ag", False) Then
                                If DetachData("garretra_agency", False) Then
                                    If Fianalize() Then
                                        MessageBox.Show("Detach process has been completed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        CloseMe()
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Controls are re-enabled after both success and failure, so the user can retry.
        UltraGroupBox3.Enabled = True
        btn_Detach.Enabled = True
        UltraGroupBox1.Enabled = True
    End Sub

#End Region


End Class
