' Copies a range of paid bills from the primary MySQL database to a second server that the user
' names, then deletes them from the primary. The Read button loads the distinct paid bill ids
' created between the two dates into DTBLE_PAID. The Detach button opens the second connection and
' marks every related row with DETACH_FLG='1' in batches. It then copies ACCOUNTMASTER in full and
' the marked rows of five tables to the second server as multi-row INSERTs, and finally deletes
' the marked rows from the primary. Each stage runs only if the previous one returned True, and
' PACKET_QRY, PACKET_COUNT and DTBLE_SCHEMA are shared between stages.
Imports System.Data.Common
Imports MySql.Data.MySqlClient

Public Class detachform
    ''' <summary>
    ''' Gives the primary connection string and the user, password and database name that are reused
    ''' for the second server, and runs every batched statement through ExecuteQuery.
    ''' </summary>
    Dim Servives As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Opened in the constructor and kept open while the form lives; all reads, flag updates and
    ''' final deletes go through it.
    ''' </summary>
    Dim CONN As MySqlConnection
    ''' <summary>
    ''' Stays Nothing until SetSlaveServer succeeds, which is why every Close on it is guarded.
    ''' </summary>
    Dim CONN_SLAVE As MySqlConnection = Nothing
    Dim DTBLE_PAID As DataTable
    ''' <summary>
    ''' Holds the SHOW FULL COLUMNS result of the table being copied; GetInsertQry refills it and
    ''' ConvertType reads it, so the two must run for the same table in that order.
    ''' </summary>
    Dim DTBLE_SCHEMA As DataTable
    Dim dbConnBuildr As DbConnectionStringBuilder
    ''' <summary>
    ''' SQL text built up across calls and sent when PACKET_COUNT reaches 400 or the loop ends; each
    ''' stage clears it before it starts.
    ''' </summary>
    Dim PACKET_QRY As String
    Dim PACKET_COUNT As Integer
    ''' <summary>
    ''' Set by SetDetachFlag on any failure and checked only once GetPayData has visited every bill.
    ''' </summary>
    Dim FLAG_FAILED As Boolean
    ''' <summary>
    ''' The primary connection is opened here, so a connection failure throws out of the constructor
    ''' before the form can be shown.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        PACKET_QRY = ""
        PACKET_COUNT = 0
        DTBLE_PAID = New DataTable
        DTBLE_SCHEMA = New DataTable
        Servives = New RaldaDor.Services.Fetch(databasename)
        CONN = New MySqlConnection(Servives.GetConnectionString)
        CONN.Open()
    End Sub
    ''' <summary>
    ''' pacyear is split on "-", so a value "A-B" gives a range from 01/04/A to 31/03/B; a value
    ''' with no dash throws on the second index.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parent As Form, ByVal pacyear As String)
        Me.Text = "Detach Data"
        ShowProcess(False)
        mtxt_frmdt.Text = "01/04/" & pacyear.Split("-")(0)
        mtxt_todt.Text = "31/03/" & pacyear.Split("-")(1)
        btn_Detach.Enabled = False
        lbl_bills.Text = ""
        Me.ShowDialog(parent)
    End Sub
    ''' <summary>
    ''' Targets the host and port typed on the form but reuses the primary's user, password and
    ''' database name, so the second server must hold a database of the same name with the same
    ''' tables. Pooling is off and the timeout is 300 seconds, which suits the large INSERT batches
    ''' sent later.
    ''' </summary>
    Private Function SetSlaveServer() As Boolean
        SetSlaveServer = False
        Try
            Me.Cursor = Cursors.WaitCursor
            dbConnBuildr = New DbConnectionStringBuilder
            With dbConnBuildr
                .Add("server", txt_host.Text)
                .Add("user", Servives.GetUser)
                .Add("password", Servives.Password)
                .Add("port", Val(txt_port.Text))
                .Add("database", Servives.GetConnectedDatabaseName)
                .Add("Pooling", False)
                .Add("connection timeout", 300)
            End With
            ' A connection left open by an earlier Detach attempt is closed before it is replaced.
            If Not IsNothing(CONN_SLAVE) Then If CONN_SLAVE.State <> ConnectionState.Closed Then CONN_SLAVE.Close()
            CONN_SLAVE = New MySqlConnection(dbConnBuildr.ConnectionString)
            CONN_SLAVE.Open()
            SetSlaveServer = True
        Catch ex As Exception
            SetSlaveServer = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetSlaveServer]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Connections are closed in Finally so that they close even if disposing the tables, the
    ''' service or the form throws; that exception is ignored.
    ''' </summary>
    Private Sub CloseMe()
        Try
            DTBLE_PAID.Dispose()
            DTBLE_SCHEMA.Dispose()
            Servives.Dispose()
            Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If CONN.State <> ConnectionState.Closed Then CONN.Close()
            If Not IsNothing(CONN_SLAVE) Then If CONN_SLAVE.State <> ConnectionState.Closed Then CONN_SLAVE.Close()
        End Try
    End Sub
    Private Sub detachform_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    ''' <summary>
    ''' Also resets the bar to 0, so each stage calls it before counting up to its own Maximum.
    ''' </summary>
    Private Sub ShowProcess(ByVal mShow As Boolean, Optional ByVal pText As String = "")
        Try
            lbl_pro.Visible = mShow
            probar.Visible = mShow
            lbl_pro.Text = pText
            probar.Value = 0
            Application.DoEvents()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ShowProcess]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    ''' <summary>
    ''' F7, F8 and F9 without Ctrl act as the Read, Detach and Close buttons.
    ''' </summary>
    Private Sub detachform_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.KeyCode = Keys.F7 Then btn_read.PerformClick()
        If e.Control = False And e.KeyCode = Keys.F8 Then btn_Detach.PerformClick()
        If e.Control = False And e.KeyCode = Keys.F9 Then btn_Close.PerformClick()
    End Sub
    Private Sub detachform_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

    End Sub
    ''' <summary>
    ''' The focused button turns red and goes back to black when focus leaves.
    ''' </summary>
    Private Sub btn_read_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_read.Enter, btn_Detach.Enter, btn_Close.Enter
        DirectCast(sender, Button).ForeColor = Color.Red
    End Sub
    Private Sub btn_read_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_read.Leave, btn_Detach.Leave, btn_Close.Leave
        DirectCast(sender, Button).ForeColor = Color.Black
    End Sub
    Private Sub mtxt_frmdt_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles mtxt_frmdt.Enter, mtxt_todt.Enter
        ' Puts the caret at the start of the masked date so typing fills it from the left.
        SendKeys.Send("{HOME}")
    End Sub
    Private Sub btn_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Close.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns True only when at least one paid bill falls in the range, and btn_read_Click uses
    ''' that to enable Detach. A text that Date.Parse cannot read throws, and the Catch then shows a
    ''' message and returns False.
    ''' </summary>
    Private Function ReadData() As Boolean
        ReadData = False
        Dim sQry As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            'Get Paid Bills
            sQry = "SELECT DISTINCT CAST(recdtrn_trans_ag.`Broker` AS SIGNED) AS BILL_ID " & _
                "FROM billmaster " & _
                "INNER JOIN `recdtrn_trans_ag` ON ((`billmaster`.TrnasID = CAST(recdtrn_trans_ag.`Broker` AS SIGNED)) AND (CreatedOn BETWEEN '" & Date.Parse(mtxt_frmdt.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(mtxt_todt.Text).ToString("yyyy/MM/dd") & "') AND (billmaster.`Upd` LIKE '1')) " & _
                "ORDER BY BILL_ID;"
            ' Reset drops the columns as well as the rows, so a repeated Read starts from an empty
            ' table.
            DTBLE_PAID.Reset()
            Using DA As New MySqlDataAdapter(sQry, CONN)
                DA.Fill(DTBLE_PAID)
            End Using
            If DTBLE_PAID.Rows.Count > 0 Then
                lbl_bills.Text = "Total Paid Primary Bills: " & DTBLE_PAID.Rows.Count.ToString
                ReadData = True
            Else
                lbl_bills.Text = "There are no Paid Bills"
            End If
        Catch ex As Exception
            ReadData = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ReadData]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Walks DTBLE_PAID in order and lets SetDetachFlag add the flag updates for each bill. Full
    ''' 400-statement batches are sent inside that loop, and whatever remains is sent here. An empty
    ''' remainder counts as success, so a run where the last batch filled exactly 400 still returns
    ''' True.
    ''' </summary>
    Private Function GetPayData() As Boolean
        GetPayData = False
        Dim sQry As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            ShowProcess(True, "Preparing...")
            FLAG_FAILED = False
            PACKET_QRY = "" : PACKET_COUNT = 0
            ' One bar step per paid bill.
            probar.Maximum = DTBLE_PAID.Rows.Count
            For Each ROW As DataRow In DTBLE_PAID.Rows
                SetDetachFlag(ROW("BILL_ID"))
                probar.Value += 1
                lbl_pro.Text = "Seeking detachable records  [ " & probar.Value.ToString & " / " & probar.Maximum.ToString & " ]"
                Application.DoEvents()
            Next
            ' Leaves with False while batches already sent stay flagged on the primary.
            If FLAG_FAILED Then Exit Function
            If PACKET_QRY.Trim.Length > 0 Then GetPayData = Servives.ExecuteQuery(PACKET_QRY, True, CONN) Else GetPayData = True
        Catch ex As Exception
            GetPayData = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ReadData]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
    Private Sub SetDetachFlag(ByVal billid As Integer)
        Dim sQry As String = ""
        Dim DTBLE As New DataTable
        Dim SID As Integer = 0
        Dim SID_ARRAY As New ArrayList
        Try

            'Get Transactions for the BILLID...
            sQry = "SELECT * FROM recdtrn_trans_ag WHERE (recdtrn_trans_ag.`Broker` like '" & billid.ToString & "');"
            ' Broker is matched as text against the bill id, the same column ReadData casts to a
            ' number to build the list.
            Using DA As New MySqlDataAdapter(sQry, CONN)
                DA.Fill(DTBLE)
            End Using
            If DTBLE.Rows.Count > 0 Then
                'There are Slips / Amendments...
                For Each ROW As DataRow In DTBLE.Rows
                    ' A TypeID of 0 is the bill's own transaction, so the bill is flagged in
                    ' billmaster, btrans and garretra_agency (MenuType 10001). Any other type
                    ' flags only that transaction and its agency rows, and collects its slip id.
                    Select Case ROW("TypeID")
                        Case 0
                            PACKET_QRY += "UPDATE billmaster SET DETACH_FLG='1' WHERE (TrnasID=" & ROW("BillID").ToString & ");" : PACKET_COUNT += 1
                            PACKET_QRY += "UPDATE btrans SET DETACH_FLG='1' WHERE (BILLTRANSID=" & ROW("BillID").ToString & ");" : PACKET_COUNT += 1
                            PACKET_QRY += "UPDATE garretra_agency SET DETACH_FLG='1' WHERE (BillID=" & ROW("BillID").ToString & ") AND (MenuType=10001);" : PACKET_COUNT += 1
                            PACKET_QRY += "UPDATE recdtrn_trans_ag SET DETACH_FLG='1' WHERE (TrnasID=" & ROW("TrnasID").ToString & ");" : PACKET_COUNT += 1
                        Case Else
                            SID = ROW("SlipID")
                            PACKET_QRY += "UPDATE recdtrn_trans_ag SET DETACH_FLG='1' WHERE (TrnasID=" & ROW("TrnasID").ToString & ");" : PACKET_COUNT += 1
                            PACKET_QRY += "UPDATE garretra_agency SET DETACH_FLG='1' WHERE (slipid=" & SID.ToString & ") AND (bcd=" & ROW("TrnasID").ToString & ");" : PACKET_COUNT += 1
                            ' The list keeps each slip id of this bill once, so recdtrn_ag gets
                            ' one update per slip even when several transactions share it.
                            If Not SID_ARRAY.Contains(SID) Then SID_ARRAY.Add(SID)
                    End Select
                Next
                ' Slip headers are flagged after the loop, once every transaction of the bill has
                ' been seen.
                For I As Integer = 0 To SID_ARRAY.Count - 1
                    PACKET_QRY += "UPDATE recdtrn_ag SET DETACH_FLG='1' WHERE (TrnasID=" & SID_ARRAY(I).ToString & ");" : PACKET_COUNT += 1
                Next
            End If
            ' The count is of statements, not bills, and it is checked only after a whole bill, so
            ' a batch can go past 400. For example, 398 plus a bill's four statements sends 402.
            If PACKET_COUNT >= 400 Then
                If Not Servives.ExecuteQuery(PACKET_QRY, True, CONN) Then FLAG_FAILED = True
                PACKET_COUNT = 0 : PACKET_QRY = ""
            End If
        Catch ex As Exception
            ' A failure only sets the flag, and GetPayData still visits the remaining bills.
            FLAG_FAILED = True
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [SetDetachFlag]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DTBLE.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Repeats the flagging loop of GetPayData and sends whatever remains in PACKET_QRY; sQry and
    ''' DTBLE are not used by it.
    ''' </summary>
    Private Function StartDetach() As Boolean
        StartDetach = False
        Dim sQry As String = ""
        Dim DTBLE As New DataTable
        Try
            ShowProcess(True, "Preparing...")
            sQry = "SELECT * FROM BILLMASTER WHERE (DETACH_FLG LIKE '1');"

            probar.Maximum = DTBLE_PAID.Rows.Count
            For Each ROW As DataRow In DTBLE_PAID.Rows
                SetDetachFlag(ROW("BILL_ID"))
                probar.Value += 1
                lbl_pro.Text = "Seeking detachable records  [ " & probar.Value.ToString & " / " & probar.Maximum.ToString & " ]"
                Application.DoEvents()
            Next
            If PACKET_QRY.Trim.Length > 0 Then Servives.ExecuteQuery(PACKET_QRY, True, CONN)
        Catch ex As Exception
            StartDetach = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [StartDetach]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DTBLE.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Copies one table from the primary to the second server. With pMasterTable the second
    ''' server's table is emptied and every primary row is copied; otherwise only rows with
    ''' DETACH_FLG '1' are copied. A table with no rows to copy returns True; an empty column list
    ''' leaves it False.
    ''' </summary>
    Private Function DetachData(ByVal pTable As String, ByVal pMasterTable As Boolean) As Boolean
        DetachData = False
        Dim sQry As String = ""
        Dim DTBLE As New DataTable
        Dim DA As MySqlDataAdapter
        ' Runs before the SELECT because it also fills DTBLE_SCHEMA, which ConvertType needs for
        ' every value below.
        Dim INSERT_STR As String = GetInsertQry(pTable)
        Try
            ShowProcess(True, "Reading...")
            PACKET_QRY = ""
            PACKET_COUNT = 0
            If INSERT_STR.Trim.Length > 0 Then
                If Not pMasterTable Then
                    sQry = "SELECT * FROM " & pTable & " WHERE (DETACH_FLG LIKE '1');"
                Else
                    sQry = "SELECT * FROM " & pTable & ";"
                    ' If the second server's table cannot be emptied, nothing is copied and False
                    ' is returned.
                    If Not Servives.ExecuteQuery("DELETE FROM " & pTable & ";", True, CONN_SLAVE) Then Exit Function
                End If
                DA = New MySqlDataAdapter(sQry, CONN)
                DA.Fill(DTBLE)
                If DTBLE.Rows.Count > 0 Then
                    probar.Maximum = DTBLE.Rows.Count
                    sQry = ""
                    For Each ROW As DataRow In DTBLE.Rows
                        'Prepare Packet
                        PACKET_COUNT += 1
                        ' Values follow DTBLE.Columns, and GetInsertQry's list follows the schema
                        ' rows, so the two orders must agree.
                        For Each CL As DataColumn In DTBLE.Columns
                            sQry += ConvertType(CL.ColumnName, ROW.Item(CL)) & ","
                        Next
                        ' Drops the trailing comma that the loop leaves after the last value.
                        If sQry.Contains(",") Then sQry = Mid(sQry, 1, sQry.Length - 1)
                        ' The 400th row closes the statement with ";", the INSERT header is put in
                        ' front, and the batch runs on the second server; a failure hides the bar
                        ' and returns False.
                        If PACKET_COUNT >= 400 Then
                            PACKET_QRY += "(" & sQry & ");"
                            PACKET_QRY = INSERT_STR + PACKET_QRY

                            DetachData = Servives.ExecuteQuery(PACKET_QRY, True, CONN_SLAVE)
                            PACKET_QRY = ""
                            PACKET_COUNT = 0
                            If DetachData = False Then ShowProcess(False) : Exit Function
                        Else
                            ' Rows before the 400th are kept as "(values)," plus a carriage
                            ' return, waiting for the next send.
                            PACKET_QRY += "(" & sQry & ")," & vbCr
                        End If
                        sQry = ""
                        probar.Value += 1
                        lbl_pro.Text = "Detaching records from " & pTable.ToUpper & "  [ " & probar.Value.ToString & " / " & probar.Maximum.ToString & " ]"
                        Application.DoEvents()
                    Next
                    If PACKET_QRY.Trim.Length > 0 Then
                        ' For example, a leftover "(1,'a')," plus a carriage return trims to a
                        ' string ending in ","; Mid keeps all but that comma and adds ";".
                        If Mid(PACKET_QRY, PACKET_QRY.Trim.Length, 1) = "," Then PACKET_QRY = Mid(PACKET_QRY, 1, PACKET_QRY.Trim.Length - 1) & ";"
                        PACKET_QRY = INSERT_STR + PACKET_QRY
                        DetachData = Servives.ExecuteQuery(PACKET_QRY, True, CONN_SLAVE)
                    End If
                Else
                    ' A table with nothing to copy still lets the chain go on.
                    DetachData = True
                End If
            End If
        Catch ex As Exception
            DetachData = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [DetachData]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DTBLE.Dispose()
        End Try
    End Function
    ''' <summary>
    ''' Turns one cell into SQL literal text using the column's type from DTBLE_SCHEMA. If no schema
    ''' row has that name the result stays empty, and if several match the last one wins.
    ''' </summary>
    Private Function ConvertType(ByVal pColumnName As String, ByVal pValue As Object) As String
        ConvertType = ""

        Dim ROWS() As DataRow
        Try
            ' The column name is placed inside a DataTable filter, which then lists the schema
            ' rows with that field.
            ROWS = DTBLE_SCHEMA.Select("field='" & pColumnName & "'")
            For I As Integer = 0 To ROWS.Length - 1
                ' The type is matched on its first three letters. DOU and INT are written
                ' unquoted, DAT as 'yyyy/MM/dd' (with the time for DATETIME) or NULL, and TIN as
                ' '0' or '1'. Every other type, BIGINT
                ' and DECIMAL included, is quoted as text.
                Select Case Mid(ROWS(I).Item("type").ToString.ToUpper, 1, 3)
                    Case "DOU", "INT"
                        ' NULL numbers are written as 0 and NULL text as an empty string, so NULLs
                        ' of these types are not kept on the secondary server.
                        If IsDBNull(pValue) Then pValue = 0
                        ConvertType = pValue
                    Case "DAT"
                        If IsDBNull(pValue) Then
                            ConvertType = "NULL"
                        ElseIf ROWS(I).Item("type").ToString.ToUpper.StartsWith("DATETIME") Then
                            ' Date.Parse reads the value as text in the current culture before it
                            ' is written in year-first form.
                            ConvertType = "'" & Date.Parse(pValue).ToString("yyyy/MM/dd HH:mm:ss") & "'"
                        Else
                            ConvertType = "'" & Date.Parse(pValue).ToString("yyyy/MM/dd") & "'"
                        End If
                    Case "TIN"
                        If IsDBNull(pValue) Then
                            pValue = "0"
                            ConvertType = "'0'"
                        Else
                            If pValue = False Then
                                ConvertType = "'0'"
                            Else
                                ConvertType = "'1'"
                            End If
                        End If
                    Case Else
                        If IsDBNull(pValue) Then pValue = ""
                        ConvertType = "'" & pValue.ToString.Replace("'", " ").Replace("\", "/") & "'"
                End Select
            Next
        Catch ex As Exception
            ConvertType = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [ConvertType]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ROWS = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Builds "INSERT INTO t (a,b,c) VALUES " from SHOW FULL COLUMNS, keeping the schema's column
    ''' order. On error it returns an empty string, which DetachData treats as nothing to copy.
    ''' </summary>
    Private Function GetInsertQry(ByVal pTable As String) As String
        GetInsertQry = ""
        Dim sQry As String = "SHOW FULL COLUMNS FROM " & pTable & ";"
        Try

            ' Clears the previous table's schema so ConvertType never matches a field of another
            ' table.
            DTBLE_SCHEMA.Reset()
            Using DA As New MySqlDataAdapter(sQry, CONN)
                DA.Fill(DTBLE_SCHEMA)
            End Using
            For Each ROW As DataRow In DTBLE_SCHEMA.Rows
                GetInsertQry += ROW("field") + ","
            Next
            ' A table with columns a and b gives "a,b," here and "a,b" after the cut.
            If GetInsertQry.Contains(",") Then GetInsertQry = Mid(GetInsertQry, 1, GetInsertQry.Length - 1)
            GetInsertQry = "INSERT INTO " & pTable & " (" & GetInsertQry & ") VALUES "
        Catch ex As Exception
            GetInsertQry = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetInsertQry]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function
    ''' <summary>
    ''' Deletes the flagged rows from the primary, one table per step, and stops at the first
    ''' failure, leaving later tables' flagged rows in place. The bar has five steps, one per table.
    ''' ACCOUNTMASTER is copied but not deleted.
    ''' </summary>
    Private Function Fianalize() As Boolean
        Fianalize = False
        Dim sQry As String = ""
        Try
            ShowProcess(True, "Finalizing...")
            probar.Maximum = 5
            ' Runs only after every copy succeeded, so primary rows are removed only once they are
            ' on the second server.
            sQry = "DELETE FROM billmaster WHERE (DETACH_FLG='1');"
            If Servives.ExecuteQuery(sQry, True, CONN) Then
                probar.Value += 1
                lbl_pro.Text = "Finalizing  [ " & probar.Value.ToString & " / " & probar.Maximum.ToString & " ]"
                Application.DoEvents()
                sQry = "DELETE FROM btrans WHERE (DETACH_FLG='1');"
                If Servives.ExecuteQuery(sQry, True, CONN) Then
                    probar.Value += 1
                    lbl_pro.Text = "Finalizing  [ " & probar.Value.ToString & " / " & probar.Maximum.ToString & " ]"
                    Application.DoEvents()
                    sQry = "DELETE FROM recdtrn_ag WHERE (DETACH_FLG='1');"
                    If Servives.ExecuteQuery(sQry, True, CONN) Then
                        probar.Value += 1
                        lbl_pro.Text = "Finalizing  [ " & probar.Value.ToString & " / " & probar.Maximum.ToString & " ]"
                        Application.DoEvents()
                        sQry = "DELETE FROM recdtrn_trans_ag WHERE (DETACH_FLG='1');"
                        If Servives.ExecuteQuery(sQry, True, CONN) Then
                            probar.Value += 1
                            lbl_pro.Text = "Finalizing  [ " & probar.Value.ToString & " / " & probar.Maximum.ToString & " ]"
                            Application.DoEvents()
                            sQry = "DELETE FROM garretra_agency WHERE (DETACH_FLG='1');"
                            If Servives.ExecuteQuery(sQry, True, CONN) Then
                                probar.Value += 1
                                lbl_pro.Text = "Finalizing  [ " & probar.Value.ToString & " / " & probar.Maximum.ToString & " ]"
                                Application.DoEvents()
                                Fianalize = True
                            End If
                        End If

                    End If
                End If
            End If
        Catch ex As Exception
            Fianalize = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " [GetInsertQry]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ShowProcess(False)
        End Try
    End Function
    ''' <summary>
    ''' Detach is enabled only when the range holds paid bills.
    ''' </summary>
    Private Sub btn_read_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_read.Click
        btn_Detach.Enabled = ReadData()
    End Sub
    ''' <summary>
    ''' Runs the stages in order: connect to the second server, flag rows, copy ACCOUNTMASTER, copy
    ''' the five flagged tables, then delete from the primary. The first stage that returns False
    ''' stops the chain, and its own message is the only report.
    ''' </summary>
    Private Sub btn_Detach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Detach.Click
        'First Setup Slave Config
        If SetSlaveServer() = False Then Exit Sub

        UltraGroupBox3.Enabled = False
        btn_Detach.Enabled = False
        UltraGroupBox1.Enabled = False
        ' Flagging must finish first because every later copy and delete selects on DETACH_FLG.
        If GetPayData() Then
            If DetachData("ACCOUNTMASTER", True) Then
                If DetachData("BILLMASTER", False) Then
                    If DetachData("btrans", False) Then
                        If DetachData("recdtrn_ag", False) Then
                            If DetachData("recdtrn_trans_ag", False) Then
                                If DetachData("garretra_agency", False) Then
                                    If Fianalize() Then
                                        MessageBox.Show("Detach process has been completed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        ' Closes the connections and disposes the form once the
                                        ' whole chain has succeeded.
                                        CloseMe()
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' Reached after a failure as well, so the user can change the server or range and run
        ' Detach again.
        UltraGroupBox3.Enabled = True
        btn_Detach.Enabled = True
        UltraGroupBox1.Enabled = True
    End Sub

End Class
