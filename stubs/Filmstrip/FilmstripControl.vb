' Stand-in for Filmstrip.FilmstripControl / Filmstrip.FilmstripImage (the Filmstrip image strip control).
Namespace Filmstrip

    ''' <summary>An image in the strip, known by its Id, with a description shown under it.</summary>
    Public Class FilmstripImage
        Public Id As Integer
        Public Image As Image
        Public Description As String

        Public Sub New(ByVal id As Integer, ByVal image As Image, ByVal description As String)
            Me.Id = id
            Me.Image = image
            Me.Description = description
        End Sub
    End Class

    ''' <summary>
    ''' Shows the selected image large, with its description, above a row of thumbnails of every
    ''' image added. Clicking a thumbnail selects it.
    ''' </summary>
    Public Class FilmstripControl
        Inherits UserControl

        Private ReadOnly mImages As New List(Of FilmstripImage)
        Private ReadOnly mMain As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom}
        Private ReadOnly mCaption As New Label With {.Dock = DockStyle.Bottom, .Height = 18, .TextAlign = ContentAlignment.MiddleCenter}
        Private ReadOnly mStrip As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 70, .AutoScroll = True, .WrapContents = False}
        Private mSelectedID As Integer

        ''' <summary>Accepted and stored; the stand-in has no description editing.</summary>
        Public Property EditDescriptionAccelerator As Keys

        Public Sub New()
            Controls.Add(mMain)
            Controls.Add(mCaption)
            Controls.Add(mStrip)
        End Sub

        Public Property ControlBackground As Color
            Get
                Return mMain.BackColor
            End Get
            Set(ByVal value As Color)
                mMain.BackColor = value
                mStrip.BackColor = value
            End Set
        End Property

        ''' <summary>A copy of the images in the order added, so callers may remove while looping.</summary>
        Public ReadOnly Property ImagesCollection As FilmstripImage()
            Get
                Return mImages.ToArray()
            End Get
        End Property

        Public Property SelectedImageID As Integer
            Get
                Return mSelectedID
            End Get
            Set(ByVal value As Integer)
                Dim img As FilmstripImage = mImages.Find(Function(i) i.Id = value)
                If img Is Nothing Then Return
                mSelectedID = value
                mMain.Image = img.Image
                mCaption.Text = img.Description
                For Each thumb As Control In mStrip.Controls
                    thumb.BackColor = If(CInt(thumb.Tag) = value, SystemColors.Highlight, mStrip.BackColor)
                Next
            End Set
        End Property

        Public Sub AddImage(ByVal image As FilmstripImage)
            mImages.Add(image)
            Dim thumb As New PictureBox With {.Image = image.Image, .SizeMode = PictureBoxSizeMode.Zoom, .Size = New Size(60, 60), .Tag = image.Id, .Padding = New Padding(2)}
            AddHandler thumb.Click, Sub(s, e) SelectedImageID = CInt(DirectCast(s, Control).Tag)
            mStrip.Controls.Add(thumb)
            If mImages.Count = 1 Then SelectedImageID = image.Id
        End Sub

        Public Sub RemoveImage(ByVal id As Integer)
            mImages.RemoveAll(Function(i) i.Id = id)
            For Each thumb As Control In mStrip.Controls
                If CInt(thumb.Tag) = id Then mStrip.Controls.Remove(thumb) : thumb.Dispose() : Exit For
            Next
            If mSelectedID = id Then
                mSelectedID = 0 : mMain.Image = Nothing : mCaption.Text = ""
                If mImages.Count > 0 Then SelectedImageID = mImages(0).Id
            End If
        End Sub

        Public Sub ClearAllImages()
            mImages.Clear()
            For Each thumb As Control In mStrip.Controls.Cast(Of Control).ToList()
                thumb.Dispose()
            Next
            mStrip.Controls.Clear()
            mSelectedID = 0 : mMain.Image = Nothing : mCaption.Text = ""
        End Sub
    End Class

End Namespace
