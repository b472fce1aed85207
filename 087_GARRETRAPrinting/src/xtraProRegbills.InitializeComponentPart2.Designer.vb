Partial Class xtraProRegbills
    Inherits DevExpress.XtraEditors.XtraForm

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        PreviewBar2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(PrintPreviewStaticItem1), New DevExpress.XtraBars.LinkPersistInfo(BarStaticItem1, True), New DevExpress.XtraBars.LinkPersistInfo(ProgressBarEditItem1), New DevExpress.XtraBars.LinkPersistInfo(PrintPreviewBarItem1), New DevExpress.XtraBars.LinkPersistInfo(BarButtonItem1), New DevExpress.XtraBars.LinkPersistInfo(PrintPreviewStaticItem2, True), New DevExpress.XtraBars.LinkPersistInfo(DevExpress.XtraBars.BarLinkUserDefines.PaintStyle, ZoomTrackBarEditItem1, "", True, True, True, 0, Nothing, DevExpress.XtraBars.BarItemPaintStyle.Standard)})
        PreviewBar2.OptionsBar.AllowQuickCustomization = False
        PreviewBar2.OptionsBar.DrawDragBorder = False
        PreviewBar2.OptionsBar.UseWholeRow = True
        PreviewBar2.Text = "Status Bar"
        'PrintPreviewStaticItem1
        '
        PrintPreviewStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        PrintPreviewStaticItem1.Caption = "Nothing"
        PrintPreviewStaticItem1.Id = 0
        PrintPreviewStaticItem1.LeftIndent = 1
        PrintPreviewStaticItem1.Name = "PrintPreviewStaticItem1"
        PrintPreviewStaticItem1.RightIndent = 1
        PrintPreviewStaticItem1.Type = "PageOfPages"
        'BarStaticItem1
        '
        BarStaticItem1.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        BarStaticItem1.Id = 1
        BarStaticItem1.Name = "BarStaticItem1"
        BarStaticItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        'ProgressBarEditItem1
        '
        ProgressBarEditItem1.Edit = RepositoryItemProgressBar1
        ProgressBarEditItem1.EditHeight = 12
        ProgressBarEditItem1.EditWidth = 150
        ProgressBarEditItem1.Id = 2
        ProgressBarEditItem1.Name = "ProgressBarEditItem1"
        ProgressBarEditItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        '
        'RepositoryItemProgressBar1
        '
        Me.RepositoryItemProgressBar1.Name = "RepositoryItemProgressBar1"
        '
        'PrintPreviewBarItem1
        '
        PrintPreviewBarItem1.Caption = "Stop"
        PrintPreviewBarItem1.Command = DevExpress.XtraPrinting.PrintingSystemCommand.StopPageBuilding
        PrintPreviewBarItem1.Enabled = False
        PrintPreviewBarItem1.Hint = "Stop"
        PrintPreviewBarItem1.Id = 3
        PrintPreviewBarItem1.Name = "PrintPreviewBarItem1"
        PrintPreviewBarItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.OnlyInCustomizing
        'BarButtonItem1
        '
        BarButtonItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Left
        BarButtonItem1.Enabled = False
        BarButtonItem1.Id = 4
        BarButtonItem1.Name = "BarButtonItem1"
        BarButtonItem1.Visibility = DevExpress.XtraBars.BarItemVisibility.Never
        'PrintPreviewStaticItem2
        '
        PrintPreviewStaticItem2.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        PrintPreviewStaticItem2.Border = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        PrintPreviewStaticItem2.Caption = "100%"
        PrintPreviewStaticItem2.Id = 5
        PrintPreviewStaticItem2.Name = "PrintPreviewStaticItem2"
        PrintPreviewStaticItem2.Size = New System.Drawing.Size(40, 0)
        PrintPreviewStaticItem2.TextAlignment = System.Drawing.StringAlignment.Far
        PrintPreviewStaticItem2.Type = "ZoomFactor"
        PrintPreviewStaticItem2.Width = 40
        'ZoomTrackBarEditItem1
        '
        Me.ZoomTrackBarEditItem1.Alignment = DevExpress.XtraBars.BarItemLinkAlignment.Right
        Me.ZoomTrackBarEditItem1.Edit = Me.RepositoryItemZoomTrackBar1
        Me.ZoomTrackBarEditItem1.EditValue = 90
        Me.ZoomTrackBarEditItem1.EditWidth = 140
        Me.ZoomTrackBarEditItem1.Enabled = False
        Me.ZoomTrackBarEditItem1.Id = 6
        Me.ZoomTrackBarEditItem1.Name = "ZoomTrackBarEditItem1"
        Me.ZoomTrackBarEditItem1.Range = New Integer() {10, 500}
        '
        'RepositoryItemZoomTrackBar1
        '
        Me.RepositoryItemZoomTrackBar1.Alignment = DevExpress.Utils.VertAlignment.Center
        Me.RepositoryItemZoomTrackBar1.AllowFocused = False
        Me.RepositoryItemZoomTrackBar1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.RepositoryItemZoomTrackBar1.Maximum = 180
        Me.RepositoryItemZoomTrackBar1.Middle = 90
        Me.RepositoryItemZoomTrackBar1.Name = "RepositoryItemZoomTrackBar1"
        '
        'PreviewBar3
        '
        Me.PreviewBar3.BarName = "Main Menu"
        Me.PreviewBar3.DockCol = 0
        Me.PreviewBar3.DockRow = 0
        Me.PreviewBar3.DockStyle = DevExpress.XtraBars.BarDockStyle.Top
        Me.PreviewBar3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewSubItem1), New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewSubItem2), New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewSubItem3), New DevExpress.XtraBars.LinkPersistInfo(Me.BarButtonItem2)})
        Me.PreviewBar3.OptionsBar.MultiLine = True
        Me.PreviewBar3.OptionsBar.UseWholeRow = True
        Me.PreviewBar3.Text = "Main Menu"
        Me.PreviewBar3.Visible = False
        '
        'PrintPreviewSubItem1
        '
        Me.PrintPreviewSubItem1.Caption = "&File"
        Me.PrintPreviewSubItem1.Command = DevExpress.XtraPrinting.PrintingSystemCommand.File
        Me.PrintPreviewSubItem1.Id = 33
        Me.PrintPreviewSubItem1.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem10), New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem8), New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem9), New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem24, True), New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem25), New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem26, True)})
        Me.PrintPreviewSubItem1.Name = "PrintPreviewSubItem1"
        '
        'PrintPreviewSubItem2
        '
        Me.PrintPreviewSubItem2.Caption = "&View"
        Me.PrintPreviewSubItem2.Command = DevExpress.XtraPrinting.PrintingSystemCommand.View
        Me.PrintPreviewSubItem2.Id = 34
        Me.PrintPreviewSubItem2.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewSubItem4, True), New DevExpress.XtraBars.LinkPersistInfo(Me.BarToolbarsListItem1, True)})
        Me.PrintPreviewSubItem2.Name = "PrintPreviewSubItem2"
        '
        'PrintPreviewSubItem4
        '
        Me.PrintPreviewSubItem4.Caption = "&Page Layout"
        Me.PrintPreviewSubItem4.Command = DevExpress.XtraPrinting.PrintingSystemCommand.PageLayout
        Me.PrintPreviewSubItem4.Id = 36
        Me.PrintPreviewSubItem4.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem27), New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem28)})
        Me.PrintPreviewSubItem4.Name = "PrintPreviewSubItem4"
        '
        'PrintPreviewBarItem27
        '
        Me.PrintPreviewBarItem27.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem27.Caption = "&Facing"
        Me.PrintPreviewBarItem27.Command = DevExpress.XtraPrinting.PrintingSystemCommand.FacingPages
        Me.PrintPreviewBarItem27.Enabled = False
        Me.PrintPreviewBarItem27.GroupIndex = 100
        Me.PrintPreviewBarItem27.Id = 37
        Me.PrintPreviewBarItem27.Name = "PrintPreviewBarItem27"
        '
        'PrintPreviewBarItem28
        '
        Me.PrintPreviewBarItem28.ButtonStyle = DevExpress.XtraBars.BarButtonStyle.Check
        Me.PrintPreviewBarItem28.Caption = "&Continuous"
        Me.PrintPreviewBarItem28.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ContinuousPages
        Me.PrintPreviewBarItem28.Enabled = False
        Me.PrintPreviewBarItem28.GroupIndex = 100
        Me.PrintPreviewBarItem28.Id = 38
        Me.PrintPreviewBarItem28.Name = "PrintPreviewBarItem28"
        '
        'BarToolbarsListItem1
        '
        Me.BarToolbarsListItem1.Caption = "Bars"
        Me.BarToolbarsListItem1.Id = 39
        Me.BarToolbarsListItem1.Name = "BarToolbarsListItem1"
        '
        'PrintPreviewSubItem3
        '
        Me.PrintPreviewSubItem3.Caption = "&Background"
        Me.PrintPreviewSubItem3.Command = DevExpress.XtraPrinting.PrintingSystemCommand.Background
        Me.PrintPreviewSubItem3.Id = 35
        Me.PrintPreviewSubItem3.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem22), New DevExpress.XtraBars.LinkPersistInfo(Me.PrintPreviewBarItem23)})
        Me.PrintPreviewSubItem3.Name = "PrintPreviewSubItem3"
        '
        'BarButtonItem2
        '
        Me.BarButtonItem2.Caption = "Change Layout"
        Me.BarButtonItem2.Id = 57
        Me.BarButtonItem2.Name = "BarButtonItem2"
        '
        'barDockControlTop
        '
        Me.barDockControlTop.CausesValidation = False
        Me.barDockControlTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.barDockControlTop.Location = New System.Drawing.Point(0, 0)
        Me.barDockControlTop.Manager = Me.pBarManger
        Me.barDockControlTop.Size = New System.Drawing.Size(1073, 45)
        '
        'barDockControlBottom
        '
        Me.barDockControlBottom.CausesValidation = False
        Me.barDockControlBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.barDockControlBottom.Location = New System.Drawing.Point(0, 502)
        Me.barDockControlBottom.Manager = Me.pBarManger
        Me.barDockControlBottom.Size = New System.Drawing.Size(1073, 22)
        '
        'barDockControlLeft
        '
        Me.barDockControlLeft.CausesValidation = False
        Me.barDockControlLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.barDockControlLeft.Location = New System.Drawing.Point(0, 45)
        Me.barDockControlLeft.Manager = Me.pBarManger
        Me.barDockControlLeft.Size = New System.Drawing.Size(0, 457)
        '
        'barDockControlRight
        '
        Me.barDockControlRight.CausesValidation = False
        Me.barDockControlRight.Dock = System.Windows.Forms.DockStyle.Right
        Me.barDockControlRight.Location = New System.Drawing.Point(1073, 45)
        Me.barDockControlRight.Manager = Me.pBarManger
        Me.barDockControlRight.Size = New System.Drawing.Size(0, 457)
        '
        'PrintPreviewBarCheckItem1
        '
        Me.PrintPreviewBarCheckItem1.BindableChecked = True
        Me.PrintPreviewBarCheckItem1.Caption = "PDF File"
        Me.PrintPreviewBarCheckItem1.Checked = True
        Me.PrintPreviewBarCheckItem1.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportPdf
        Me.PrintPreviewBarCheckItem1.Enabled = False
        Me.PrintPreviewBarCheckItem1.GroupIndex = 2
        Me.PrintPreviewBarCheckItem1.Hint = "PDF File"
        Me.PrintPreviewBarCheckItem1.Id = 40
        Me.PrintPreviewBarCheckItem1.Name = "PrintPreviewBarCheckItem1"
        '
        'PrintPreviewBarCheckItem2
        '
        Me.PrintPreviewBarCheckItem2.Caption = "HTML File"
        Me.PrintPreviewBarCheckItem2.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportHtm
        Me.PrintPreviewBarCheckItem2.Enabled = False
        Me.PrintPreviewBarCheckItem2.GroupIndex = 2
        Me.PrintPreviewBarCheckItem2.Hint = "HTML File"
        Me.PrintPreviewBarCheckItem2.Id = 41
        Me.PrintPreviewBarCheckItem2.Name = "PrintPreviewBarCheckItem2"
        '
        'PrintPreviewBarCheckItem3
        '
        Me.PrintPreviewBarCheckItem3.Caption = "MHT File"
        Me.PrintPreviewBarCheckItem3.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportMht
        Me.PrintPreviewBarCheckItem3.Enabled = False
        Me.PrintPreviewBarCheckItem3.GroupIndex = 2
        Me.PrintPreviewBarCheckItem3.Hint = "MHT File"
        Me.PrintPreviewBarCheckItem3.Id = 42
        Me.PrintPreviewBarCheckItem3.Name = "PrintPreviewBarCheckItem3"
        '
        'PrintPreviewBarCheckItem4
        '
        Me.PrintPreviewBarCheckItem4.Caption = "RTF File"
        Me.PrintPreviewBarCheckItem4.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportRtf
        Me.PrintPreviewBarCheckItem4.Enabled = False
        Me.PrintPreviewBarCheckItem4.GroupIndex = 2
        Me.PrintPreviewBarCheckItem4.Hint = "RTF File"
        Me.PrintPreviewBarCheckItem4.Id = 43
        Me.PrintPreviewBarCheckItem4.Name = "PrintPreviewBarCheckItem4"
        '
        'PrintPreviewBarCheckItem5
        '
        Me.PrintPreviewBarCheckItem5.Caption = "XLS File"
        Me.PrintPreviewBarCheckItem5.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXls
        Me.PrintPreviewBarCheckItem5.Enabled = False
        Me.PrintPreviewBarCheckItem5.GroupIndex = 2
        Me.PrintPreviewBarCheckItem5.Hint = "XLS File"
        Me.PrintPreviewBarCheckItem5.Id = 44
        Me.PrintPreviewBarCheckItem5.Name = "PrintPreviewBarCheckItem5"
        '
        'PrintPreviewBarCheckItem6
        '
        Me.PrintPreviewBarCheckItem6.Caption = "XLSX File"
        Me.PrintPreviewBarCheckItem6.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportXlsx
        Me.PrintPreviewBarCheckItem6.Enabled = False
        Me.PrintPreviewBarCheckItem6.GroupIndex = 2
        Me.PrintPreviewBarCheckItem6.Hint = "XLSX File"
        Me.PrintPreviewBarCheckItem6.Id = 45
        Me.PrintPreviewBarCheckItem6.Name = "PrintPreviewBarCheckItem6"
        '
        'PrintPreviewBarCheckItem7
        '
        Me.PrintPreviewBarCheckItem7.Caption = "CSV File"
        Me.PrintPreviewBarCheckItem7.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportCsv
        Me.PrintPreviewBarCheckItem7.Enabled = False
        Me.PrintPreviewBarCheckItem7.GroupIndex = 2
        Me.PrintPreviewBarCheckItem7.Hint = "CSV File"
        Me.PrintPreviewBarCheckItem7.Id = 46
        Me.PrintPreviewBarCheckItem7.Name = "PrintPreviewBarCheckItem7"
        '
        'PrintPreviewBarCheckItem8
        '
        Me.PrintPreviewBarCheckItem8.Caption = "Text File"
        Me.PrintPreviewBarCheckItem8.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportTxt
        Me.PrintPreviewBarCheckItem8.Enabled = False
        Me.PrintPreviewBarCheckItem8.GroupIndex = 2
        Me.PrintPreviewBarCheckItem8.Hint = "Text File"
        Me.PrintPreviewBarCheckItem8.Id = 47
        Me.PrintPreviewBarCheckItem8.Name = "PrintPreviewBarCheckItem8"
        '
        'PrintPreviewBarCheckItem9
        '
        Me.PrintPreviewBarCheckItem9.Caption = "Image File"
        Me.PrintPreviewBarCheckItem9.Command = DevExpress.XtraPrinting.PrintingSystemCommand.ExportGraphic
        Me.PrintPreviewBarCheckItem9.Enabled = False
        Me.PrintPreviewBarCheckItem9.GroupIndex = 2
        Me.PrintPreviewBarCheckItem9.Hint = "Image File"
        Me.PrintPreviewBarCheckItem9.Id = 48
        Me.PrintPreviewBarCheckItem9.Name = "PrintPreviewBarCheckItem9"
        '
        'PrintPreviewBarCheckItem10
        '
        Me.PrintPreviewBarCheckItem10.BindableChecked = True
        Me.PrintPreviewBarCheckItem10.Caption = "PDF File"
        Me.PrintPreviewBarCheckItem10.Checked = True
        Me.PrintPreviewBarCheckItem10.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendPdf
        Me.PrintPreviewBarCheckItem10.Enabled = False
        Me.PrintPreviewBarCheckItem10.GroupIndex = 1
        Me.PrintPreviewBarCheckItem10.Hint = "PDF File"
        Me.PrintPreviewBarCheckItem10.Id = 49
        Me.PrintPreviewBarCheckItem10.Name = "PrintPreviewBarCheckItem10"
        '
        'PrintPreviewBarCheckItem11
        '
        Me.PrintPreviewBarCheckItem11.Caption = "MHT File"
        Me.PrintPreviewBarCheckItem11.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendMht
        Me.PrintPreviewBarCheckItem11.Enabled = False
        Me.PrintPreviewBarCheckItem11.GroupIndex = 1
        Me.PrintPreviewBarCheckItem11.Hint = "MHT File"
        Me.PrintPreviewBarCheckItem11.Id = 50
        Me.PrintPreviewBarCheckItem11.Name = "PrintPreviewBarCheckItem11"
        '
        'PrintPreviewBarCheckItem12
        '
        Me.PrintPreviewBarCheckItem12.Caption = "RTF File"
        Me.PrintPreviewBarCheckItem12.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendRtf
        Me.PrintPreviewBarCheckItem12.Enabled = False
        Me.PrintPreviewBarCheckItem12.GroupIndex = 1
        Me.PrintPreviewBarCheckItem12.Hint = "RTF File"
        Me.PrintPreviewBarCheckItem12.Id = 51
        Me.PrintPreviewBarCheckItem12.Name = "PrintPreviewBarCheckItem12"
        '
        'PrintPreviewBarCheckItem13
        '
        Me.PrintPreviewBarCheckItem13.Caption = "XLS File"
        Me.PrintPreviewBarCheckItem13.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXls
        Me.PrintPreviewBarCheckItem13.Enabled = False
        Me.PrintPreviewBarCheckItem13.GroupIndex = 1
        Me.PrintPreviewBarCheckItem13.Hint = "XLS File"
        Me.PrintPreviewBarCheckItem13.Id = 52
        Me.PrintPreviewBarCheckItem13.Name = "PrintPreviewBarCheckItem13"
        '
        'PrintPreviewBarCheckItem14
        '
        Me.PrintPreviewBarCheckItem14.Caption = "XLSX File"
        Me.PrintPreviewBarCheckItem14.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendXlsx
        Me.PrintPreviewBarCheckItem14.Enabled = False
        Me.PrintPreviewBarCheckItem14.GroupIndex = 1
        Me.PrintPreviewBarCheckItem14.Hint = "XLSX File"
        Me.PrintPreviewBarCheckItem14.Id = 53
        Me.PrintPreviewBarCheckItem14.Name = "PrintPreviewBarCheckItem14"
        '
        'PrintPreviewBarCheckItem15
        '
        Me.PrintPreviewBarCheckItem15.Caption = "CSV File"
        Me.PrintPreviewBarCheckItem15.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendCsv
        Me.PrintPreviewBarCheckItem15.Enabled = False
        Me.PrintPreviewBarCheckItem15.GroupIndex = 1
        Me.PrintPreviewBarCheckItem15.Hint = "CSV File"
        Me.PrintPreviewBarCheckItem15.Id = 54
        Me.PrintPreviewBarCheckItem15.Name = "PrintPreviewBarCheckItem15"
        '
        'PrintPreviewBarCheckItem16
        '
        Me.PrintPreviewBarCheckItem16.Caption = "Text File"
        Me.PrintPreviewBarCheckItem16.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendTxt
        Me.PrintPreviewBarCheckItem16.Enabled = False
        Me.PrintPreviewBarCheckItem16.GroupIndex = 1
        Me.PrintPreviewBarCheckItem16.Hint = "Text File"
        Me.PrintPreviewBarCheckItem16.Id = 55
        Me.PrintPreviewBarCheckItem16.Name = "PrintPreviewBarCheckItem16"
        '
        'PrintPreviewBarCheckItem17
        '
        Me.PrintPreviewBarCheckItem17.Caption = "Image File"
        Me.PrintPreviewBarCheckItem17.Command = DevExpress.XtraPrinting.PrintingSystemCommand.SendGraphic
        Me.PrintPreviewBarCheckItem17.Enabled = False
        Me.PrintPreviewBarCheckItem17.GroupIndex = 1
        Me.PrintPreviewBarCheckItem17.Hint = "Image File"
        Me.PrintPreviewBarCheckItem17.Id = 56
        Me.PrintPreviewBarCheckItem17.Name = "PrintPreviewBarCheckItem17"
        '
        'pCtrl
        '
        Me.pCtrl.IsMetric = False
        Me.pCtrl.Location = New System.Drawing.Point(7, 296)
        Me.pCtrl.Name = "pCtrl"
        Me.pCtrl.Size = New System.Drawing.Size(1059, 128)
        Me.pCtrl.TabIndex = 8
        '
        'CMB_STATE
        '
        Me.CMB_STATE.EnterMoveNextControl = True
        Me.CMB_STATE.Location = New System.Drawing.Point(679, 108)
        Me.CMB_STATE.Name = "CMB_STATE"
        Me.CMB_STATE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_STATE.Properties.Appearance.Options.UseFont = True
        Me.CMB_STATE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_STATE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_STATE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_STATE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_STATE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_STATE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_STATE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_STATE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_STATE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_STATE.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Back) _
            Or System.Windows.Forms.Keys.Space), System.Windows.Forms.Keys))
        Me.CMB_STATE.Size = New System.Drawing.Size(381, 22)
        Me.CMB_STATE.StyleController = Me.layoutMainCtrl
        Me.CMB_STATE.TabIndex = 5
        '
        'TXT_HSNCODE
        '
        Me.TXT_HSNCODE.Location = New System.Drawing.Point(968, 212)
        Me.TXT_HSNCODE.Name = "TXT_HSNCODE"
        Me.TXT_HSNCODE.Size = New System.Drawing.Size(92, 20)
        Me.TXT_HSNCODE.StyleController = Me.layoutMainCtrl
        Me.TXT_HSNCODE.TabIndex = 26
        '
        'TXT_LOTNO
        '
        Me.TXT_LOTNO.Location = New System.Drawing.Point(679, 212)
        Me.TXT_LOTNO.Name = "TXT_LOTNO"
        Me.TXT_LOTNO.Size = New System.Drawing.Size(154, 20)
        Me.TXT_LOTNO.StyleController = Me.layoutMainCtrl
        Me.TXT_LOTNO.TabIndex = 25
        '
        'CMB_DESG_TYPE
        '
        Me.CMB_DESG_TYPE.EnterMoveNextControl = True
        Me.CMB_DESG_TYPE.Location = New System.Drawing.Point(968, 186)
        Me.CMB_DESG_TYPE.Name = "CMB_DESG_TYPE"
        Me.CMB_DESG_TYPE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_DESG_TYPE.Properties.Appearance.Options.UseFont = True
        Me.CMB_DESG_TYPE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_DESG_TYPE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_DESG_TYPE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_DESG_TYPE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_DESG_TYPE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_DESG_TYPE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_DESG_TYPE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_DESG_TYPE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_DESG_TYPE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_DESG_TYPE.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Back) _
            Or System.Windows.Forms.Keys.Space), System.Windows.Forms.Keys))
        Me.CMB_DESG_TYPE.Size = New System.Drawing.Size(92, 22)
        Me.CMB_DESG_TYPE.StyleController = Me.layoutMainCtrl
        Me.CMB_DESG_TYPE.TabIndex = 7
        '
        'CMB_AGENT
        '
        Me.CMB_AGENT.EnterMoveNextControl = True
        Me.CMB_AGENT.Location = New System.Drawing.Point(144, 186)
        Me.CMB_AGENT.Name = "CMB_AGENT"
        Me.CMB_AGENT.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_AGENT.Properties.Appearance.Options.UseFont = True
        Me.CMB_AGENT.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_AGENT.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_AGENT.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_AGENT.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_AGENT.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_AGENT.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_AGENT.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_AGENT.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_AGENT.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_AGENT.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Back) _
            Or System.Windows.Forms.Keys.Space), System.Windows.Forms.Keys))
        Me.CMB_AGENT.Size = New System.Drawing.Size(400, 22)
        Me.CMB_AGENT.StyleController = Me.layoutMainCtrl
        Me.CMB_AGENT.TabIndex = 7
        '
        'CMB_BAL_SUM
        '
        Me.CMB_BAL_SUM.EnterMoveNextControl = True
        Me.CMB_BAL_SUM.Location = New System.Drawing.Point(967, 134)
        Me.CMB_BAL_SUM.Name = "CMB_BAL_SUM"
        Me.CMB_BAL_SUM.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_BAL_SUM.Properties.Appearance.Options.UseFont = True
        Me.CMB_BAL_SUM.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_BAL_SUM.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_BAL_SUM.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_BAL_SUM.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_BAL_SUM.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_BAL_SUM.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_BAL_SUM.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_BAL_SUM.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_BAL_SUM.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_BAL_SUM.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Back) _
            Or System.Windows.Forms.Keys.Space), System.Windows.Forms.Keys))
        Me.CMB_BAL_SUM.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_BAL_SUM.Size = New System.Drawing.Size(93, 22)
        Me.CMB_BAL_SUM.StyleController = Me.layoutMainCtrl
        Me.CMB_BAL_SUM.TabIndex = 16
        '
        'CHK_CHALLAN
        '
        Me.CHK_CHALLAN.EnterMoveNextControl = True
        Me.CHK_CHALLAN.Location = New System.Drawing.Point(483, 34)
        Me.CHK_CHALLAN.MenuManager = Me.pBarManger
        Me.CHK_CHALLAN.Name = "CHK_CHALLAN"
        Me.CHK_CHALLAN.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CHALLAN.Properties.Appearance.Options.UseFont = True
        Me.CHK_CHALLAN.Properties.Caption = "Challan Report"
        Me.CHK_CHALLAN.Size = New System.Drawing.Size(577, 20)
        Me.CHK_CHALLAN.StyleController = Me.layoutMainCtrl
        Me.CHK_CHALLAN.TabIndex = 27
        '
        'CHK_CUST_GRP
        '
        Me.CHK_CUST_GRP.EnterMoveNextControl = True
        Me.CHK_CUST_GRP.Location = New System.Drawing.Point(972, 160)
        Me.CHK_CUST_GRP.MenuManager = Me.pBarManger
        Me.CHK_CUST_GRP.Name = "CHK_CUST_GRP"
        Me.CHK_CUST_GRP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_CUST_GRP.Properties.Appearance.Options.UseFont = True
        Me.CHK_CUST_GRP.Properties.Caption = "Groupwise"
        Me.CHK_CUST_GRP.Size = New System.Drawing.Size(88, 20)
        Me.CHK_CUST_GRP.StyleController = Me.layoutMainCtrl
        Me.CHK_CUST_GRP.TabIndex = 27
        '
        'CHK_SUPP_GRP
        '
        Me.CHK_SUPP_GRP.EnterMoveNextControl = True
        Me.CHK_SUPP_GRP.Location = New System.Drawing.Point(459, 160)
        Me.CHK_SUPP_GRP.MenuManager = Me.pBarManger
        Me.CHK_SUPP_GRP.Name = "CHK_SUPP_GRP"
        Me.CHK_SUPP_GRP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_SUPP_GRP.Properties.Appearance.Options.UseFont = True
        Me.CHK_SUPP_GRP.Properties.Caption = "Groupwise"
        Me.CHK_SUPP_GRP.Size = New System.Drawing.Size(85, 20)
        Me.CHK_SUPP_GRP.StyleController = Me.layoutMainCtrl
        Me.CHK_SUPP_GRP.TabIndex = 26
        '
        'CHK_STOCK_ONLY
        '
        Me.CHK_STOCK_ONLY.EnterMoveNextControl = True
        Me.CHK_STOCK_ONLY.Location = New System.Drawing.Point(483, 58)
        Me.CHK_STOCK_ONLY.MenuManager = Me.pBarManger
        Me.CHK_STOCK_ONLY.Name = "CHK_STOCK_ONLY"
        Me.CHK_STOCK_ONLY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CHK_STOCK_ONLY.Properties.Appearance.Options.UseFont = True
        Me.CHK_STOCK_ONLY.Properties.Caption = "Show only item balance"
        Me.CHK_STOCK_ONLY.Size = New System.Drawing.Size(577, 20)
        Me.CHK_STOCK_ONLY.StyleController = Me.layoutMainCtrl
        Me.CHK_STOCK_ONLY.TabIndex = 26
        '
        'CMB_YEAR
        '
        Me.CMB_YEAR.EnterMoveNextControl = True
        Me.CMB_YEAR.Location = New System.Drawing.Point(679, 82)
        Me.CMB_YEAR.Name = "CMB_YEAR"
        Me.CMB_YEAR.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_YEAR.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_YEAR.Size = New System.Drawing.Size(154, 20)
        Me.CMB_YEAR.StyleController = Me.layoutMainCtrl
        Me.CMB_YEAR.TabIndex = 29
        '
        'CMB_CATALOGUE
        '
        Me.CMB_CATALOGUE.EnterMoveNextControl = True
        Me.CMB_CATALOGUE.Location = New System.Drawing.Point(679, 134)
        Me.CMB_CATALOGUE.Name = "CMB_CATALOGUE"
        Me.CMB_CATALOGUE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_CATALOGUE.Properties.Appearance.Options.UseFont = True
        Me.CMB_CATALOGUE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_CATALOGUE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_CATALOGUE.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_CATALOGUE.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_CATALOGUE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_CATALOGUE.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_CATALOGUE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_CATALOGUE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_CATALOGUE.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_CATALOGUE.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Back) _
            Or System.Windows.Forms.Keys.Space), System.Windows.Forms.Keys))
        Me.CMB_CATALOGUE.Size = New System.Drawing.Size(153, 22)
        Me.CMB_CATALOGUE.StyleController = Me.layoutMainCtrl
        Me.CMB_CATALOGUE.TabIndex = 7
        '
        'CMB_DELVTO
        '
        Me.CMB_DELVTO.EnterMoveNextControl = True
        Me.CMB_DELVTO.Location = New System.Drawing.Point(679, 186)
        Me.CMB_DELVTO.Name = "CMB_DELVTO"
        Me.CMB_DELVTO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_DELVTO.Properties.Appearance.Options.UseFont = True
        Me.CMB_DELVTO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_DELVTO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_DELVTO.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_DELVTO.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_DELVTO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_DELVTO.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_DELVTO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_DELVTO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_DELVTO.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_DELVTO.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Back) _
            Or System.Windows.Forms.Keys.Space), System.Windows.Forms.Keys))
        Me.CMB_DELVTO.Size = New System.Drawing.Size(154, 22)
        Me.CMB_DELVTO.StyleController = Me.layoutMainCtrl
        Me.CMB_DELVTO.TabIndex = 14
        '
        'CMB_PRO_GROUP
        '
        Me.CMB_PRO_GROUP.EnterMoveNextControl = True
        Me.CMB_PRO_GROUP.Location = New System.Drawing.Point(968, 82)
        Me.CMB_PRO_GROUP.Name = "CMB_PRO_GROUP"
        Me.CMB_PRO_GROUP.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_PRO_GROUP.Properties.Appearance.Options.UseFont = True
        Me.CMB_PRO_GROUP.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_PRO_GROUP.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_PRO_GROUP.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_PRO_GROUP.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_PRO_GROUP.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_PRO_GROUP.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_PRO_GROUP.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_PRO_GROUP.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_PRO_GROUP.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_PRO_GROUP.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Back) _
            Or System.Windows.Forms.Keys.Space), System.Windows.Forms.Keys))
        Me.CMB_PRO_GROUP.Size = New System.Drawing.Size(92, 22)
        Me.CMB_PRO_GROUP.StyleController = Me.layoutMainCtrl
        Me.CMB_PRO_GROUP.TabIndex = 6
        '
        'cmbAccount
        '
        Me.cmbAccount.EnterMoveNextControl = True
        Me.cmbAccount.Location = New System.Drawing.Point(144, 160)
        Me.cmbAccount.Name = "cmbAccount"
        Me.cmbAccount.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAccount.Properties.Appearance.Options.UseFont = True
        Me.cmbAccount.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAccount.Properties.AppearanceDisabled.Options.UseFont = True
        Me.cmbAccount.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAccount.Properties.AppearanceDropDown.Options.UseFont = True
        Me.cmbAccount.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAccount.Properties.AppearanceFocused.Options.UseFont = True
        Me.cmbAccount.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbAccount.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.cmbAccount.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.cmbAccount.Properties.CloseUpKey = New DevExpress.Utils.KeyShortcut(CType(((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.Back) _
            Or System.Windows.Forms.Keys.Space), System.Windows.Forms.Keys))
        Me.cmbAccount.Size = New System.Drawing.Size(311, 22)
        Me.cmbAccount.StyleController = Me.layoutMainCtrl
    End Sub

End Class
