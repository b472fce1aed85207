' Maintains the hsnmst table of HSN/SAC codes through an editable C1FlexGrid, using one MySQL
' connection opened in the constructor and disposed when the form closes. xShow must run SetGrid
' before either load, because SetGrid assigns the column indexes that every other method reads.
' LoadHSN fills the grid from hsnmst, then LoadHSNFromBtran appends codes from btrans that the
' grid does not already hold. AfterEdit moves the cursor through the grid and rejects duplicate
' codes. Saving deletes every hsnmst row and re-inserts each grid row that has a code, then
' commits or rolls back as one unit.
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

Public Class xtraHSNMst
    Private _Services As RaldaDor.Services.Fetch
    Private _COMMN As GARRETRA.Common.comfunc
    Private _CONN As MySqlConnection
    ''' <summary>
    ''' Holds the grid column index of each field; until SetGrid runs, every member is 0.
    ''' </summary>
    Private _fcol As fcol
    Public Structure fcol
        Dim srno As Integer
        Dim desc1 As Integer
        Dim hsn As Integer
        Dim uqc As Integer
        Dim hsndesc As Integer
        Dim id As Integer
    End Structure
    ''' <summary>
    ''' If the connection fails to open, the error is shown and the form is still built with the
    ''' unopened connection.
    ''' </summary>
    Public Sub New(ByVal database As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(database)
        _COMMN = New GARRETRA.Common.comfunc
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Public Sub xShow(ByVal parent As Form)
        Me.Text = "HSN/SAC Master"
        SetGrid()
        LoadHSN()
        LoadHSNFromBtran()
        Me.Show(parent)
    End Sub
    Private Sub SetGrid()
        Dim wt As Integer = 0
        Try
            _fcol.srno = 0
            _fcol.desc1 = 1
            _fcol.hsn = 2
            _fcol.uqc = 3
            _fcol.hsndesc = 4
            _fcol.id = 5
            With FLX
                .AllowFiltering = True
                ' One fixed header row plus one blank editable row; LoadHSN later resets the count
                ' to the loaded rows.
                .Rows.Count = 2
                .Rows.Fixed = 1
                .Cols.Count = 6
                .Cols(_fcol.srno).Caption = "SR NO"
                .Cols(_fcol.desc1).Caption = "PARTICULARS"
                .Cols(_fcol.hsn).Caption = "HSN/SAC"
                .Cols(_fcol.uqc).Caption = "UQC"
                .Cols(_fcol.hsndesc).Caption = "DESCRIPTION"
                .Cols(_fcol.id).Caption = "ID"
                .Cols(_fcol.srno).Width = 45
                .Cols(_fcol.desc1).Width = 200
                .Cols(_fcol.hsn).Width = 120
                .Cols(_fcol.uqc).Width = 170
                .Cols(_fcol.hsndesc).Width = 200
                .Cols(_fcol.id).Visible = False

                ' The combo list is a pipe-separated set of "CODE-NAME" entries that the grid
                ' offers as choices in the UQC column.
                .Cols(_fcol.uqc).StyleNew.ComboList = UQCList() 'This method is more like oracle forms to use predefined LOV  

                ' Sums the widths of the visible columns other than the description: 45 + 200 +
                ' 120 + 170 = 535, since ID is hidden.
                For i = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If Not i = _fcol.hsndesc Then wt += .Cols(i).Width
                    End If
                Next
                ' Gives the description column the remaining width, less a 20 margin; a 1000-wide
                ' grid leaves 1000 - 535 - 20 = 445.
                .Cols(_fcol.hsndesc).Width = Me.FLX.Width - wt - 20
            End With
            _Services.SetFlexGridAppearance(Me, Nothing)
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrid]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    Private Function UQCList() As String
        Dim str As String = ""
        Try
            str = "BAG-BAGS|BAL-BALE|BDL-BUNDLES|BKL-BUCKLES|BOU-BILLION " & _
            "OF UNITS|BOX-BOX|BTL-BOTTLES|BUN-BUNCHES|CAN-CANS|CBM-CUBIC " & _
            "METERS|CCM-CUBIC CENTIMETERS|CMS-CENTIMETERS|CTN-CARTONS|DOZ-" & _
            "DOZENS|DRM-DRUMS|GGK-GREAT GROSS|GMS-GRAMMES|GRS-GROSS|GYD-GROSS " & _
            "YARDS|KGS-KILOGRAMS|KLR-KILOLITRE|KME-KILOMETRE|LTR-LITRES|MLT-" & _
            "MILILITRE|MTR-METERS|MTS-METRIC TON|NOS-NUMBERS|PAC-PACKS|PCS-PIECES|" & _
            "PRS-PAIRS|QTL-QUINTAL|ROL-ROLLS|SET-SETS|SQF-SQUARE FEET|SQM-" & _
            "SQUARE METERS|SQY-SQUARE YARDS|TBS-TABLETS|TGM-TEN GROSS|THD-" & _
            "THOUSANDS|TON-TONNES|TUB-TUBES|UGS-US GALLONS|UNT-" & _
            "UNITS|YDS-YARDS|OTH-OTHERS|"
        Catch ex As Exception
            XtraMessageBox.Show("[UQCList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return str
    End Function
    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    Private Sub xtraHSNMst_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Releases the connection opened in the constructor.
        If Not IsNothing(_CONN) Then _CONN.Dispose()
    End Sub
    Private Sub FLX_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit
        Select Case e.Col
            ' On an HSN edit, a unique code moves the cursor right to UQC, while a duplicate is
            ' blanked to a single space and the cursor stays on the cell.
            Case _fcol.hsn
                If Not IsDuplicate(e.Row) Then
                    FLX.Col = e.Col + 1
                Else
                    FLX(e.Row, e.Col) = " "
                    FLX.Col = e.Col
                End If
            ' The description is the last visible column, so the cursor wraps to the next row: to
            ' UQC if that row already has a code, otherwise to HSN.
            Case _fcol.hsndesc
                If Not e.Row = FLX.Rows.Count - 1 Then
                    FLX.Row = e.Row + 1
                    If FLX.GetDataDisplay(e.Row + 1, _fcol.hsn).Trim.Length > 0 Then
                        FLX.Col = _fcol.uqc
                    Else
                        FLX.Col = _fcol.hsn
                    End If
                Else
                    ' After the description on the last row, focus goes to the Save button.
                    BTN_SAVE.Focus()
                End If
            ' Any other column steps one to the right; for example, UQC moves on to the
            ' description.
            Case Else
                FLX.Col = e.Col + 1
        End Select
        FLX.Focus()
    End Sub
    Private Sub LoadHSN()
        Dim str As String = ""
        Dim dt As New DataTable
        Dim count As Integer = 0
        Try
            ' Grouping by hsn returns one row per code, so the grid starts without repeated codes.
            str = "select * from hsnmst group by hsn order by hsn;"
            dt = _COMMN.GetData(str, _CONN, False)
            ' One extra row is needed for the fixed header, so with no saved codes only the header
            ' remains.
            FLX.Rows.Count = dt.Rows.Count + 1
            If dt.Rows.Count > 0 Then
                FLX.BeginUpdate()
                For Each dr As DataRow In dt.Rows
                    count += 1
                    ' The serial number is zero-padded to three digits, so row 7 shows "007".
                    FLX(count, _fcol.srno) = count.ToString("000")
                    FLX(count, _fcol.desc1) = dr("DESC1")
                    FLX(count, _fcol.hsn) = dr("HSN")
                    FLX(count, _fcol.uqc) = dr("UQC")
                    FLX(count, _fcol.hsndesc) = dr("HSNDESC")
                    ' The saved key is kept in the hidden ID column.
                    FLX(count, _fcol.id) = dr("TRNASID")
                Next
                FLX.EndUpdate()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadHSN]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub
    Private Sub LoadHSNFromBtran()
        Dim dt As New DataTable
        Dim str As String = ""
        Dim count As Integer = 0
        Try
            ' Padding each code to 45 characters with leading zeros makes shorter numeric codes
            ' sort first, so "85" comes before "8471".
            str = "select desc1,hsncode from btrans group by hsncode order by lpad(hsncode,45,'0');"
            dt = _COMMN.GetData(str, _CONN, False)
            For Each dr As DataRow In dt.Rows
                ' Relies on LoadHSN having filled the grid first, so codes already in hsnmst are
                ' not added again.
                If Not IsHSNExisted(dr("hsncode")) Then
                    ' Each new row takes its index from the added row, which also becomes its
                    ' serial number.
                    count = FLX.Rows.Add().Index
                    FLX(count, _fcol.srno) = count.ToString("000")
                    FLX(count, _fcol.desc1) = dr("desc1")
                    FLX(count, _fcol.hsn) = dr("hsncode")
                    FLX(count, _fcol.hsndesc) = ""
                    FLX(count, _fcol.uqc) = ""
                    ' ID 0 marks a row that came from btrans and has not yet been saved.
                    FLX(count, _fcol.id) = 0
                End If
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[LoadHSNFromBtran]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dt) Then dt.Dispose()
        End Try
    End Sub
    Private Function IsHSNExisted(ByVal hsncode As String) As Boolean
        IsHSNExisted = False
        Try
            With FLX
                ' Row 0 is the header, so the search starts at row 1; the match is trimmed and
                ' case-insensitive.
                For i = 1 To .Rows.Count - 1
                    If .GetDataDisplay(i, _fcol.hsn).Trim.ToUpper = hsncode.ToUpper.Trim Then
                        IsHSNExisted = True
                        Exit For
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsHSNExisted]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub BTN_SAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_SAVE.Click
        If SaveHSNMst() Then XtraMessageBox.Show("HSN/SAC have been saved successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    Private Function SaveHSNMst() As Boolean
        SaveHSNMst = False
        Dim ok As Boolean = True
        Dim id As Integer = 0
        Dim str As String = ""
        Try
            ' The button stays disabled during the save so a second click cannot start another
            ' save while this one runs.
            BTN_SAVE.Enabled = False
            Me.Refresh()
            Me.Cursor = Cursors.WaitCursor
            With FLX
                ' Every saved code is deleted before any insert, so the table is rebuilt only from
                ' the grid. The delete and the inserts run in one transaction, so an error partway
                ' through brings the saved codes back.
                str = "start transaction; delete from hsnmst;"
                ' If the delete fails, the function leaves with its result still False, and the
                ' Finally block rolls back.
                If Not _Services.ExecuteQuery(str, True, _CONN) Then Exit Function
                For i = 1 To .Rows.Count - 1
                    ' Rows with a blank code are skipped, and because the table was emptied they
                    ' are not saved at all.
                    If .GetDataDisplay(i, _fcol.hsn).Trim.Length > 0 Then
                        ' A new key is requested for each inserted row on the same connection as
                        ' the open transaction.
                        id = _Services.GetMaxNo("hsnmst", "trnasid", "", _CONN)
                        str = "insert into hsnmst (trnasid,hsn,uqc,hsndesc,desc1) values (" & id & ",'" & MySqlHelper.EscapeString(.GetDataDisplay(i, _fcol.hsn)) & "','" & MySqlHelper.EscapeString(.GetDataDisplay(i, _fcol.uqc)) & "','" & MySqlHelper.EscapeString(.GetDataDisplay(i, _fcol.hsndesc)) & "','" & MySqlHelper.EscapeString(.GetDataDisplay(i, _fcol.desc1)) & "');"
                        ' The grid ID is updated only when the insert reports success. If an
                        ' insert fails, the save returns False and is rolled back.
                        If _Services.ExecuteQuery(str, True, _CONN) Then .Item(i, _fcol.id) = id Else ok = False
                    End If
                Next
            End With
            ' The result becomes True only here, after every insert has succeeded.
            SaveHSNMst = ok
        Catch ex As Exception
            XtraMessageBox.Show("[SaveHSNMst]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Commits only when the result is True; an early exit, a failed insert or an exception
            ' leaves it False and rolls back.
            _Services.ExecuteQuery(If(SaveHSNMst, "commit;", "rollback;"), True, _CONN)
            BTN_SAVE.Enabled = True
            Me.Refresh()
            Me.Cursor = Cursors.Default
        End Try
    End Function
    Private Function IsDuplicate(ByVal irow As Integer) As Boolean
        IsDuplicate = False
        Dim val As String = FLX.GetDataDisplay(irow, _fcol.hsn)
        Try
            With FLX
                ' The edited row itself is skipped so that it is not compared with its own code.
                For i = 1 To .Rows.Count - 1
                    If Not i = irow Then
                        ' The comparison is trimmed and case-insensitive, so "abc " matches "ABC".
                        ' A blank cell is never treated as a duplicate.
                        If val.Trim.Length > 0 AndAlso .GetDataDisplay(i, _fcol.hsn).Trim.ToUpper = val.Trim.ToUpper Then
                            XtraMessageBox.Show("Duplicate HSN/SAC.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            IsDuplicate = True
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[IsDuplicate]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    Private Sub xtraHSNMst_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F9 with no modifier closes the form by clicking the Close button, so it takes the same
        ' path as a mouse click.
        If Not e.Shift And Not e.Control And Not e.Alt And e.KeyCode = Keys.F9 Then BTN_CLOSE.PerformClick() 'F9

        ' Ctrl+S without Shift or Alt runs the same save handler as the Save button.
        If Not e.Shift And e.Control And Not e.Alt And e.KeyCode = Keys.S Then BTN_SAVE.PerformClick() 'Ctrl+S
    End Sub
End Class
