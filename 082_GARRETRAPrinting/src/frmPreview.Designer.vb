' The designer part of frmPreview did not come down with the part. It holds what the code of
' frmPreview reads: the print control that shows the built report (pCtrl) and the preview bar with
' its print and export commands, the "change layout" button and the e-mail and WhatsApp buttons.
Partial Public Class frmPreview

    Private components As System.ComponentModel.IContainer
    Friend WithEvents pBarManger As DevExpress.XtraPrinting.Preview.PrintBarManager
    Friend WithEvents PreviewBar1 As DevExpress.XtraPrinting.Preview.PreviewBar
    Friend WithEvents bbiPrint As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents bbiPrintDirect As DevExpress.XtraPrinting.Preview.PrintPreviewBarItem
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then components.Dispose()
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.pCtrl = New DevExpress.XtraPrinting.Control.PrintControl()
        Me.pBarManger = New DevExpress.XtraPrinting.Preview.PrintBarManager(Me.components)
        Me.PreviewBar1 = New DevExpress.XtraPrinting.Preview.PreviewBar()
        Me.bbiPrint = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.bbiPrintDirect = New DevExpress.XtraPrinting.Preview.PrintPreviewBarItem()
        Me.PrintPreviewBarCheckItem16 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem17 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.bbiChangeLayout = New DevExpress.XtraBars.BarButtonItem()
        Me.BarButton_Email = New DevExpress.XtraBars.BarButtonItem()
        Me.BtnWhatsApp = New DevExpress.XtraBars.BarButtonItem()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.SuspendLayout()
        Me.pCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pCtrl.Name = "pCtrl"
        Me.bbiPrint.Caption = "Print..."
        Me.bbiPrint.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Print
        Me.bbiPrintDirect.Caption = "Quick Print"
        Me.bbiPrintDirect.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PrintDirect
        Me.PrintPreviewBarCheckItem16.Caption = "PDF File"
        Me.PrintPreviewBarCheckItem16.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportPdf
        Me.PrintPreviewBarCheckItem17.Caption = "Excel File"
        Me.PrintPreviewBarCheckItem17.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXlsx
        Me.bbiChangeLayout.Caption = "Change Layout"
        Me.BarButton_Email.Caption = "E-Mail"
        Me.BtnWhatsApp.Caption = "WhatsApp"
        Me.pBarManger.Form = Me
        Me.pBarManger.PrintControl = Me.pCtrl
        Me.pBarManger.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.bbiPrint, Me.bbiPrintDirect, Me.PrintPreviewBarCheckItem16, Me.PrintPreviewBarCheckItem17, Me.bbiChangeLayout, Me.BarButton_Email, Me.BtnWhatsApp})
        Me.PreviewBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.PreviewBar1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPrint), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiPrintDirect), New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem16, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarCheckItem17), New DevExpress.XtraBars.LinkPersistInfo(Me.bbiChangeLayout, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButton_Email, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BtnWhatsApp)})
        Me.pBarManger.Bars.Add(Me.PreviewBar1)
        Me.pBarManger.DockControls.Add(Me.barDockControlTop)
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 640)
        Me.Controls.Add(Me.pCtrl)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Name = "frmPreview"
        Me.Text = "Print Preview"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)
    End Sub
End Class
