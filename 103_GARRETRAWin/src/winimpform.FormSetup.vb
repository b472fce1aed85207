' Imports pending transactions from the previous accounting year's database into the current one,
' through a modal dialog. The constructor opens the current-year connection. ShowMeNow then runs
' three steps in order: InitialUpdate adds transfer-tracking columns to billmaster and caches five
' table schemas, SetPreYear opens a second connection on the prior year's database, and
' GetCompanies fills the company list from that database. The form is shown only if both of the
' last two succeed. The helpers turn field names and the checked option button into column types,
' sizes and MenuType ranges, and CloseMeNow releases the cached tables and closes both
' connections.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common

Partial Public Class winimpform
    Inherits System.Windows.Forms.Form

#Region "Variable Declaration"
    Private USER_ID As Integer = 0
    Private COMMIT_SIZE As Int32 = 0000
    Private BILLID As Integer = 0
    ''' <summary>
    ''' Holds the current accounting year as "start-end"; SetPreYear derives every previous-year
    ''' value from the text before the first hyphen.
    ''' </summary>
    Private AC_YEAR As String = ""
    Private DTBLE_MENUS As New DataTable
    Private STR_SQL_STRING As String

    'Schemas
    Private TABLE_SCHEMA As New DataTable
    ''' <summary>
    ''' Filled once by InitialUpdate from SHOW COLUMNS, so each row carries the Field and Type
    ''' columns that GetDataType searches.
    ''' </summary>
    Private BTRANS_SCHEMA As New DataTable
    Private TAKA_SCHEMA As New DataTable
    Private RECPAY_MST_SCHEMA As New DataTable
    Private RECPAY_TRN_SCHEMA As New DataTable

    'Values to be Inseted
    Private colName As String = ""
    Private colValue As String = ""

    ''' <summary>
    ''' Chooses which cached schema GetDataType searches, in order billmaster, btrans, takas,
    ''' recdtrn and recdtrn_trans.
    ''' </summary>
    Private Enum Schema
        BILL = 0
        BTRANS = 1
        TRAKAS = 2
        RECPAY_MST = 3
        RECPAY_TRN = 4
    End Enum

