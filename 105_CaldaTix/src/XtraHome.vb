''' <summary>
''' The ribbon window's home page (XtraMainUI's "Create Menus" opens it): an MDI child captioned
''' "Home", which the main window's open-window check (CheckChildFormOpen) does not count, showing
''' the program and the company and year that are open.
''' </summary>
Public Class XtraHome
    Inherits System.Windows.Forms.Form

    Private ReadOnly LBL_INFO As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        Text = "Home"
        Controls.Add(LBL_INFO)
    End Sub

    Public Sub XShow(ByVal parent As Form)
        If parent.IsMdiContainer Then MdiParent = parent
        LBL_INFO.Text = My.Application.Info.Title & vbCrLf & If(gblCompanyID > 0, gblCompanyName & " [" & gblACYear & "]", "No company is open.")
        WindowState = FormWindowState.Maximized
        Show()
    End Sub

End Class
