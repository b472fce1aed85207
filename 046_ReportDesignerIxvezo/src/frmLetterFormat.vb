''' <summary>
''' Edits a letter header and footer and passes them on as a one-row, two-column DataTable. On Load,
''' the text boxes are filled from dTable's first row if one exists. On OK, the row is rebuilt and
''' handed to a Designer or a frmConfirmationLedger, depending on lFlag. Each target is constructed
''' with _DatabaseName.
''' </summary>
Public Class frmLetterFormat
    Public dTable As New DataTable
    Public _DatabaseName As String = ""
    Public lFlag As Boolean = True

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Clearing first means the Count check below always adds exactly one row; the columns are
        ' only created on first use.
        dTable.Rows.Clear()
        If dTable.Columns.Count = 0 Then
            dTable.Columns.Add("LetterHeader")
            dTable.Columns.Add("LetterFooter")
        End If
        If dTable.Rows.Count = 0 Then
            dTable.Rows.Add()
        End If

        dTable.Rows(0).Item(0) = rtLetterHeader.Text
        dTable.Rows(0).Item(1) = rtLetterFooter.Text
        ' The receiving form's existing table is cleared and then replaced by this form's dTable
        ' reference.
        If lFlag Then
            Dim fmd As New Designer(_DatabaseName)
            fmd.dTable.Clear()
            fmd.dTable = dTable
            fmd.Focus()
        Else
            Dim fmd As New frmConfirmationLedger(_DatabaseName)
            fmd.dtLetter.Clear()
            fmd.dtLetter = dTable
            fmd.Focus()
        End If
        Me.Close()
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmLetterFormat_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            If dTable.Rows.Count > 0 Then
                ' Column 0 is read as the header and column 1 as the footer, the same order btnOk
                ' writes them.
                rtLetterHeader.Text = dTable.Rows(0).Item(0)
                rtLetterFooter.Text = dTable.Rows(0).Item(1)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "GARRETRA Message")
        End Try
    End Sub
End Class