#End Region

    Public Sub New(ByVal databasename As String)
        InitializeComponent()

        DATABASE = databasename
        Services = New RaldaDor.Services.Fetch(databasename)
        comn_func = New GARRETRA.Common.comfunc
        ' Reset to Nothing so that CloseMeNow's null check skips this connection until SetPreYear
        ' has created it.
        CONN_PREYR = Nothing
        CONN = New MySqlConnection(Services.GetConnectionString)
        ' The current-year connection stays open for the form's whole life and is closed only in
        ' CloseMeNow.
        CONN.Open()
    End Sub

    Public Sub ShowMeNow(ByVal parant As Form, _
                         ByVal acyear As String, _
                         ByVal userid As Integer, _
                         ByVal companyname As String)

        Me.Text = "Import Previous Year Pending Transactions"
        AC_YEAR = acyear
        lbl_pro_mens.Text = ""
        lbl_pro_vhrs.Text = ""
        lbl_pro_mens_cnt.Text = ""
        lbl_pro_vhrs_cnt.Text = ""

        Me.company_name = companyname
        ' InitialUpdate must run first so the schemas exist before any lookup, and SetPreYear must
        ' open CONN_PREYR before GetCompanies reads from it; a failure in either step disposes the
        ' form without showing it.
        InitialUpdate()

        If SetPreYear() Then
            If GetCompanies() Then
                Me.ShowDialog(parant)
            Else
                CloseMeNow()
            End If
        Else
            CloseMeNow()
        End If
    End Sub

    ''' <summary>
    ''' Each ALTER TABLE has its own Try with an empty Catch, so a column that already exists only
    ''' fails its own statement and the rest still run; this makes repeated opens harmless.
    ''' </summary>
    Private Sub InitialUpdate()
        Try
            Using pcmd As New MySqlCommand("ALTER TABLE `billmaster` ADD `db` varchar(11) DEFAULT ' ';", CONN)
                pcmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception

        End Try
        Try
            Using pcmd As New MySqlCommand("ALTER TABLE `billmaster` ADD `remv_flg` varchar(1) default '0' COMMENT 'Is this transferred bill can be removed (0-YES 1-NO)';", CONN)
                pcmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception

        End Try
        Try
            Using pcmd As New MySqlCommand("ALTER TABLE `billmaster` ADD `old_billid` int(11) default '0' COMMENT 'Old year bill id';", CONN)
                pcmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception

        End Try
        Try
            Using pcmd As New MySqlCommand("ALTER TABLE `billmaster` ADD `py_menu` int(5) default '0' COMMENT 'Old year Menu Type';", CONN)
                pcmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception

        End Try
        Try
            Using pcmd As New MySqlCommand("ALTER TABLE `billmaster` ADD `old_year` varchar(9) default '0' COMMENT 'Old year Eg.2010-2011';", CONN)
                pcmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception

        End Try
        Try
            Using pcmd As New MySqlCommand("ALTER TABLE `billmaster` ADD `PY_RECD_AMT` DOUBLE(10,3) default '0' COMMENT 'Old Year Recd Amt';", CONN)
                pcmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception

        End Try

        ' The schemas are read after the ALTERs so TABLE_SCHEMA includes the added columns, and
        ' they sit outside any Try, so a failure here propagates to ShowMeNow's caller.
        Using pDA As New MySqlDataAdapter("SHOW COLUMNS FROM `billmaster`;", CONN)
            pDA.Fill(TABLE_SCHEMA)
        End Using

        Using pDA As New MySqlDataAdapter("SHOW COLUMNS FROM `btrans`;", CONN)
            pDA.Fill(BTRANS_SCHEMA)
        End Using

        Using pDA As New MySqlDataAdapter("SHOW COLUMNS FROM `takas`;", CONN)
            pDA.Fill(TAKA_SCHEMA)
        End Using

        Using pDA As New MySqlDataAdapter("SHOW COLUMNS FROM `recdtrn`;", CONN)
            pDA.Fill(RECPAY_MST_SCHEMA)
        End Using

        Using pDA As New MySqlDataAdapter("SHOW COLUMNS FROM `recdtrn_trans`;", CONN)
            pDA.Fill(RECPAY_TRN_SCHEMA)
        End Using
    End Sub

    ''' <summary>
    ''' Returns the column's MySQL type text, such as "int(11)", from the chosen cached schema. It
    ''' returns "" when the field is not found and three spaces when the lookup throws, so callers
    ''' can tell the two cases apart.
    ''' </summary>
    Private Function GetDataType(ByVal fldName As String, ByVal pSchemaTble As Schema) As String
        GetDataType = Space(3)
        Dim aRow() As DataRow = Nothing
        Try
            ' TDS is matched case-insensitively and gets a fixed type without any lookup; Exit Try
            ' still runs the Finally block.
            If fldName.ToUpper = "TDS" Then
                GetDataType = "double(15.3)"
                Exit Try
            End If

            Select Case pSchemaTble
                Case Schema.BILL
                    aRow = TABLE_SCHEMA.Select("Field='" & fldName & "'")
                Case Schema.BTRANS
                    aRow = BTRANS_SCHEMA.Select("Field='" & fldName & "'")
                Case Schema.TRAKAS
                    aRow = TAKA_SCHEMA.Select("Field='" & fldName & "'")
                Case Schema.RECPAY_MST
                    aRow = RECPAY_MST_SCHEMA.Select("Field='" & fldName & "'")
                Case Schema.RECPAY_TRN
                    aRow = RECPAY_TRN_SCHEMA.Select("Field='" & fldName & "'")
            End Select

            If aRow.Length > 0 Then
                GetDataType = aRow(0)("Type")
            Else
                GetDataType = ""
            End If
        Catch ex As Exception
            GetDataType = Space(3)
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [GetDataType]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            aRow = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the text between the first "(" and the next ")", so "varchar(11)" gives "11" and
    ''' "double(10,3)" gives "10,3". A type with no parenthesis, such as "text", makes index 1 out
    ''' of range, which shows a warning and returns "".
    ''' </summary>
    Private Function GetSize(ByVal flddatatype As String) As String
        GetSize = ""
        Try
            GetSize = flddatatype.Split("(")(1).Split(")")(0)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [GetSize]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Builds a SQL condition on MenuType for the checked option. The checks run in sequence, so if
    ''' several are checked the last one wins, and if none is checked the result is "". Purchase and
    ''' purchase-stock share 100 to 199, and the part payment and part receipt ranges start at 301
    ''' and 401.
    ''' </summary>
    Private Function GetMenuTypes() As String
        GetMenuTypes = ""
        Try
            If rb_purch.Checked Then GetMenuTypes = " (MenuType BETWEEN 100 AND 199) "
            If rb_pur_stock.Checked Then GetMenuTypes = " (MenuType BETWEEN 100 AND 199) "
            If rb_sales.Checked Then GetMenuTypes = " (MenuType BETWEEN 200 AND 299) "
            If rb_greypurc.Checked Then GetMenuTypes = " (MenuType BETWEEN 1100 AND 1199) "
            If rb_millout.Checked Then GetMenuTypes = " (MenuType BETWEEN 3200 AND 3299) "
            If rb_millin.Checked Then GetMenuTypes = " (MenuType BETWEEN 4100 AND 4199)  "
            If rb_hndout.Checked Then GetMenuTypes = " (MenuType BETWEEN 5200 AND 5299)  "
            If rb_hndin.Checked Then GetMenuTypes = " (MenuType BETWEEN 6100 AND 6199)  "
            If rb_sreturn.Checked Then GetMenuTypes = " (MenuType BETWEEN 700 AND 799)  "
            If rb_purreturn.Checked Then GetMenuTypes = " (MenuType BETWEEN 600 AND 699)  "
            If rb_part_payment.Checked Then GetMenuTypes = " (MenuType BETWEEN 301 AND 399)  "
            If rb_part_receipt.Checked Then GetMenuTypes = " (MenuType BETWEEN 401 AND 499)  "
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Collapses a MenuType to the base of its block, so 1150 gives 1100 and 305 gives 300. Values
    ''' outside every listed range, such as 50 or 900, give 0.
    ''' </summary>
    Private Function GetImportMenuType(ByVal menutype As Integer) As Integer
        GetImportMenuType = 0
        Try
            Select Case menutype
                Case 100 To 199
                    GetImportMenuType = 100
                Case 200 To 299
                    GetImportMenuType = 200
                Case 1100 To 1199
                    GetImportMenuType = 1100
                Case 3200 To 3299
                    GetImportMenuType = 3200
                Case 4100 To 4199
                    GetImportMenuType = 4100
                Case 5200 To 5299
                    GetImportMenuType = 5200
                Case 6100 To 6199
                    GetImportMenuType = 6100
                Case 600 To 699
                    GetImportMenuType = 600
                Case 700 To 799
                    GetImportMenuType = 700
                Case 300 To 399
                    GetImportMenuType = 300
                Case 400 To 499
                    GetImportMenuType = 400
            End Select
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Runs both after a failed setup in ShowMeNow and whenever the form closes, releasing cached
    ''' tables and the shared service objects.
    ''' </summary>
    Private Sub CloseMeNow()
        Try
            TABLE_SCHEMA.Dispose()
            BTRANS_SCHEMA.Dispose()
            TAKA_SCHEMA.Dispose()
            DTBLE_MENUS.Dispose()

            Services = Nothing
            comn_func = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            ' The connections are closed in Finally so they close even if disposing throws.
            If CONN.State <> ConnectionState.Closed Then
                CONN.Close()
            End If
            ' CONN_PREYR can still be Nothing here when SetPreYear failed before creating it.
            If Not IsNothing(CONN_PREYR) Then
                If CONN_PREYR.State <> ConnectionState.Closed Then
                    CONN_PREYR.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Closing the form by any route, including btn_cancel, runs the same cleanup.
    ''' </summary>
    Private Sub winimpform_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMeNow()
    End Sub

    Private Function SetPreYear() As Boolean
        SetPreYear = False
        Dim Prvyr_db As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor


            'PreYear
            lbl_preyear.Text = (Val(AC_YEAR.Split("-")(0)) - 1).ToString + "-" + AC_YEAR.Split("-")(0) + vbCrLf & "to" & vbCrLf & AC_YEAR
            ' For AC_YEAR "S-E", the previous year is "(S-1)-S" and its database is "garretra"
            ' followed by S-1 and then S, with no separator.
            Prvyr_db = "garretra" & (Val(AC_YEAR.Split("-")(0)) - 1).ToString & AC_YEAR.Split("-")(0)
            ' These tags keep the previous-year database name and its "(S-1)-S" year label for use
            ' elsewhere in the class.
            gp_impfrm.Tag = Prvyr_db
            lbl_preyear.Tag = (Val(AC_YEAR.Split("-")(0)) - 1).ToString + "-" + AC_YEAR.Split("-")(0)

            ' A second connection is opened with the same connection string and then switched to
            ' the prior year's database, so both years can be reached at the same time.
            CONN_PREYR = New MySqlConnection(Services.GetConnectionString)
            CONN_PREYR.Open()

            ' If the previous-year database does not exist, this throws; the Catch shows the
            ' message and returns False, so the form is not shown.
            CONN_PREYR.ChangeDatabase(Prvyr_db)

            SetPreYear = True
        Catch ex As Exception
            SetPreYear = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [SetPreYear]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when companymaster in the previous-year database has at least one row; an
    ''' empty table leaves the list empty and keeps the form from showing.
    ''' </summary>
    Private Function GetCompanies() As Boolean
        GetCompanies = False
        Dim aCmd As String = "SELECT * FROM companymaster ORDER BY TrnasID;"
        Dim aTble As New DataTable

        Try
            Me.Cursor = Cursors.WaitCursor

            Using pDA As New MySqlDataAdapter(aCmd, CONN_PREYR)
                ' The command timeout reuses the connection's timeout in seconds.
                pDA.SelectCommand.CommandTimeout = CONN_PREYR.ConnectionTimeout
                pDA.Fill(aTble)
            End Using
            With cmb_com
                .BeginUpdate()
                .Items.Clear()
                If aTble.Rows.Count > 0 Then
                    For Each aRow As DataRow In aTble.Rows
                        ' Each item is built from the company's CoName and TrnasID, in the TrnasID
                        ' order the query returns.
                        .Items.Add(New ItemData1(aRow("CoName"), aRow("TrnasID"), ""))
                    Next
                    GetCompanies = True
                End If
                .EndUpdate()
                ' Setting the text after the list is filled puts the current company's name into
                ' the box.
                .Text = company_name
            End With
        Catch ex As Exception
            GetCompanies = False
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Import Data [GetCompanies]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            aTble.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Sub winimpform_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F9 cancels and F8 imports, but only when Ctrl is not held; the form receives these keys
        ' while a child control has focus only if KeyPreview is on.
        If e.Control = False And e.KeyCode = Keys.F9 Then btn_cancel.PerformClick()
        If e.Control = False And e.KeyCode = Keys.F8 Then btn_impot.PerformClick()
    End Sub

    Private Sub btn_cancel_Click(sender As Object, e As EventArgs) Handles btn_cancel.Click
        Me.Close()
    End Sub
End Class
