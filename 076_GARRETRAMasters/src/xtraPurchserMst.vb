' Maintains a list of purchasers, each with a percentage, edited in a C1FlexGrid and saved row by
' row to the purchermst table over one MySQL connection opened in the constructor. xShow lays out
' the columns through SetGrid, fills the grid through LoadPurchasers, then shows the form. Edits
' arrive in FLX_AfterEdit: IsValidated checks a new name for duplicates before the cursor moves to
' the percentage column. A percentage in the range above 0 up to 100 triggers SaveData, which
' updates or inserts depending on the hidden id column. Every grid access goes through the column
' indexes in _fcol, which SetGrid fills.
Imports C1.Win.C1FlexGrid
Public Class xtraPurchserMst
    Private _Services As RaldaDor.Services.Fetch
    Private _COMMN As GARRETRA.Common.comfunc
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection

    Public Sub New(ByVal database As String)
        Me.InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(database)
        _COMMN = New GARRETRA.Common.comfunc()
        ' The one connection is kept for the form's lifetime and passed to every query. A failed
        ' Open only shows a message, and construction still finishes.
        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    Public Sub xShow(ByVal parent As Form)
        Me.Text = "Purchaser Master"
        ' SetGrid must run before LoadPurchasers, because the load writes cells through the _fcol
        ' indexes. Until SetGrid sets them, those indexes are all zero.
        SetGrid()
        LoadPurchasers()
        Me.Show(parent)
    End Sub
    Private Sub SetGrid()
        Dim i As Integer = 0
        Try
            With _fcol
                .srno = 0
                .purchaser = 1
                .perc = 2
                .id = 3


            End With
            With FLX
                ' Starts with the fixed header row plus one blank row. LoadPurchasers resets the
                ' row count afterwards.
                .Rows.Count = 2
                .Rows.Fixed = 1
                .Cols.Count = 4
                .Cols(_fcol.srno).Caption = "SR NO"
                .Cols(_fcol.purchaser).Caption = "PURCHASER"
                .Cols(_fcol.perc).Caption = "%"
                .Cols(_fcol.id).Caption = "ID"
                .Cols(_fcol.srno).Width = 45
                .Cols(_fcol.purchaser).Width = 200
                .Cols(_fcol.perc).Width = 100
                .Cols(_fcol.id).Visible = False
                .Cols(_fcol.perc).DataType = GetType(System.Double)
                .Cols(_fcol.perc).Format = "0.000"

                ' Adds up the widths of the visible columns other than purchaser, so that the
                ' purchaser column takes the rest of the grid width. With id hidden, that sum is
                ' 45 + 100 = 145. A 600-wide grid then gives the purchaser column 600 - 145 - 20 =
                ' 435.
                For j As Integer = 0 To .Cols.Count - 1
                    If .Cols(j).Visible Then
                        If j <> _fcol.purchaser Then
                            i = i + .Cols(j).Width
                        End If
                    End If
                Next
                .Cols(_fcol.purchaser).Width = Me.FLX.Width - i - 20
            End With

        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetGrid]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub
    Private Sub FLX_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles FLX.AfterEdit

        Select Case e.Col
            Case _fcol.purchaser
                ' A duplicate name is replaced by a single space and the cursor stays in that
                ' cell. An accepted name moves the cursor one column right, to the percentage
                ' column.
                If IsValidated(e.Row) Then
                    FLX.Col = e.Col + 1
                Else
                    FLX(e.Row, e.Col) = " "
                    FLX.Col = e.Col
                End If
            Case _fcol.perc
                ' Val reads the displayed text, so 0, negatives and anything over 100 are
                ' rejected. For example, 100 is accepted and 100.5 is not. Nothing is saved when
                ' the value is rejected.
                If Val(FLX.GetDataDisplay(e.Row, _fcol.perc)) <= 0 Or _
                        Val(FLX.GetDataDisplay(e.Row, _fcol.perc)) > 100 Then

                    DevExpress.XtraEditors.XtraMessageBox.Show("Invalid purchaser percentage.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    FLX.Col = _fcol.perc
                    FLX.Row = e.Row
                Else
                    SaveData(e.Row)
                    ' After a save the cursor goes to the next row. On the last row a new row is
                    ' appended, and its SR NO is the plain row index (for example "5"), not the
                    ' zero-padded form used by LoadPurchasers.
                    If e.Row <> FLX.Rows.Count - 1 Then
                        FLX.Row = e.Row + 1
                        FLX.Col = _fcol.purchaser
                    Else
                        FLX.Row = FLX.Rows.Add.Index
                        FLX(FLX.Row, _fcol.srno) = FLX.Row.ToString
                        FLX.Col = _fcol.purchaser
                    End If
                End If
        End Select
        FLX.Focus()

    End Sub

    Private Function SaveData(ByVal iRow As Integer) As Boolean
        SaveData = False
        Dim strInsery As String = ""
        Dim itemid As Integer = Val(FLX.GetDataDisplay(iRow, _fcol.id))
        Dim purchaser As String = FLX.GetDataDisplay(iRow, _fcol.purchaser).Trim.ToUpper
        Dim perc As Double = Val(FLX.GetDataDisplay(iRow, _fcol.perc))
        Try
            ' A blank name writes nothing, whatever the percentage is.
            If purchaser.Length > 0 Then
                ' A positive hidden id means the row already exists in the table, so it is updated
                ' by trnasid. The name is trimmed, upper-cased and escaped before it goes into the
                ' SQL text.
                If itemid > 0 Then
                    strInsery = "update purchermst set pname='" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(purchaser) & "',perc=" & perc & " where (trnasid=" & itemid & "); commit;"
                Else
                    ' A new row gets its id from GetMaxNo on purchermst.trnasid.
                    itemid = _Services.GetMaxNo("purchermst", "trnasid", "", _CONN)
                    strInsery = "insert into purchermst (trnasid,pname,perc) values (" & itemid & ",'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(purchaser) & "'," & perc & "); commit;"
                End If
                If strInsery.Trim.Length > 0 Then
                    If _Services.ExecuteQuery(strInsery, True, _CONN) Then
                        ' The id is written back only when ExecuteQuery reports success. After
                        ' that, later edits of the same row take the update branch instead of
                        ' inserting again.
                        FLX(iRow, _fcol.id) = itemid
                    End If
                End If
            End If
        Catch ex As Exception
            SaveData = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SaveData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub LoadPurchasers()
        Dim strQuery As String = ""
        Dim oDs As New DataTable
        Dim i As Integer = 0
        Try
            Try
                strQuery = "select * from purchermst order by pname;"
                oDs = _COMMN.GetData(strQuery, _CONN, False)
                ' The row count is the number of records plus the header row. With no records it
                ' stays at 1, and the else branch adds one blank row to type into.
                FLX.Rows.Count = oDs.Rows.Count + 1
                If oDs.Rows.Count > 0 Then
                    FLX.BeginUpdate()
                    For Each oRow As DataRow In oDs.Rows
                        i = i + 1
                        ' Loaded rows get a three-digit SR NO, so the seventh row shows "007".
                        FLX(i, _fcol.srno) = i.ToString("000")
                        FLX(i, _fcol.purchaser) = oRow.Item("PNAME")
                        FLX(i, _fcol.perc) = oRow.Item("PERC")
                        FLX(i, _fcol.id) = oRow.Item("TRNASID")
                    Next
                    FLX.EndUpdate()
                Else
                    'first time purchaser 
                    FLX.Row = FLX.Rows.Add.Index
                    FLX(FLX.Row, _fcol.srno) = FLX.Row.ToString
                    FLX.Col = _fcol.purchaser
                End If
            Catch ex As Exception
                DevExpress.XtraEditors.XtraMessageBox.Show("[LoadPurchasers]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Finally
            ' The DataTable is disposed whether the load succeeded or failed.
            If Not IsNothing(oDs) Then oDs.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Compares the edited row's name, trimmed and upper-cased, against every other data row. The
    ''' first match shows a message and returns False. With no match the result stays True, and an
    ''' exception also leaves it True after its message.
    ''' </summary>
    Private Function IsValidated(ByVal irow As Integer) As Boolean
        IsValidated = True
        Dim itemName As String = FLX.GetDataDisplay(irow, _fcol.purchaser)
        Try
            With FLX
                For i As Integer = 1 To .Rows.Count - 1
                    If i <> irow Then
                        If .GetDataDisplay(i, _fcol.purchaser).Trim.ToUpper = itemName.Trim.ToUpper Then
                            DevExpress.XtraEditors.XtraMessageBox.Show("Purchaser already existed.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Return False
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[IsValidated]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function
    ''' <summary>
    ''' Holds the grid column index for each field. SetGrid assigns the indexes and every other
    ''' method reads them.
    ''' </summary>
    Public Structure fcol
        Dim srno As Integer
        Dim purchaser As Integer
        Dim perc As Integer
        Dim id As Integer
    End Structure

    Dim _fcol As fcol

    Private Sub xtraHSNMst_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9 with no Shift, Control or Alt closes the form through the close button's click
        ' handler.
        If Not e.Shift And Not e.Control And Not e.Alt And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If
    End Sub

End Class
