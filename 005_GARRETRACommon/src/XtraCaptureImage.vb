' Dialog that obtains one image for a caller and stores it in the ImageLocation folder under the
' caller's base name. The image comes either from a camera snapshot or from a file picked from
' disk. Callers set ImageLocation, then call XShowMe with the base name; after the modal dialog
' returns, ImageOutputFileName holds the stored file name. Panel buttons and function keys both
' funnel into ButtonPanelClick, and the selected tab page (0 camera, 1 browsed picture) decides
' which source SaveImage uses. Closing the form by any route disposes the camera control and the
' form itself.
Imports DevExpress.Skins
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraSplashScreen
Imports DevExpress.XtraBars.Docking2010
Imports System.Drawing.Imaging
Imports System.IO

Public Class XtraCaptureImage
    ''' <summary>
    ''' Destination folder; if it is blank, XShowMe refuses to show the dialog.
    ''' </summary>
    Private imgLocation As String
    ''' <summary>
    ''' Full path of the browsed file, reset to empty at the start of each browse attempt.
    ''' </summary>
    Private imgFileName As String
    ''' <summary>
    ''' Base name plus extension of the last save attempt, without the folder.
    ''' </summary>
    Private imgOutputName As String
    ''' <summary>
    ''' Base name passed to XShowMe; each save appends an extension to it.
    ''' </summary>
    Private imgOutputNameOriginal As String
    Private garretraComon As comfunc

    Sub New()
        InitializeComponent()
        InitSkins()
        garretraComon = New comfunc
        imgLocation = ""
    End Sub
    Public Sub InitSkins()
        ' AppearanceObject.DefaultFont is shared, so this also changes the default font of
        ' DevExpress controls created later in the process.
        AppearanceObject.DefaultFont = New Font("Segoe UI Semibold", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
    End Sub
    ''' <summary>
    ''' ImageLocation must be set before this call; the dialog is modal, so control returns only
    ''' after it closes.
    ''' </summary>
    Public Sub XShowMe(ByVal parent As Form, ByVal outputimagename As String)
        Me.Text = "Capture or Browse Image"
        CameraCtrl.DeviceNotFoundString = "No camera device detected"
        TabCtrl.ShowHeaderFocus = DevExpress.Utils.DefaultBoolean.False
        TabCtrl.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
        imgOutputNameOriginal = outputimagename

        ' A blank or whitespace-only folder shows an error and disposes the form without ever
        ' displaying it.
        If imgLocation.Trim().Length = 0 Then
            XtraMessageBox.Show("Invalid destination folder [ImageLocation]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        Else
            Me.ShowDialog(parent)
        End If
    End Sub

    Public Property ImageLocation() As String
        Get
            Return imgLocation
        End Get
        Set(ByVal value As String)
            imgLocation = value
        End Set
    End Property
    ''' <summary>
    ''' Nothing until a save is attempted; after a declined overwrite it still holds the name
    ''' computed for that attempt.
    ''' </summary>
    Public ReadOnly Property ImageOutputFileName() As String
        Get
            Return imgOutputName
        End Get
    End Property
    ''' <summary>
    ''' Runs on every form close, including after a successful save; any exception during disposal
    ''' is swallowed so closing is not interrupted.
    ''' </summary>
    Private Sub CloseMe()
        Try
            If Not IsNothing(CameraCtrl) Then CameraCtrl.Dispose()
            garretraComon = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub XtraCaptureImage_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub SimpleButton1_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub XtraCaptureImage_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Shortcuts map onto the panel button tags: F6 camera, F7 settings, F8 browse, Ctrl+S
        ' save, Esc cancel; each one requires that no other modifier is held.
        If e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Keys.F6 Then
            ButtonPanelClick(0)

        ElseIf e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Keys.F7 Then
            ButtonPanelClick(1)

        ElseIf e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Keys.F8 Then
            ButtonPanelClick(2)

        ElseIf e.Control = True And e.Alt = False And e.Shift = False And e.KeyCode = Keys.S Then
            ButtonPanelClick(3)

        ElseIf e.Control = False And e.Alt = False And e.Shift = False And e.KeyCode = Keys.Escape Then
            ButtonPanelClick(4)

        End If

    End Sub
    Private Sub WinUIBtnPanel_ButtonClick(sender As Object, e As ButtonEventArgs) Handles WinUIBtnPanel.ButtonClick
        Dim btn As WindowsUIButton
        btn = e.Button
        ' Each panel button's Tag must convert to Integer, or CType throws here.
        ButtonPanelClick(CType(CType(btn, DevExpress.XtraBars.Docking2010.WindowsUIButton).Tag, Integer))
    End Sub
    ''' <summary>
    ''' Tags outside 0 to 4 match no case and do nothing; an exception from any action is shown in a
    ''' message box rather than rethrown.
    ''' </summary>
    Private Sub ButtonPanelClick(ByVal tag As Integer)
        Try
            Select Case tag
                Case 0 'camera

                    ' Returns to the live camera page only when the browsed-image page is showing.
                    If TabCtrl.SelectedTabPageIndex = 1 Then TabCtrl.SelectedTabPageIndex = 0

                Case 1 'settings
                    CameraCtrl.ShowSettingsForm()

                Case 2 'browse image
                    If BrowseImage() Then
                        ' Switches to the picture page only after a file was loaded, so a
                        ' cancelled browse leaves the current page as it is.
                        If TabCtrl.SelectedTabPageIndex = 0 Then TabCtrl.SelectedTabPageIndex = 1
                    End If

                Case 3 'save
                    ' The dialog closes only on a successful save; a failure or a declined
                    ' overwrite keeps it open.
                    If SaveImage() Then Me.Close()

                Case 4 'cancel
                    Me.Close()
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[ButtonPanelClick]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Function BrowseImage() As Boolean
        Dim result As Boolean = False
        Dim Splash As IOverlaySplashScreenHandle = Nothing

        Try
            Splash = garretraComon.ShowProgressPanel(Me)
            ' The previous path and picture are cleared before the file dialog opens, so
            ' cancelling leaves the picture empty.
            imgFileName = ""
            Dim oldImg As Image = picEdit.Image
            picEdit.Image = Nothing
            If oldImg IsNot Nothing Then oldImg.Dispose()

            Using bi As New XtraOpenFileDialog
                bi.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)
                bi.Filter = "Image files (*.jpg,*.png,*.bmp)|*.jpg;*.png;*.bmp"
                bi.FilterIndex = 2
                bi.Multiselect = False
                bi.RestoreDirectory = True

                If bi.ShowDialog = Windows.Forms.DialogResult.OK Then
                    imgFileName = bi.FileName

                    Using bis As New IO.FileStream(imgFileName, IO.FileMode.Open, IO.FileAccess.Read)
                        Using tmpImg As Image = System.Drawing.Image.FromStream(bis)
                            ' Copying into a new Bitmap lets the stream and the decoded image be
                            ' disposed right away, so the source file is not held open.
                            picEdit.Image = New Bitmap(tmpImg)
                        End Using
                    End Using

                    result = True
                End If
            End Using

        Catch ex As Exception
            result = False
            XtraMessageBox.Show("[BrowseImage]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            garretraComon.CloseProgressPanel(Splash)
        End Try

        Return result
    End Function
    Private Function SaveImage() As Boolean
        Dim result As Boolean = False
        Dim sourceFInfo As IO.FileInfo
        Dim bduplicate As Boolean = False
        Dim Splash As IOverlaySplashScreenHandle = Nothing
        Try
            Splash = garretraComon.ShowProgressPanel(Me)

            'check if folder exist
            If IO.Directory.Exists(imgLocation) = False Then IO.Directory.CreateDirectory(imgLocation)

            ' Tab 0 saves a fresh camera snapshot; tab 1 copies the browsed file byte for byte.
            Select Case TabCtrl.SelectedTabPageIndex
                Case 0
                    ' Camera shots are always saved as JPEG and overwrite an existing file of that
                    ' name without asking.
                    imgOutputName = imgOutputNameOriginal & ".jpg"
                    Using snap As Image = CameraCtrl.TakeSnapshot
                        snap.Save(Path.Combine(imgLocation, imgOutputName), ImageFormat.Jpeg)
                    End Using
                    result = True

                Case 1
                    sourceFInfo = New IO.FileInfo(imgFileName)
                    imgFileName = sourceFInfo.FullName
                    ' The source extension is kept as written; for example, base A12 with face.PNG
                    ' gives A12.PNG, and an existing A12.jpg does not count as a duplicate.
                    imgOutputName = imgOutputNameOriginal & sourceFInfo.Extension

                    If IO.File.Exists(Path.Combine(imgLocation, imgOutputName)) Then bduplicate = True

                    If bduplicate Then
                        ' The default button is No, so pressing Enter keeps the existing file and
                        ' leaves result False.
                        If XtraMessageBox.Show("Duplicate image found." & Environment.NewLine & "Are you sure you want to replace the image?",
                                               My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question,
                                               MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            File.Copy(imgFileName, Path.Combine(imgLocation, imgOutputName), True)
                            result = True
                        End If
                    Else
                        File.Copy(imgFileName, Path.Combine(imgLocation, imgOutputName))
                        result = True
                    End If

            End Select

        Catch ex As Exception
            XtraMessageBox.Show("[SaveImage]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)

        Finally
            sourceFInfo = Nothing
            garretraComon.CloseProgressPanel(Splash)
        End Try

        Return result
    End Function
End Class
