' A modal lookup dialog that searches item-master records by name prefix and hands back the chosen
' record as a one-row DataTable. The constructor builds the empty result table and lays out a
' five-column grid. ShowGUI positions the form, sizes the description column and seeds the search
' box, then blocks until the dialog closes. Each change to the search text re-queries the database
' and refills the grid. Enter or a double-click copies the current grid row into the shared result
' table and closes the form, so closing with Escape returns a table with no rows.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports DevExpress.XtraEditors


Public Class UC_Activity
    Dim mysql_con As MySqlConnection
    Dim return_data As DataTable
    Dim comon_func As GARRETRA.Common.comfunc

    ''' <summary>
    ''' Grid column indices, set once in InizializeCtrls; every grid read and write goes through
    ''' them, so a column can be moved by changing only those assignments.
    ''' </summary>
    Private flxcol As flxcols

    Private i_Left As Integer
    Private i_Top As Integer

    Public Structure flxcols
        Dim act_cod As Integer
        Dim act_desc As Integer
        Dim act_rate As Integer
        Dim act_id As Integer
        Dim act_unit As Integer
    End Structure

    ''' <summary>
    ''' iLeft and iTop are kept for ShowGUI. return_data must exist before InizializeCtrls adds its
    ''' columns.
    ''' </summary>
    Public Sub New(ByVal mysqlcon As MySqlConnection, ByVal iLeft As Integer, ByVal iTop As Integer)

        ' This call is required by the designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.
        i_Left = iLeft
        i_Top = iTop
        comon_func = New comfunc
        mysql_con = mysqlcon

        return_data = New DataTable



        InizializeCtrls()
    End Sub

    Private Sub InizializeCtrls()
        Dim Fetch As RaldaDor.Services.Fetch = New RaldaDor.Services.Fetch
        Try

            ' SetActivity fills these columns from grid display strings, and the DataTable
            ' converts them to these types; a failed conversion lands in SetActivity's Catch.
            Me.return_data.Columns.Add("TRNASID", GetType(Integer))
            Me.return_data.Columns.Add("ITEMNAME", GetType(String))


            Me.return_data.Columns.Add("ITEMDESC", GetType(String))

            Me.return_data.Columns.Add("ITEMSALERATE", GetType(Double))


            Me.return_data.Columns.Add("PER", GetType(String))
            With flxcol
                .act_cod = 0
                .act_desc = 1
                .act_rate = 2
                .act_id = 3
                .act_unit = 4
            End With
            With Me.FLX_LIST
                .AllowEditing = False
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row

                ' One fixed header row means data rows start at index 1, which is why Search, the
                ' arrow keys and SetActivity all treat row 1 as the first item.
                .Rows.Count = 1
                .Rows.Fixed = 1

                .Cols.Count = 5
                ' With no fixed columns, index 0 is the activity code column itself.
                .Cols.Fixed = 0

                .Cols(Me.flxcol.act_cod).Caption = "ACTIVITY CODE"
                .Cols(Me.flxcol.act_desc).Caption = "DESCRIPTION"
                .Cols(Me.flxcol.act_rate).Caption = "RATE"
                .Cols(Me.flxcol.act_id).Caption = "ID"
                .Cols(Me.flxcol.act_unit).Caption = "act_unit"


                .Cols(flxcol.act_cod).Width = 110
                ' A placeholder width; SetGrdColWidth recomputes it when ShowGUI runs.
                .Cols(flxcol.act_desc).Width = 10
                .Cols(flxcol.act_rate).Width = 90

                ' Hidden columns still hold the id and unit that SetActivity reads back.
                .Cols(Me.flxcol.act_id).Visible = False
                .Cols(Me.flxcol.act_unit).Visible = False

                .Cols(Me.flxcol.act_cod).StyleNew.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter

            End With
            Fetch.SetFlexGridAppearance(Me, New System.Drawing.Color, 0, C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter)
        Catch ex As Exception
            XtraMessageBox.Show("[InizializeCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
        End Try
    End Sub
    Public Function ShowGUI(ByVal parent As Form, ByVal SearchText As String) As DataTable
        Me.StartPosition = FormStartPosition.Manual
        Me.Left = i_Left
        Me.Top = i_Top
        Me.SetGrdColWidth()
        Me.TXT_SEARCH.Text = SearchText
        ' The End keystroke is queued and processed once the dialog's message loop runs, so it
        ' acts on whichever control has focus then.
        SendKeys.Send("{END}")
        ' Blocks until SetActivity or the Escape handler calls Close.
        Me.ShowDialog(parent)
        ' The form is disposed here, so an instance serves one ShowGUI call only.
        MyBase.Dispose(True)
        GC.SuppressFinalize(Me)
        Return Me.return_data
    End Function
    ''' <summary>
    ''' Gives the description column whatever width the other visible columns leave. For example, a
    ''' 500-pixel grid with visible code (110) and rate (90) columns gives 500 - 200 - 20 = 280.
    ''' </summary>
    Private Sub SetGrdColWidth()
        Dim i_Row_Width As Integer = 0

        With Me.FLX_LIST
            For col As Integer = 0 To .Cols.Count - 1
                If .Cols(col).Visible Then
                    If col = Me.flxcol.act_desc Then
                        Continue For
                    End If
                    i_Row_Width += .Cols(col).Width
                End If
            Next
            .Cols(Me.flxcol.act_desc).Width = .Width - i_Row_Width - 20
        End With
    End Sub
    Private Sub Search()
        Dim strSQL As String = ""
        Dim tbl_data As DataTable = New DataTable
        Dim pointer As Integer = 0
        Try
            ' Prefix match: the text "ab" becomes like 'ab%', and an empty box lists every item.
            ' EscapeString keeps quotes in the text from ending the SQL literal.
            strSQL = "select * from itemmaster where (itemname like '" & MySqlHelper.EscapeString(Me.TXT_SEARCH.Text) & "%')" & " order by itemname;"
            tbl_data = Me.comon_func.GetData(strSQL, Me.mysql_con, False)
            With Me.FLX_LIST
                ' Resetting the count drops the previous results and leaves the header plus one
                ' row per record.
                .Rows.Count = tbl_data.Rows.Count + 1
                If tbl_data.Rows.Count > 0 Then
                    For Each dtrow As DataRow In tbl_data.Rows
                        pointer += 1
                        .Item(pointer, flxcol.act_cod) = dtrow("itemname")
                        .Item(pointer, flxcol.act_desc) = dtrow("itemdesc")
                        ' The rate is stored as formatted text, for example 12.5 becomes "12.50",
                        ' so SetActivity returns the two-decimal value.
                        .Item(pointer, Me.flxcol.act_rate) = Val(dtrow("itemsalerate")).ToString("0.00")
                        .Item(pointer, Me.flxcol.act_unit) = dtrow("per")
                        .Item(pointer, Me.flxcol.act_id) = dtrow("trnasid")
                    Next
                    .Row = 1
                Else
                    ' Row -1 means no selection, so SetActivity's iRow >= 1 check adds nothing.
                    .Row = -1
                End If
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[Search]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(tbl_data) Then
                tbl_data.Dispose()
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Closing here leaves return_data empty, which tells the caller nothing was chosen.
    ''' </summary>
    Private Sub UC_Activity_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub TXT_SEARCH_TextChanged(sender As Object, e As EventArgs) Handles TXT_SEARCH.TextChanged
        Search()

    End Sub

    Private Sub TXT_SEARCH_KeyDown(sender As Object, e As KeyEventArgs) Handles TXT_SEARCH.KeyDown
        ' Only unmodified keys are handled, so shifted or control arrows keep their normal
        ' text-box behaviour.
        If e.Shift = False And e.Control = False And e.Alt = False Then
            Select Case e.KeyCode
                Case Keys.Up
                    ' Up stops at row 1 so the selection never reaches the header. Setting Handled
                    ' keeps the caret in place while the grid moves.
                    If Me.FLX_LIST.Row > 1 And Me.FLX_LIST.Row <= Me.FLX_LIST.Rows.Count - 1 Then
                        e.Handled = True
                        Me.FLX_LIST.Row -= 1
                    End If
                Case Keys.Down
                    If Me.FLX_LIST.Row < Me.FLX_LIST.Rows.Count - 1 Then
                        e.Handled = True
                        Me.FLX_LIST.Row += 1
                    End If
                Case Keys.Enter
                    Me.SetActivity()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The shown callers ignore the Boolean result and rely only on return_data.
    ''' </summary>
    Private Function SetActivity() As Boolean
        Dim rtn As Boolean = False
        Dim iRow As Integer = Me.FLX_LIST.Row
        Dim dtrow As DataRow
        Try
            ' Clearing first keeps the result at most one row, even when Enter is pressed again
            ' after a failed attempt.
            Me.return_data.Clear()
            If iRow >= 1 Then
                With Me.FLX_LIST
                    dtrow = Me.return_data.NewRow


                    dtrow("TRNASID") = .GetDataDisplay(iRow, flxcol.act_id)
                    dtrow("ITEMNAME") = .GetDataDisplay(iRow, flxcol.act_cod)


                    dtrow("ITEMDESC") = .GetDataDisplay(iRow, flxcol.act_desc)


                    dtrow("PER") = .GetDataDisplay(iRow, Me.flxcol.act_unit)
                    dtrow("ITEMSALERATE") = .GetDataDisplay(iRow, Me.flxcol.act_rate)

                    Me.return_data.Rows.Add(dtrow)
                    Me.Close()
                End With
            End If
        Catch ex As Exception
            rtn = False
            XtraMessageBox.Show("[SetActivity]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dtrow) Then
                dtrow = Nothing
            End If
        End Try
        Return rtn
    End Function
    ''' <summary>
    ''' The helper reference is released when the form closes, after which Search can no longer
    ''' query.
    ''' </summary>
    Private Sub UC_Activity_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        comon_func = Nothing
    End Sub

    Private Sub FLX_LIST_DoubleClick(sender As Object, e As EventArgs) Handles FLX_LIST.DoubleClick
        Me.SetActivity()
    End Sub

    Private Sub FLX_LIST_Click(sender As Object, e As EventArgs) Handles FLX_LIST.Click
    End Sub

    ''' <summary>
    ''' Enter in the grid selects just as Enter in the search box does.
    ''' </summary>
    Private Sub FLX_LIST_KeyDown(sender As Object, e As KeyEventArgs) Handles FLX_LIST.KeyDown
        If e.Shift = False And e.Control = False And e.Alt = False Then
            If e.KeyCode = Keys.Enter Then
                Me.SetActivity()
            End If
        End If
    End Sub
End Class
