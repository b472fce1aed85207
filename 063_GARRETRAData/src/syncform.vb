' Walks the account master rows that differ between the previous-year and current-year databases
' one at a time and lets the user reconcile each. The constructor opens CONN and CONN_PREYR.
' ShowMeNow builds the grid, puts the first unmatched previous-year account in flx_oldyr through
' MatchOldYear, and fills flxnewyr through MatchNewYear and GetMasterEntries with an ADD NEW row
' plus the current-year accounts that lack a twin. When the user checks one row and confirms,
' btn_next_Click calls Synchronize, which copies the old account into the current-year table with
' AddNew, WriteMaster and GenerateID and renumbers references with MergeAccounts_OLD and
' MergeAccounts_NEW before the next mismatch loads. GrdIni must run before any grid access,
' TABLE_SCHEMA must be filled before AddNew runs, and AddNew and WriteMaster share colName and
' colValue.
Imports RaldaDor
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid

Public Class syncform
    ''' <summary>
    ''' Holds the grid column index for each field of flxnewyr. All indexes are 0 until GrdIni
    ''' assigns them, so GrdIni must run before any code reads or writes cells through grdcol.
    ''' </summary>
    Structure grdcols
        Dim srno As Integer
        Dim sel As Integer
        Dim code As Integer
        Dim name As Integer
        Dim add1 As Integer
        Dim add2 As Integer
        Dim add3 As Integer
        Dim city As Integer
        Dim grp As Integer
        Dim id As Integer
    End Structure
    Dim grdcol As grdcols
    ''' <summary>
    ''' Comma-ended column list and value list. WriteMaster appends to them, and AddNew resets them,
    ''' trims them and joins them into one INSERT. They are form fields so that both methods share
    ''' them across calls.
    ''' </summary>
    Dim colName, colValue As String
    ''' <summary>
    ''' Output of SHOW COLUMNS on the previous-year accountmaster, with one row per column holding
    ''' Field and Type. ShowMeNow fills it, and GetDataType reads it when WriteMaster picks the form
    ''' of a literal.
    ''' </summary>
    Dim TABLE_SCHEMA As New DataTable
    Private Services As RaldaDor.Services.Fetch
    ''' <summary>
    ''' Both connections come from the same connection string. The constructor switches CONN_PREYR
    ''' to the previous-year schema, so unqualified table names on it refer to the previous-year
    ''' tables.
    ''' </summary>
    Dim CONN_PREYR As MySqlConnection
    Dim CONN As MySqlConnection
    ''' <summary>
    ''' CloseMe runs on every close, so once the dialog ends both connections are closed and the
    ''' form is disposed; this instance cannot be shown again.
    ''' </summary>
    Private Sub syncform_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub syncform_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    Private Sub btn_close_Click(sender As Object, e As EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub

    Public Sub New()
        MyBase.New()
        'This call is required by the designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.

        Services = New RaldaDor.Services.Fetch("garretra20112012")
        ' Both connections are opened here, before ShowMeNow runs. CONN keeps the database given
        ' by the connection string.
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()

        CONN_PREYR = New MySqlConnection(Services.GetConnectionString)
        CONN_PREYR.Open()
        ' After this switch, the match queries can name the previous-year accountmaster without a
        ' schema and reach the other table as garretra20112012.accountmaster.
        CONN_PREYR.ChangeDatabase("garretra20102011")
        colName = ""
        colValue = ""

    End Sub

#Region "GRID"
    ''' <summary>
    ''' Sets the column indexes and builds an empty grid that has only the fixed header row. The
    ''' Boolean type on SEL shows that column as a checkbox. The hidden ID column holds each row's
    ''' TrnasID, or -1 for the ADD NEW row.
    ''' </summary>
    Private Sub GrdIni()
        With grdcol
            .srno = 0
            .sel = 1
            .code = 2
            .name = 3
            .add1 = 4
            .add2 = 5
            .add3 = 6
            .city = 7
            .grp = 8
            .id = 9
        End With
        With flxnewyr
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Count = 10
            .Cols.Fixed = 1
            .Cols(grdcol.srno).Caption = "Sr No"
            .Cols(grdcol.sel).Caption = "SEL"
            .Cols(grdcol.code).Caption = "Code"
            .Cols(grdcol.name).Caption = "Account"
            .Cols(grdcol.add1).Caption = "Address1"
            .Cols(grdcol.add2).Caption = "Address2"
            .Cols(grdcol.add3).Caption = "Address3"
            .Cols(grdcol.city).Caption = "City"
            .Cols(grdcol.grp).Caption = "A\C Group"
            .Cols(grdcol.id).Caption = "ID"
            .Cols(grdcol.srno).Width = 45
            .Cols(grdcol.sel).Width = 40
            .Cols(grdcol.code).Width = 70
            .Cols(grdcol.name).Width = 175
            .Cols(grdcol.add1).Width = 150
            .Cols(grdcol.add2).Width = 150
            .Cols(grdcol.add3).Width = 150
            .Cols(grdcol.city).Width = 150
            .Cols(grdcol.grp).Width = 150
            .Cols(grdcol.id).Width = 50
            .Cols(grdcol.sel).DataType = GetType(Boolean)
            .Cols(grdcol.id).Visible = False
        End With

    End Sub

    ''' <summary>
    ''' The dialog is shown only when MatchOldYear finds a mismatch. The schema is loaded before
    ''' ShowDialog because AddNew needs it once the user acts. With no mismatch, the form is torn
    ''' down without ever being shown.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parant As Form)

        Me.Text = "Synchronize Account Master"
        GrdIni()
        If (MatchOldYear()) Then
            MatchNewYear()
            Using CMD As New MySqlDataAdapter("SHOW COLUMNS FROM `accountmaster`;", CONN_PREYR)
                CMD.Fill(TABLE_SCHEMA)
            End Using
            Me.ShowDialog(parant)
        Else
            MessageBox.Show("There are no mismatched accounts.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            CloseMe()
        End If
    End Sub
#End Region

#Region "SUPPORTING CODE"
    ''' <summary>
    ''' Disposes the schema table, the Services object and the form, and swallows any error. The
    ''' connections are closed in Finally, so they still close if a Dispose throws.
    ''' </summary>
    Private Sub CloseMe()
        Try
            TABLE_SCHEMA.Dispose()
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If CONN_PREYR.State <> ConnectionState.Closed Then CONN_PREYR.Close()
            If CONN.State <> ConnectionState.Closed Then CONN.Close()
        End Try
    End Sub

#End Region

#Region "MATCH DATA"

    ''' <summary>
    ''' Finds one previous-year account that has no current-year row equal on all nine joined
    ''' fields, or whose twin has another TrnasID. Each side is folded into a text of TrnasID, name,
    ''' flat no and group. An unmatched side is NULL, which ifnull turns into one space, so the two
    ''' texts differ. An old row with NULL in AcName, AcFlatNo or AcGpName gives one space on both
    ''' sides and is never listed. Returns True when a row is bound to flx_oldyr, and False when
    ''' there is no row or an error occurs.
    ''' </summary>
    Private Function MatchOldYear() As Boolean
        MatchOldYear = False
        Dim SQL As String = ""
        Dim DT As New DataTable
        Try

            flx_oldyr.DataSource = Nothing
            ' LIMIT 1 keeps the form on one previous-year account per pass, and btn_next_Click
            ' calls this again after each sync. TrnasID is part of both texts, so old 57 matched
            ' by new 135 still counts as a mismatch. MySQL allows HAVING on select aliases without
            ' GROUP BY.
            SQL = "SELECT db1011.*,ifnull(CONCAT(`db1011`.TrnasID,'  ',`db1011`.AcName,'  ',`db1011`.AcFlatNo,' ',`db1011`.`AcGpName`),space(1)) AS SASdb1011, ifnull(CONCAT(`1112`.TrnasID,'  ',`1112`.AcName,'  ',`1112`.AcFlatNo,' ',`1112`.`AcGpName`),space(1)) AS GARRETRA1112, db1011.TrnasID as ID FROM accountmaster `db1011` LEFT JOIN garretra20112012.accountmaster `1112` ON (`db1011`.AcGrpID = `1112`.AcGrpID) AND (`db1011`.AcTypeGrpID = `1112`.AcTypeGrpID) AND (`db1011`.AcType = `1112`.AcType) AND (`db1011`.AcName = `1112`.AcName) AND (`db1011`.AcFlatNo = `1112`.AcFlatNo) AND (`db1011`.AcStreetRd = `1112`.AcStreetRd) AND (`db1011`.AcOthers = `1112`.AcOthers) AND (`db1011`.`CityName` = `1112`.CityName) AND (`db1011`.`AcGpName` = `1112`.AcGpName) having (SASdb1011<>GARRETRA1112) LIMIT 1;"
            Using CMD As New MySqlDataAdapter(SQL, CONN_PREYR)
                CMD.Fill(DT)
            End Using
            flx_oldyr.DataSource = DT
            MatchOldYear = (DT.Rows.Count <> 0)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Synchronize [MatchOldYear]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Runs the mirror query from the current-year side over CONN_PREYR. It collects every
    ''' current-year TrnasID that lacks an equal previous-year row and passes them to
    ''' GetMasterEntries as a comma list. Unlike MatchOldYear there is no LIMIT, so all candidates
    ''' appear. If the query fails, a message is shown and the grid is left untouched.
    ''' </summary>
    Private Function MatchNewYear() As Boolean
        MatchNewYear = True
        Dim SQL As String = ""
        Dim DT As New DataTable
        Dim F_ID As String = ""
        Try
            SQL = "SELECT DB1112.TrnasID as ID, ifnull(CONCAT(`db1011`.TrnasID,'  ',`db1011`.AcName,'  ',`db1011`.AcFlatNo,' ',`db1011`.`AcGpName`),space(1)) AS SASdb1011, ifnull(CONCAT(`DB1112`.TrnasID,'  ',`DB1112`.AcName,'  ',`DB1112`.AcFlatNo,' ',`DB1112`.`AcGpName`),space(1)) AS SASDB1112 FROM garretra20112012.accountmaster `DB1112` left JOIN accountmaster `db1011` ON (`DB1112`.AcGrpID=`db1011`.AcGrpID) AND (`DB1112`.AcTypeGrpID=`db1011`.AcTypeGrpID  ) AND (`DB1112`.AcType=`db1011`.AcType) AND (`DB1112`.AcName=`db1011`.AcName  ) AND (`DB1112`.AcFlatNo=`db1011`.AcFlatNo ) AND (`DB1112`.AcStreetRd=`db1011`.AcStreetRd ) AND (`DB1112`.AcOthers=`db1011`.AcOthers ) AND (`DB1112`.CityName=`db1011`.`CityName` ) AND (`DB1112`.AcGpName=`db1011`.`AcGpName`  ) having (SASdb1011<>SASDB1112);"
            Using CMD As New MySqlDataAdapter(SQL, CONN_PREYR)
                CMD.Fill(DT)
            End Using
            If DT.Rows.Count > 0 Then
                For Each DROW As DataRow In DT.Rows
                    F_ID = F_ID & DROW!ID.ToString & ","
                Next
            Else
                F_ID = ""
            End If
            ' Drops the trailing comma: IDs 12 and 40 build "12,40," and become "12,40". An empty
            ' list stays empty, and GetMasterEntries then shows only ADD NEW.
            If F_ID.Contains(",") Then F_ID = Mid(F_ID, 1, F_ID.Length - 1)
            GetMasterEntries(F_ID)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Synchronize [MatchNewYear]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DT.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Refills flxnewyr from the current-year table over CONN. Row 1 is always ADD NEW with id -1,
    ''' followed by the accounts named in pids sorted by name. pids is spliced into IN(...) as it
    ''' stands, so it must be a comma list of numbers. Setting Rows.Count to 1 drops every row but
    ''' the header, so a reload also clears any earlier check.
    ''' </summary>
    Private Sub GetMasterEntries(pids As String)
        Dim SQL As String = ""
        Dim DT As New DataTable
        Dim i As Integer = 0
        Try
            If pids.Trim.Length > 0 Then
                SQL = "SELECT TrnasID as ID,accode as Code,AcName as ACCOUNT,AcFlatNo as ADD1,AcStreetRd as ADD2 ,AcOthers as ADD3,CityName as CITY,AcGpName as AC_GROUP FROM accountmaster WHERE TrnasID IN(" & pids & ") order by AcName;"
                Using CMD As New MySqlDataAdapter(SQL, CONN)
                    CMD.Fill(DT)
                End Using
                With flxnewyr
                    .Rows.Count = 1
                    ' Redraw is turned off while rows are added, so the grid repaints only once,
                    ' at the end.
                    .Redraw = False
                    i = .Rows.Add.Index
                    ' Sr No is the grid row index padded to two digits: row 1 gives 01 and row 12
                    ' gives 12.
                    .Item(i, grdcol.srno) = i.ToString("00")
                    .Item(i, grdcol.sel) = False
                    .Item(i, grdcol.code) = " "
                    .Item(i, grdcol.name) = "ADD NEW"
                    .Item(i, grdcol.add1) = " "
                    .Item(i, grdcol.add2) = " "
                    .Item(i, grdcol.add3) = " "
                    .Item(i, grdcol.city) = " "
                    .Item(i, grdcol.grp) = " "
                    ' Synchronize tests this -1 (any value below 0) to choose the add-new path.
                    .Item(i, grdcol.id) = -1
                    For Each DROW As DataRow In DT.Rows
                        i = .Rows.Add.Index
                        .Item(i, grdcol.srno) = i.ToString("00")
                        .Item(i, grdcol.sel) = False
                        .Item(i, grdcol.code) = DROW!Code
                        .Item(i, grdcol.name) = DROW!ACCOUNT
                        .Item(i, grdcol.add1) = DROW!ADD1
                        .Item(i, grdcol.add2) = DROW!ADD2
                        .Item(i, grdcol.add3) = DROW!ADD3
                        .Item(i, grdcol.city) = DROW!CITY
                        .Item(i, grdcol.grp) = DROW!AC_GROUP
                        ' Val stores the TrnasID as a number, which Synchronize later reads back
                        ' as the row's id.
                        .Item(i, grdcol.id) = Val(DROW!ID)
                    Next
                    .Redraw = True
                End With
            Else
                With flxnewyr
                    .Rows.Count = 1
                    .Redraw = False
                    i = .Rows.Add.Index
                    .Item(i, grdcol.srno) = i.ToString("00")
                    .Item(i, grdcol.sel) = False
                    .Item(i, grdcol.code) = " "
                    .Item(i, grdcol.name) = "ADD NEW"
                    .Item(i, grdcol.add1) = " "
                    .Item(i, grdcol.add2) = " "
                    .Item(i, grdcol.add3) = " "
                    .Item(i, grdcol.city) = " "
                    .Item(i, grdcol.grp) = " "
                    .Item(i, grdcol.id) = -1
                    .Redraw = True
                End With
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Synchronize [GetMasterEntries]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
#End Region

#Region "GRID EVENTS"

    ''' <summary>
    ''' Makes SEL behave as a single choice: checking a row unchecks every other data row (row 0 is
    ''' the header). btn_next is enabled only while some row stays checked, so Synchronize always
    ''' has a selection.
    ''' </summary>
    Private Sub flxnewyr_AfterEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxnewyr.AfterEdit
        If e.Col = grdcol.sel Then
            Dim i As Integer

            If CType(flxnewyr.GetCellCheck(e.Row, e.Col), CheckEnum) = CheckEnum.Checked Then
                For i = 1 To flxnewyr.Rows.Count - 1
                    If i <> e.Row Then
                        flxnewyr.SetCellCheck(i, e.Col, CheckEnum.Unchecked)
                    End If
                Next
            End If
            btn_next.Enabled = CheckCellChek()
        End If
    End Sub

    Private Sub flxnewyr_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles flxnewyr.BeforeEdit
        ' Cancelling the edit makes every column other than SEL read-only.
        If e.Col <> grdcol.sel Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' Scans the data rows from row 1 and reports the first checked one. rowno receives its index,
    ''' and is left unchanged when no row is checked. Any error is swallowed and gives False.
    ''' </summary>
    Private Function CheckCellChek(Optional ByRef rowno As Integer = 0) As Boolean
        CheckCellChek = False
        Try
            With flxnewyr
                For i As Integer = 1 To .Rows.Count - 1
                    If .GetCellCheck(i, grdcol.sel) = CheckEnum.Checked Then
                        rowno = i
                        CheckCellChek = True
                        Exit For
                    End If
                Next

            End With
        Catch ex As Exception

        End Try
    End Function

#End Region

#Region "MATCH"
    ''' <summary>
    ''' Applies the user's choice to the one account in flx_oldyr row 1. ADD NEW copies the old
    ''' account into the current-year table under a new id and renumbers its previous-year
    ''' references. Choosing an existing account first deletes that current-year row so the copy
    ''' replaces it, then renumbers references in both years. Any step that returns 0 or False exits
    ''' early, and the result stays False.
    ''' </summary>
    Private Function Synchronize() As Boolean
        Synchronize = False
        Dim newid As Integer = 0, oldid As Integer = 0
        Dim rowno As Integer = 0
        Dim TrID As Integer = 0
        Dim SQL As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            CheckCellChek(rowno)
            ' A negative id marks the ADD NEW row set up by GetMasterEntries.
            If Val(flxnewyr.GetDataDisplay(rowno, grdcol.id)) < 0 Then
                oldid = Val(flx_oldyr.GetDataDisplay(1, "ID"))
                newid = AddNew(oldid)
                If newid = 0 Then Exit Function
                ' When GenerateID yields the old id itself, the ids already agree across years and
                ' no renumbering is needed.
                If oldid <> newid Then
                    If Not MergeAccounts_OLD(oldid, newid) Then Exit Function
                End If
            Else
                oldid = Val(flx_oldyr.GetDataDisplay(1, "ID"))
                TrID = Val(flxnewyr.GetDataDisplay(rowno, grdcol.id))
                ' The chosen current-year row is removed before the copy is inserted, and so
                ' before GenerateID reads the current-year maximum.
                SQL = "DELETE FROM accountmaster WHERE TrnasID=" & TrID & ";"
                Services.ExecuteQuery(SQL, True, CONN)
                newid = AddNew(oldid)
                If newid = 0 Then Exit Function
                If oldid <> newid Then
                    If Not MergeAccounts_OLD(oldid, newid) Then Exit Function
                    ' References to the deleted TrID in current-year tables move to the new id, so
                    ' they point at the copied row.
                    If Not MergeAccounts_NEW(TrID, newid) Then Exit Function
                End If
            End If
            Synchronize = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Synchronize [Synchronize]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' After confirmation, a successful Synchronize loads the next mismatch. btn_next is disabled
    ''' because the reloaded grid has no checked row. Answering No, or a failed Synchronize, closes
    ''' the form.
    ''' </summary>
    Private Sub btn_next_Click(sender As Object, e As EventArgs) Handles btn_next.Click

        If MessageBox.Show("Are you sure?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
            If Synchronize() Then
                btn_next.Enabled = False
                If MatchOldYear() Then
                    MatchNewYear()
                Else
                    MessageBox.Show("There are no more entries that having mismatches.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        Else
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Returns the MySQL Type text of a previous-year column, such as varchar(50) or int(11). A
    ''' name missing from TABLE_SCHEMA throws on drow(0), shows a message and yields three spaces,
    ''' which WriteMaster sends to Case Else.
    ''' </summary>
    Private Function GetDataType(ByVal fldName As String) As String
        GetDataType = Space(3)
        Dim drow() As DataRow = Nothing
        Try
            drow = TABLE_SCHEMA.Select("Field='" & fldName & "'")
            GetDataType = drow(0)("Type")
        Catch ex As Exception
            GetDataType = Space(3)
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Synchronize [GetDataType]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            drow = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Takes the text between the first ( and the next ): varchar(50) gives 50, and decimal(10,2)
    ''' gives 10,2. A type without parentheses, such as date, throws, shows a message and returns an
    ''' empty string.
    ''' </summary>
    Private Function GetSize(flddatatype As String) As String
        GetSize = ""
        Try
            GetSize = flddatatype.Split("(")(1).Split(")")(0)
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Synchronize [GetSize]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

    ''' <summary>
    ''' Copies the previous-year row for oldacid into the current-year table under the id from
    ''' GenerateID. The column list and types come from the previous-year table, so the current-year
    ''' table must have every one of those columns. If oldacid matches no row, nothing is inserted,
    ''' but the id is still returned. The result is 0 when the read or the insert fails.
    ''' </summary>
    Private Function AddNew(oldacid As Integer) As Integer
        AddNew = 0
        Dim SQL As String = ""
        Dim DT As New DataTable
        Try

            SQL = "SELECT * FROM accountmaster WHERE TrnasID=" & oldacid.ToString & ";"
            Using CMD As New MySqlDataAdapter(SQL, CONN_PREYR)
                CMD.Fill(DT)
            End Using
            ' The id is taken once, before the loop, so every column of the copied row that
            ' WriteMaster fills with newid gets the same value.
            AddNew = GenerateID()

            For Each DROW As DataRow In DT.Rows

                ' The shared lists are cleared for each row because WriteMaster only appends to
                ' them.
                colName = ""
                colValue = ""
                For Each DC As DataColumn In DT.Columns
                    WriteMaster(DROW, DC, AddNew)
                Next
                ' Each WriteMaster call ends its pieces with a comma, and the last one is cut
                ' here: "TrnasID,AcName," becomes "TrnasID,AcName".
                If colName.Contains(",") Then colName = Mid(colName, 1, colName.Length - 1)
                If colValue.Contains(",") Then colValue = Mid(colValue, 1, colValue.Length - 1)
                SQL = "INSERT INTO accountmaster (" & colName & ") VALUES (" & colValue & ");"
                If Services.ExecuteQuery(SQL, True, CONN) = False Then
                    AddNew = 0
                    Exit For
                End If
            Next

        Catch ex As Exception
            AddNew = 0
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Synchronize [AddNew]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            DT.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Appends one column name and its SQL literal to colName and colValue. Names are compared in
    ''' upper case, so TrnasID and AcGrpID in any casing both receive newid. Every other value takes
    ''' its form from the first three letters of its Type. INT and DOU are unquoted, DAT is
    ''' reformatted and TIN and BOO become text. Anything else, including bigint or decimal, is
    ''' quoted and escaped with MySqlHelper.EscapeString.
    ''' </summary>
    Private Sub WriteMaster(ByVal pdRow As DataRow, ByVal pdCol As DataColumn, newid As Integer)
        Try
            Select Case pdCol.ColumnName.ToUpper
                Case "TRNASID", "ACGRPID"
                    colName = colName & pdCol.ColumnName & ","
                    colValue = colValue & newid.ToString & ","
                    Exit Sub
                Case Else
            End Select

            colName = colName & pdCol.ColumnName & ","
            ' NULLs are replaced rather than written as NULL. INT and DOU get 0, DAT gets a fixed
            ' date, and TIN and BOO get '0'. Other types get '0' when their declared size is 1, as
            ' in char(1), and '' otherwise.
            If IsDBNull(pdRow.Item(pdCol)) Then
                Select Case Mid(GetDataType(pdCol.ColumnName), 1, 3).ToUpper
                    Case "INT", "DOU"
                        colValue = colValue & 0 & ","
                    Case "DAT"
                        ' In a custom .NET format the slash is replaced by the current culture's
                        ' date separator, so this text depends on the machine's culture.
                        colValue = colValue & "'" & New Date(1979, 5, 26).ToString("yyyy/MM/dd") & "',"
                    Case "TIN", "BOO"
                        colValue = colValue & "'" & "0" & "',"
                    Case Else
                        If Val(GetSize(GetDataType(pdCol.ColumnName))) = 1 Then
                            colValue = colValue & "'0" & "',"
                        Else
                            colValue = colValue & "'" & "" & "',"
                        End If
                End Select

            Else
                Select Case Mid(GetDataType(pdCol.ColumnName), 1, 3).ToUpper
                    Case "INT", "DOU"
                        colValue = colValue & pdRow.Item(pdCol).ToString & ","
                    Case "DAT"
                        If IsDate(pdRow.Item(pdCol)) Then
                            colValue = colValue & "'" & Date.Parse(pdRow.Item(pdCol).ToString).ToString("yyyy/MM/dd") & "',"
                        Else
                            colValue = colValue & "'" & Date.Parse("26/05/1979").ToString("yyyy/MM/dd") & "',"
                        End If
                    ' Text equal to "TRUE" in any case becomes '1' and "FALSE" becomes '0'.
                    ' Any other value, such as 5, is written as its own text.
                    Case "TIN", "BOO"
                        'bool
                        colValue = colValue & "'" & IIf(pdRow.Item(pdCol).ToString.ToUpper = "TRUE", "1", IIf(pdRow.Item(pdCol).ToString.ToUpper = "FALSE", "0", MySqlHelper.EscapeString(pdRow.Item(pdCol).ToString))) & "',"
                    Case Else
                        colValue = colValue & "'" & MySqlHelper.EscapeString(pdRow.Item(pdCol).ToString) & "',"
                End Select

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Synchronize [WriteMaster]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Moves every previous-year reference from psourceid to ptrgetid. It starts with the account
    ''' row itself, setting both TrnasID and AcGrpID to the target, then updates broker codes and
    ''' the transaction, bill, menu, journal and party tables. With matching ids in both years,
    ''' MatchOldYear's texts become equal and the account drops out of the mismatch list. Example:
    ''' merging 57 into 135 turns every 57 in these columns into 135.
    ''' </summary>
    Private Function MergeAccounts_OLD(psourceid As Integer, ptrgetid As Integer) As Boolean
        MergeAccounts_OLD = False
        Dim SourceId As Integer = psourceid
        Dim TrgetId As Integer = ptrgetid
        ' The group id is looked up once for the target id on this connection, before any update
        ' runs. It is then written into each GCODE column beside the account id. An error in this
        ' lookup is not caught by the Try below.
        Dim Grp_Id As Integer = Services.GetAccountPartyGroupID(TrgetId, CONN_PREYR)
        Dim SQL As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            SQL = "UPDATE accountmaster SET TrnasID=" & TrgetId & ",AcGrpID=" & TrgetId & " WHERE TrnasID=" & SourceId & ";"
            ' The statements run one by one and stop at the first failure. The result is True only
            ' when all nineteen succeed; an exception gives False without a message.
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE accountmaster SET AcBrokerCode=" & TrgetId & " WHERE AcBrokerCode=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE GARRETRA SET AcTrnasID=" & TrgetId & ",GCODE=" & Grp_Id & " WHERE AcTrnasID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE GARRETRA SET RefAcTrnasID=" & TrgetId & ",RefGCODE=" & Grp_Id & " WHERE RefAcTrnasID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE GARRETRA SET bcd=" & TrgetId & " WHERE bcd=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE addless_master SET AcTrnasID=" & TrgetId & " WHERE AcTrnasID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE bill_add_less_trans SET ACTransID=" & TrgetId & " WHERE ACTransID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE billmaster SET AcTrnasID=" & TrgetId & ",GCODE=" & Grp_Id & " WHERE AcTrnasID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE billmaster SET mnuAcTransID=" & TrgetId & " WHERE mnuAcTransID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE billmaster SET BrokerCode=" & TrgetId & " WHERE BrokerCode=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE menumaster SET AcTrnasID=" & TrgetId & " WHERE AcTrnasID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE menumaster SET ref_account=" & TrgetId & " WHERE ref_account=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE journaltrn_trans SET MainAcID=" & TrgetId & " WHERE MainAcID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE journaltrn_trans SET PartyAcID=" & TrgetId & " WHERE PartyAcID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE party_gwht SET acid=" & TrgetId & " WHERE acid=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE party_item_trans SET AcID=" & TrgetId & " WHERE AcID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE recdtrn SET AcTransID=" & TrgetId & ",GCODE=" & Grp_Id & " WHERE AcTransID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE recdtrn SET mnuAcTransID=" & TrgetId & " WHERE mnuAcTransID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function
            SQL = "UPDATE recdtrn_trans SET ALAccID=" & TrgetId & " WHERE ALAccID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN_PREYR) = False Then Exit Function

            MergeAccounts_OLD = True
        Catch ex As Exception
            MergeAccounts_OLD = False
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Runs the same nineteen updates as MergeAccounts_OLD, but on CONN, so current-year references
    ''' to the deleted account move to the id of the copied row. Here the group id comes from the
    ''' current-year connection. Both lists must name the same tables and columns for the two years
    ''' to stay aligned.
    ''' </summary>
    Private Function MergeAccounts_NEW(psourceid As Integer, ptrgetid As Integer) As Boolean
        MergeAccounts_NEW = False
        Dim SourceId As Integer = psourceid
        Dim TrgetId As Integer = ptrgetid
        Dim Grp_Id As Integer = Services.GetAccountPartyGroupID(TrgetId, CONN)
        Dim SQL As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            SQL = "UPDATE accountmaster SET TrnasID=" & TrgetId & ",AcGrpID=" & TrgetId & " WHERE TrnasID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE accountmaster SET AcBrokerCode=" & TrgetId & " WHERE AcBrokerCode=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE GARRETRA SET AcTrnasID=" & TrgetId & ",GCODE=" & Grp_Id & " WHERE AcTrnasID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE GARRETRA SET RefAcTrnasID=" & TrgetId & ",RefGCODE=" & Grp_Id & " WHERE RefAcTrnasID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE GARRETRA SET bcd=" & TrgetId & " WHERE bcd=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE addless_master SET AcTrnasID=" & TrgetId & " WHERE AcTrnasID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE bill_add_less_trans SET ACTransID=" & TrgetId & " WHERE ACTransID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE billmaster SET AcTrnasID=" & TrgetId & ",GCODE=" & Grp_Id & " WHERE AcTrnasID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE billmaster SET mnuAcTransID=" & TrgetId & " WHERE mnuAcTransID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE billmaster SET BrokerCode=" & TrgetId & " WHERE BrokerCode=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE menumaster SET AcTrnasID=" & TrgetId & " WHERE AcTrnasID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE menumaster SET ref_account=" & TrgetId & " WHERE ref_account=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE journaltrn_trans SET MainAcID=" & TrgetId & " WHERE MainAcID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE journaltrn_trans SET PartyAcID=" & TrgetId & " WHERE PartyAcID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE party_gwht SET acid=" & TrgetId & " WHERE acid=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE party_item_trans SET AcID=" & TrgetId & " WHERE AcID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE recdtrn SET AcTransID=" & TrgetId & ",GCODE=" & Grp_Id & " WHERE AcTransID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE recdtrn SET mnuAcTransID=" & TrgetId & " WHERE mnuAcTransID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function
            SQL = "UPDATE recdtrn_trans SET ALAccID=" & TrgetId & " WHERE ALAccID=" & SourceId & ";"
            If Services.ExecuteQuery(SQL, True, CONN) = False Then Exit Function

            MergeAccounts_NEW = True
        Catch ex As Exception
            MergeAccounts_NEW = False
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Returns the larger of the two values GetMaxNo reads from the previous-year and current-year
    ''' TrnasID columns, so the id used in both years is at least each table's value; for example,
    ''' 120 and 135 give 135. Together the three tests form a maximum, and equal values give that
    ''' value. Errors from GetMaxNo arise outside the Try.
    ''' </summary>
    Private Function GenerateID() As Integer
        GenerateID = 0
        Dim IDOLD As Integer = Services.GetMaxNo("accountmaster", "TrnasID", "", CONN_PREYR)
        Dim IDNEW As Integer = Services.GetMaxNo("accountmaster", "TrnasID", "", CONN)
        Try
            If IDOLD = IDNEW Then GenerateID = IDOLD
            If IDOLD < IDNEW Then GenerateID = IDNEW
            If IDOLD > IDNEW Then GenerateID = IDOLD
        Catch ex As Exception
            GenerateID = 0
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - Synchronize [GenerateID]", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Function

#End Region
End Class
