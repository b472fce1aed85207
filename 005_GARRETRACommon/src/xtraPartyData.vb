''' <summary>
''' Shows a dialog for editing a party name and three address lines, and returns them as a
''' DataTable. xShow fills the text boxes, waits on ShowDialog, then returns the table field. OK
''' closes only after SetData adds a trimmed, uppercased row. The close button sets the table to
''' Nothing, so the caller gets Nothing. Escape closes with no row added, so the caller gets an
''' empty table.
''' </summary>
Public Class xtraPartyData
    Private _DTBLE As DataTable
#Region "SHOWING DATA"
    Public Sub New()
        MyBase.New()

        InitializeComponent()

        _DTBLE = New DataTable
        _DTBLE.Columns.Add("PARTY", GetType(String)).DefaultValue = " "
        _DTBLE.Columns.Add("ADD1", GetType(String)).DefaultValue = " "
        _DTBLE.Columns.Add("ADD2", GetType(String)).DefaultValue = " "
        _DTBLE.Columns.Add("ADD3", GetType(String)).DefaultValue = " "
    End Sub

    Public Function xShow(parant As Form, Party As String, Add1 As String, Add2 As String, Add3 As String) As DataTable
        Me.Text = "Party Extra Details"

        TXT_NAME.Text = Party
        TXT_ADD1.Text = Add1
        TXT_ADD2.Text = Add2
        TXT_ADD3.Text = Add3

        Me.ShowDialog(parant)

        Return _DTBLE
    End Function

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        _DTBLE = Nothing
        Me.Close()
    End Sub
#End Region


    ''' <summary>
    ''' Returns True only when a row was added. A blank or whitespace-only name shows an error and
    ''' refocuses the name box, so the dialog stays open.
    ''' </summary>
    Private Function SetData() As Boolean
        SetData = False
        Try
            If TXT_NAME.Text.Trim.Length > 0 Then
                Dim dRow As DataRow = _DTBLE.NewRow()

                dRow("PARTY") = TXT_NAME.Text.Trim.ToUpper
                dRow("ADD1") = TXT_ADD1.Text.Trim.ToUpper
                dRow("ADD2") = TXT_ADD2.Text.Trim.ToUpper
                dRow("ADD3") = TXT_ADD3.Text.Trim.ToUpper

                _DTBLE.Rows.Add(dRow)

                SetData = True
            Else
                DevExpress.XtraEditors.XtraMessageBox.Show("Name not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

                TXT_NAME.SelectAll()
                TXT_NAME.Focus()
            End If
        Catch ex As Exception
            ' Removes any rows, so a failure hands the caller no row from this attempt.
            _DTBLE.Rows.Clear()
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        If SetData() Then Me.Close()
    End Sub

    Private Sub xtraPartyData_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        ' Escape closes the dialog only when no Shift, Control or Alt key is held.
        If (Not e.Shift) And (Not e.Control) And (Not e.Alt) Then
            Select Case e.KeyCode
                Case Keys.Escape : Me.Close()
            End Select
        End If
    End Sub
End Class
