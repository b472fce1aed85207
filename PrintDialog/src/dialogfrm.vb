''' <summary>
''' Asks which print format and how many copies. The formats are the comma-separated names in the
''' Print column of the settings rows the caller passes (one row per company setting of the menu),
''' each offered as Name(Type) with the type at the same place of the Type column (Tools >
''' Preference writes the two lists side by side), e.g. "Invoice(DOS)"; the callers print the
''' design Name as a Type print. After the dialog, GetCopies is 0 and GetFormat empty when the
''' user cancelled.
''' </summary>
Public Class dialogfrm
    Inherits System.Windows.Forms.Form

    Private ReadOnly lst_Format As New ListBox With {.Dock = DockStyle.Fill, .IntegralHeight = False}
    Private ReadOnly num_Copies As New NumericUpDown With {.Minimum = 0, .Maximum = 99, .Value = 1, .Width = 60}
    Private ReadOnly btn_OK As New Button With {.Text = "&Print", .DialogResult = DialogResult.OK}
    Private ReadOnly btn_Cancel As New Button With {.Text = "&Cancel", .DialogResult = DialogResult.Cancel}
    Private mCopies As Integer
    Private mFormat As String = ""

    Public Sub New()
        Text = "Print"
        StartPosition = FormStartPosition.CenterParent
        FormBorderStyle = FormBorderStyle.FixedDialog
        MinimizeBox = False : MaximizeBox = False
        Size = New Size(320, 260)
        Dim bottom As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 34, .FlowDirection = FlowDirection.RightToLeft}
        bottom.Controls.AddRange(New Control() {btn_Cancel, btn_OK, num_Copies, New Label With {.Text = "Copies", .AutoSize = True, .Padding = New Padding(0, 6, 0, 0)}})
        Controls.Add(lst_Format)
        Controls.Add(bottom)
        AcceptButton = btn_OK
        CancelButton = btn_Cancel
    End Sub

    ''' <summary>The formats offered by the settings rows, without repeats, in the order found.</summary>
    Public Shared Function GetFormats(ByVal Settings As DataTable) As List(Of String)
        Dim formats As New List(Of String)
        If Settings Is Nothing OrElse Not Settings.Columns.Contains("Print") Then Return formats
        For Each r As DataRow In Settings.Rows
            If IsDBNull(r("Print")) Then Continue For
            Dim types() As String = If(Settings.Columns.Contains("Type"), r("Type").ToString, "").Split(","c)
            Dim names() As String = r("Print").ToString.Split(","c)
            For n As Integer = 0 To names.Length - 1
                Dim f As String = names(n).Trim
                If f <> "" AndAlso Not f.Contains("(") AndAlso n < types.Length AndAlso types(n).Trim <> "" Then f &= "(" & types(n).Trim & ")"
                If f <> "" AndAlso Not formats.Contains(f) Then formats.Add(f)
            Next
        Next
        Return formats
    End Function

    Public Sub ShowPrintDialog(ByVal Parent As Form, ByVal MenuType As Integer, ByVal CompanyID As Integer, ByVal Settings As DataTable)
        lst_Format.Items.Clear()
        For Each f As String In GetFormats(Settings)
            lst_Format.Items.Add(f)
        Next
        If lst_Format.Items.Count > 0 Then lst_Format.SelectedIndex = 0
        If ShowDialog(Parent) = DialogResult.OK Then
            mCopies = CInt(num_Copies.Value)
            mFormat = If(lst_Format.SelectedItem Is Nothing, "", lst_Format.SelectedItem.ToString)
        Else
            mCopies = 0
            mFormat = ""
        End If
    End Sub

    Public Function GetCopies() As Integer
        Return mCopies
    End Function

    Public Function GetFormat() As String
        Return mFormat
    End Function

End Class
