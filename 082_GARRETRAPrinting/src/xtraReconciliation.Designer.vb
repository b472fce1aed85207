' The designer part of xtraReconciliation did not come down with the part. This creates the controls that its
' code uses: the filter editors and buttons in a panel across the top, the preview (print control
' or grid) filling the rest, and the preview bar that works on the print control.
Partial Public Class xtraReconciliation

    Private components As System.ComponentModel.IContainer
    Friend WithEvents pnlFilters As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents pBarManger As DevExpress.XtraPrinting.Preview.PrintBarManager
    Friend WithEvents PreviewBar1 As DevExpress.XtraPrinting.Preview.PreviewBar
    Friend WithEvents BarButtonItem2 As DevExpress.XtraBars.BarButtonItem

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
        Me.pnlFilters = New System.Windows.Forms.FlowLayoutPanel()
        Me.cmbbnkac = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtFrmDate = New System.Windows.Forms.MaskedTextBox()
        Me.txtToDate = New System.Windows.Forms.MaskedTextBox()
        Me.btnClose = New DevExpress.XtraEditors.SimpleButton()
        Me.btnPreview = New DevExpress.XtraEditors.SimpleButton()
        Me.pCtrl = New DevExpress.XtraPrinting.Control.PrintControl()
        Me.barDockControlTop = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlBottom = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlLeft = New DevExpress.XtraBars.BarDockControl()
        Me.barDockControlRight = New DevExpress.XtraBars.BarDockControl()
        Me.PrintPreviewBarCheckItem1 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem2 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem3 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem4 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem5 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem6 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem7 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem8 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem9 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem10 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem11 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem12 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem13 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem14 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem15 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem16 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.PrintPreviewBarCheckItem17 = New DevExpress.XtraPrinting.Preview.PrintPreviewBarCheckItem()
        Me.EmptySpaceItem2 = New DevExpress.XtraLayout.EmptySpaceItem()
        Me.cmbLayout = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LayoutControlItem8 = New DevExpress.XtraLayout.LayoutControlItem()
        Me.cmbCompany = New DevExpress.XtraEditors.CheckedComboBoxEdit()
        Me.scrnMnger = New DevExpress.XtraSplashScreen.SplashScreenManager(Me, GetType(DevExpress.XtraWaitForm.WaitForm), True, True)
        Me.pBarManger = New DevExpress.XtraPrinting.Preview.PrintBarManager(Me.components)
        Me.PreviewBar1 = New DevExpress.XtraPrinting.Preview.PreviewBar()
        Me.BarButtonItem2 = New DevExpress.XtraBars.BarButtonItem()
        Me.SuspendLayout()
        Me.pnlFilters.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlFilters.AutoSize = True
        Me.cmbbnkac.Name = "cmbbnkac"
        Me.pnlFilters.Controls.Add(Me.cmbbnkac)
        Me.txtFrmDate.Name = "txtFrmDate"
        Me.pnlFilters.Controls.Add(Me.txtFrmDate)
        Me.txtToDate.Name = "txtToDate"
        Me.pnlFilters.Controls.Add(Me.txtToDate)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Text = "Close"
        Me.pnlFilters.Controls.Add(Me.btnClose)
        Me.btnPreview.Name = "btnPreview"
        Me.btnPreview.Text = "Preview"
        Me.pnlFilters.Controls.Add(Me.btnPreview)
        Me.cmbLayout.Name = "cmbLayout"
        Me.pnlFilters.Controls.Add(Me.cmbLayout)
        Me.cmbCompany.Name = "cmbCompany"
        Me.pnlFilters.Controls.Add(Me.cmbCompany)
        Me.pBarManger.Form = Me
        Me.pBarManger.PrintControl = Me.pCtrl
        Me.pBarManger.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.PrintPreviewBarCheckItem1, Me.PrintPreviewBarCheckItem2, Me.PrintPreviewBarCheckItem3, Me.PrintPreviewBarCheckItem4, Me.PrintPreviewBarCheckItem5, Me.PrintPreviewBarCheckItem6, Me.PrintPreviewBarCheckItem7, Me.PrintPreviewBarCheckItem8, Me.PrintPreviewBarCheckItem9, Me.PrintPreviewBarCheckItem10, Me.PrintPreviewBarCheckItem11, Me.PrintPreviewBarCheckItem12, Me.PrintPreviewBarCheckItem13, Me.PrintPreviewBarCheckItem14, Me.PrintPreviewBarCheckItem15, Me.PrintPreviewBarCheckItem16, Me.PrintPreviewBarCheckItem17, Me.BarButtonItem2})
        Me.PreviewBar1.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.BarButtonItem2.Caption = "Change Layout"
        Me.PreviewBar1.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem2))
        Me.pBarManger.Bars.Add(Me.PreviewBar1)
        Me.pBarManger.DockControls.Add(Me.barDockControlTop)
        Me.pBarManger.DockControls.Add(Me.barDockControlBottom)
        Me.pBarManger.DockControls.Add(Me.barDockControlLeft)
        Me.pBarManger.DockControls.Add(Me.barDockControlRight)
        Me.pCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(900, 640)
        Me.Controls.Add(Me.pCtrl)
        Me.Controls.Add(Me.pnlFilters)
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.Controls.Add(Me.barDockControlTop)
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Controls.Add(Me.barDockControlBottom)
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.Controls.Add(Me.barDockControlLeft)
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.Controls.Add(Me.barDockControlRight)
        Me.KeyPreview = True
        Me.Name = "xtraReconciliation"
        Me.Text = "Bank Reconciliation"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
