''' <summary>
''' Shows the picture printed at the top of a Windows-based design and takes its printed width
''' and height (hundredths of an inch, as SLPrint.Images draws it). OK writes them into row 0 of
''' dtImageSize (ImageHorz, ImageVert), which the design saves with the picture path.
''' </summary>
Public Class frmImage
    Inherits System.Windows.Forms.Form

    Public FileImage As String = ""
    Public dtImageSize As DataTable
    Private _databaseName As String = ""

    Private picImage As New PictureBox
    Private txtHorz As New TextBox
    Private txtVert As New TextBox
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New(ByVal databaseName As String)
        _databaseName = databaseName
        Me.Text = "Image"
        Me.ClientSize = New Size(520, 360)
        Me.StartPosition = FormStartPosition.CenterParent
        picImage.SetBounds(10, 10, 500, 280)
        picImage.SizeMode = PictureBoxSizeMode.Zoom
        picImage.BorderStyle = BorderStyle.FixedSingle
        Dim lblHorz As New Label With {.Text = "Width", .AutoSize = True, .Location = New Point(10, 303)}
        txtHorz.SetBounds(60, 300, 60, 20)
        Dim lblVert As New Label With {.Text = "Height", .AutoSize = True, .Location = New Point(135, 303)}
        txtVert.SetBounds(185, 300, 60, 20)
        btnOk.Text = "&OK"
        btnOk.SetBounds(350, 325, 75, 25)
        btnCancel.Text = "&Cancel"
        btnCancel.SetBounds(435, 325, 75, 25)
        Me.Controls.AddRange(New Control() {picImage, lblHorz, txtHorz, lblVert, txtVert, btnOk, btnCancel})
        Me.AcceptButton = btnOk
        Me.CancelButton = btnCancel
    End Sub

    Private Sub frmImage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If FileImage.Trim <> "" AndAlso IO.File.Exists(FileImage) Then
            ' A copy is shown, so the file is not kept locked while the form is open.
            Using img As Image = Image.FromFile(FileImage)
                picImage.Image = New Bitmap(img)
            End Using
        End If
        ' Without stored sizes the fields start at SLPrint.Images' own defaults.
        If Not IsNothing(dtImageSize) AndAlso dtImageSize.Rows.Count > 0 Then
            txtHorz.Text = dtImageSize.Rows(0)("ImageHorz").ToString
            txtVert.Text = dtImageSize.Rows(0)("ImageVert").ToString
        Else
            txtHorz.Text = "700"
            txtVert.Text = "150"
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If Not IsNothing(dtImageSize) Then
            If dtImageSize.Rows.Count = 0 Then dtImageSize.Rows.Add()
            dtImageSize.Rows(0)("ImageHorz") = Val(txtHorz.Text)
            dtImageSize.Rows(0)("ImageVert") = Val(txtVert.Text)
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not IsNothing(picImage.Image) Then picImage.Image.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
