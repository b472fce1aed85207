Partial Class xtraProRegbills
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraProRegbills))
        Me.LayoutControlItem15.Name = "LayoutControlItem15"
        Me.LayoutControlItem15.Size = New System.Drawing.Size(54, 26)
        Me.LayoutControlItem15.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem15.TextVisible = False
        Me.LayoutControlItem12.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem12.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem12.Control = Me.CMB_COND_FLDS1
        Me.LayoutControlItem12.CustomizationFormText = "Condition:"
        Me.LayoutControlItem12.Location = New System.Drawing.Point(0, 230)
        Me.LayoutControlItem12.Name = "LayoutControlItem12"
        Me.LayoutControlItem12.Size = New System.Drawing.Size(185, 26)
        Me.LayoutControlItem12.Text = "Condition 1:"
        Me.LayoutControlItem12.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem13.Control = Me.CMB_COND_TYPE1
        Me.LayoutControlItem13.CustomizationFormText = "LayoutControlItem13"
        Me.LayoutControlItem13.Location = New System.Drawing.Point(185, 230)
        Me.LayoutControlItem13.Name = "LayoutControlItem13"
        Me.LayoutControlItem13.Size = New System.Drawing.Size(54, 26)
        Me.LayoutControlItem13.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem13.TextVisible = False
        Me.LayoutControlItem14.Control = Me.TXT_COND_TEXT1
        Me.LayoutControlItem14.CustomizationFormText = "LayoutControlItem14"
        Me.LayoutControlItem14.Location = New System.Drawing.Point(239, 230)
        Me.LayoutControlItem14.MinSize = New System.Drawing.Size(54, 26)
        Me.LayoutControlItem14.Name = "LayoutControlItem14"
        Me.LayoutControlItem14.Size = New System.Drawing.Size(54, 26)
        Me.LayoutControlItem14.SizeConstraintsType = DevExpress.XtraLayout.SizeConstraintsType.Custom
        Me.LayoutControlItem14.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem14.TextVisible = False
        Me.LayoutControlItem7.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem7.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem7.Control = Me.mskfrmDt
        Me.LayoutControlItem7.CustomizationFormText = "From Date:"
        Me.LayoutControlItem7.Location = New System.Drawing.Point(0, 0)
        Me.LayoutControlItem7.Name = "LayoutControlItem7"
        Me.LayoutControlItem7.Size = New System.Drawing.Size(235, 24)
        Me.LayoutControlItem7.Text = "From Date:"
        Me.LayoutControlItem7.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem8.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem8.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem8.Control = Me.mskTodt
        Me.LayoutControlItem8.CustomizationFormText = "To Date:"
        Me.LayoutControlItem8.Location = New System.Drawing.Point(235, 0)
        Me.LayoutControlItem8.Name = "LayoutControlItem8"
        Me.LayoutControlItem8.Size = New System.Drawing.Size(235, 24)
        Me.LayoutControlItem8.Text = "To Date:"
        Me.LayoutControlItem8.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem23.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem23.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem23.Control = Me.cmbAccount
        Me.LayoutControlItem23.CustomizationFormText = "Account:"
        Me.LayoutControlItem23.Location = New System.Drawing.Point(0, 126)
        Me.LayoutControlItem23.Name = "LayoutControlItem23"
        Me.LayoutControlItem23.Size = New System.Drawing.Size(446, 26)
        Me.LayoutControlItem23.Text = "Account:"
        Me.LayoutControlItem23.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem1.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem1.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem1.Control = Me.cmbBook
        Me.LayoutControlItem1.CustomizationFormText = "Book:"
        Me.LayoutControlItem1.Location = New System.Drawing.Point(0, 74)
        Me.LayoutControlItem1.Name = "LayoutControlItem1"
        Me.LayoutControlItem1.Size = New System.Drawing.Size(535, 26)
        Me.LayoutControlItem1.Text = "Menu:"
        Me.LayoutControlItem1.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem29.Control = Me.CHK_SUPP_GRP
        Me.LayoutControlItem29.CustomizationFormText = "LayoutControlItem29"
        Me.LayoutControlItem29.Location = New System.Drawing.Point(446, 126)
        Me.LayoutControlItem29.Name = "LayoutControlItem29"
        Me.LayoutControlItem29.Size = New System.Drawing.Size(89, 26)
        Me.LayoutControlItem29.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem29.TextVisible = False
        Me.LayoutControlItem30.Control = Me.CHK_CUST_GRP
        Me.LayoutControlItem30.CustomizationFormText = "LayoutControlItem30"
        Me.LayoutControlItem30.Location = New System.Drawing.Point(959, 126)
        Me.LayoutControlItem30.Name = "LayoutControlItem30"
        Me.LayoutControlItem30.Size = New System.Drawing.Size(92, 26)
        Me.LayoutControlItem30.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem30.TextVisible = False
        Me.LayoutControlItem31.Control = Me.CHK_CHALLAN
        Me.LayoutControlItem31.CustomizationFormText = "LayoutControlItem31"
        Me.LayoutControlItem31.Location = New System.Drawing.Point(470, 0)
        Me.LayoutControlItem31.Name = "LayoutControlItem31"
        Me.LayoutControlItem31.Size = New System.Drawing.Size(581, 24)
        Me.LayoutControlItem31.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem31.TextVisible = False
        Me.LayoutControlItem2.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem2.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem2.Control = Me.cmbCompany
        Me.LayoutControlItem2.CustomizationFormText = "Company:"
        Me.LayoutControlItem2.Location = New System.Drawing.Point(0, 48)
        Me.LayoutControlItem2.Name = "LayoutControlItem2"
        Me.LayoutControlItem2.Size = New System.Drawing.Size(535, 26)
        Me.LayoutControlItem2.Text = "Company:"
        Me.LayoutControlItem2.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem27.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem27.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem27.Control = Me.CMB_YEAR
        Me.LayoutControlItem27.CustomizationFormText = "Year:"
        Me.LayoutControlItem27.Location = New System.Drawing.Point(535, 48)
        Me.LayoutControlItem27.Name = "LayoutControlItem27"
        Me.LayoutControlItem27.Size = New System.Drawing.Size(289, 26)
        Me.LayoutControlItem27.Text = "Year:"
        Me.LayoutControlItem27.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem33.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem33.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem33.Control = Me.CMB_AGENT
        Me.LayoutControlItem33.CustomizationFormText = "Agent:"
        Me.LayoutControlItem33.Location = New System.Drawing.Point(0, 152)
        Me.LayoutControlItem33.Name = "LayoutControlItem33"
        Me.LayoutControlItem33.Size = New System.Drawing.Size(535, 26)
        Me.LayoutControlItem33.Text = "Agent:"
        Me.LayoutControlItem33.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem17.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem17.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem17.Control = Me.CHK_CMB_PRODCT
        Me.LayoutControlItem17.CustomizationFormText = "Product:"
        Me.LayoutControlItem17.Location = New System.Drawing.Point(0, 100)
        Me.LayoutControlItem17.Name = "LayoutControlItem17"
        Me.LayoutControlItem17.Size = New System.Drawing.Size(285, 26)
        Me.LayoutControlItem17.Text = "Product:"
        Me.LayoutControlItem17.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem26.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem26.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem26.Control = Me.CMB_CATALOGUE
        Me.LayoutControlItem26.CustomizationFormText = "Catalogue:"
        Me.LayoutControlItem26.Location = New System.Drawing.Point(535, 100)
        Me.LayoutControlItem26.Name = "LayoutControlItem26"
        Me.LayoutControlItem26.Size = New System.Drawing.Size(288, 26)
        Me.LayoutControlItem26.Text = "Catalogue:"
        Me.LayoutControlItem26.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem32.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.LayoutControlItem32.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem32.Control = Me.CMB_BAL_SUM
        Me.LayoutControlItem32.CustomizationFormText = "Balance Summary On:"
        Me.LayoutControlItem32.Location = New System.Drawing.Point(823, 100)
        Me.LayoutControlItem32.Name = "LayoutControlItem32"
        Me.LayoutControlItem32.Size = New System.Drawing.Size(228, 26)
        Me.LayoutControlItem32.Text = "Balance Summary On:"
        Me.LayoutControlItem32.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem25.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem25.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem25.Control = Me.CMB_DELVTO
        Me.LayoutControlItem25.CustomizationFormText = "Delivery To:"
        Me.LayoutControlItem25.Location = New System.Drawing.Point(535, 152)
        Me.LayoutControlItem25.Name = "LayoutControlItem25"
        Me.LayoutControlItem25.Size = New System.Drawing.Size(289, 26)
        Me.LayoutControlItem25.Text = "Delivery To:"
        Me.LayoutControlItem25.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem34.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem34.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem34.Control = Me.CMB_DESG_TYPE
        Me.LayoutControlItem34.CustomizationFormText = "Design Type:"
        Me.LayoutControlItem34.Location = New System.Drawing.Point(824, 152)
        Me.LayoutControlItem34.Name = "LayoutControlItem34"
        Me.LayoutControlItem34.Size = New System.Drawing.Size(227, 26)
        Me.LayoutControlItem34.Text = "Design Type:"
        Me.LayoutControlItem34.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem10.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem10.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem10.Control = Me.cmbParty
        Me.LayoutControlItem10.CustomizationFormText = "Account:"
        Me.LayoutControlItem10.Location = New System.Drawing.Point(535, 126)
        Me.LayoutControlItem10.Name = "LayoutControlItem10"
        Me.LayoutControlItem10.Size = New System.Drawing.Size(424, 26)
        Me.LayoutControlItem10.Text = "Party:"
        Me.LayoutControlItem10.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem37.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem37.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem37.Control = Me.CMB_STATE
        Me.LayoutControlItem37.Location = New System.Drawing.Point(535, 74)
        Me.LayoutControlItem37.Name = "LayoutControlItem37"
        Me.LayoutControlItem37.Size = New System.Drawing.Size(516, 26)
        Me.LayoutControlItem37.Text = "State:"
        Me.LayoutControlItem37.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem24.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem24.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem24.Control = Me.CMB_PRO_GROUP
        Me.LayoutControlItem24.CustomizationFormText = "Product Group:"
        Me.LayoutControlItem24.Location = New System.Drawing.Point(824, 48)
        Me.LayoutControlItem24.Name = "LayoutControlItem24"
        Me.LayoutControlItem24.Size = New System.Drawing.Size(227, 26)
        Me.LayoutControlItem24.Text = "Product Group:"
        Me.LayoutControlItem24.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem16.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem16.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem16.Control = Me.TXT_REP_TITLE
        Me.LayoutControlItem16.CustomizationFormText = "Report Title:"
        Me.LayoutControlItem16.Location = New System.Drawing.Point(535, 204)
        Me.LayoutControlItem16.Name = "LayoutControlItem16"
        Me.LayoutControlItem16.Size = New System.Drawing.Size(516, 26)
        Me.LayoutControlItem16.Text = "Report Title:"
        Me.LayoutControlItem16.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem6.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem6.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem6.Control = Me.CMB_LAY_OUT
        Me.LayoutControlItem6.CustomizationFormText = "Layout:"
        Me.LayoutControlItem6.Location = New System.Drawing.Point(0, 178)
        Me.LayoutControlItem6.Name = "LayoutControlItem6"
        Me.LayoutControlItem6.Size = New System.Drawing.Size(535, 26)
        Me.LayoutControlItem6.Text = "Layout:"
        Me.LayoutControlItem6.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem35.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem35.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem35.Control = Me.TXT_LOTNO
        Me.LayoutControlItem35.Location = New System.Drawing.Point(535, 178)
        Me.LayoutControlItem35.Name = "LayoutControlItem35"
        Me.LayoutControlItem35.Size = New System.Drawing.Size(289, 26)
        Me.LayoutControlItem35.Text = "LOT No:"
        Me.LayoutControlItem35.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem36.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem36.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem36.Control = Me.TXT_HSNCODE
        Me.LayoutControlItem36.Location = New System.Drawing.Point(824, 178)
        Me.LayoutControlItem36.Name = "LayoutControlItem36"
        Me.LayoutControlItem36.Size = New System.Drawing.Size(227, 26)
        Me.LayoutControlItem36.Text = "HSN Code:"
        Me.LayoutControlItem36.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem22.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem22.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem22.Control = Me.CHK_CMB_SMAN
        Me.LayoutControlItem22.CustomizationFormText = "Sales Man:"
        Me.LayoutControlItem22.Location = New System.Drawing.Point(0, 204)
        Me.LayoutControlItem22.Name = "LayoutControlItem22"
        Me.LayoutControlItem22.Size = New System.Drawing.Size(535, 26)
        Me.LayoutControlItem22.Text = "Sales Man:"
        Me.LayoutControlItem22.TextSize = New System.Drawing.Size(128, 16)
        Me.LayoutControlItem38.Control = Me.CHK_LRUPD_DT
        Me.LayoutControlItem38.Location = New System.Drawing.Point(235, 24)
        Me.LayoutControlItem38.Name = "LayoutControlItem38"
        Me.LayoutControlItem38.Size = New System.Drawing.Size(235, 24)
        Me.LayoutControlItem38.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem38.TextVisible = False
        Me.layoutItmEntryDate.Control = Me.CHK_ENTRY_DT
        Me.layoutItmEntryDate.CustomizationFormText = "layoutItmEntryDate"
        Me.layoutItmEntryDate.Location = New System.Drawing.Point(0, 24)
        Me.layoutItmEntryDate.Name = "layoutItmEntryDate"
        Me.layoutItmEntryDate.Size = New System.Drawing.Size(235, 24)
        Me.layoutItmEntryDate.TextSize = New System.Drawing.Size(0, 0)
        Me.layoutItmEntryDate.TextVisible = False
        Me.LayoutControlItem28.Control = Me.CHK_STOCK_ONLY
        Me.LayoutControlItem28.CustomizationFormText = "LayoutControlItem28"
        Me.LayoutControlItem28.Location = New System.Drawing.Point(470, 24)
        Me.LayoutControlItem28.Name = "LayoutControlItem28"
        Me.LayoutControlItem28.Size = New System.Drawing.Size(581, 24)
        Me.LayoutControlItem28.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem28.TextVisible = False
        Me.LayoutControlItem39.AppearanceItemCaption.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LayoutControlItem39.AppearanceItemCaption.Options.UseFont = True
        Me.LayoutControlItem39.Control = Me.CHK_DESC2
        Me.LayoutControlItem39.Location = New System.Drawing.Point(285, 100)
        Me.LayoutControlItem39.Name = "LayoutControlItem39"
        Me.LayoutControlItem39.Size = New System.Drawing.Size(250, 26)
        Me.LayoutControlItem39.Text = "Product Desc.:"
        Me.LayoutControlItem39.TextSize = New System.Drawing.Size(128, 14)
        Me.LayoutControlItem5.Control = Me.pCtrl
        Me.LayoutControlItem5.CustomizationFormText = "LayoutControlItem5"
        Me.LayoutControlItem5.Location = New System.Drawing.Point(0, 289)
        Me.LayoutControlItem5.Name = "LayoutControlItem5"
        Me.LayoutControlItem5.Size = New System.Drawing.Size(1063, 132)
        Me.LayoutControlItem5.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem5.TextVisible = False
        Me.LayoutControlItem3.Control = Me.btnClose
        Me.LayoutControlItem3.CustomizationFormText = "LayoutControlItem3"
        Me.LayoutControlItem3.Location = New System.Drawing.Point(870, 421)
        Me.LayoutControlItem3.Name = "LayoutControlItem3"
        Me.LayoutControlItem3.Size = New System.Drawing.Size(193, 26)
        Me.LayoutControlItem3.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem3.TextVisible = False
        Me.LayoutControlItem21.Control = Me.btnPrint
        Me.LayoutControlItem21.CustomizationFormText = "LayoutControlItem21"
        Me.LayoutControlItem21.Location = New System.Drawing.Point(692, 421)
        Me.LayoutControlItem21.Name = "LayoutControlItem21"
        Me.LayoutControlItem21.Size = New System.Drawing.Size(90, 26)
        Me.LayoutControlItem21.TextSize = New System.Drawing.Size(0, 0)
        Me.LayoutControlItem21.TextVisible = False
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1073, 524)
        Me.Controls.Add(Me.layoutMainCtrl)
        Me.Controls.Add(Me.barDockControlLeft)
        Me.Controls.Add(Me.barDockControlRight)
        Me.Controls.Add(Me.barDockControlBottom)
        Me.Controls.Add(Me.barDockControlTop)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.IconOptions.Icon = CType(resources.GetObject("xtraProRegbills.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Name = "xtraProRegbills"
        Me.Text = "xtraRegFromBills"
        CType(Me.layoutMainCtrl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.layoutMainCtrl.ResumeLayout(False)
        CType(Me.CHK_DESC2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_LRUPD_DT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pBarManger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PrintPreviewRepositoryItemComboBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemProgressBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepositoryItemZoomTrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_STATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_HSNCODE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_LOTNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_DESG_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_AGENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_BAL_SUM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CHALLAN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CUST_GRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_SUPP_GRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_STOCK_ONLY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_YEAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CATALOGUE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_DELVTO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_PRO_GROUP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbAccount.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_ENTRY_DT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CMB_SMAN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_CMB_PRODCT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_REP_TITLE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_OPERATR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSortType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSortCols.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_COND_TEXT2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_FLDS2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_COND_TEXT1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_TYPE1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbParty.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LAY_OUT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCompany.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBook.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_FLDS1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COND_TYPE2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EmptySpaceItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.loutGrpFilers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem18, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem19, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem20, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem9, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem11, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem15, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem12, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem13, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem14, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem23, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem29, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem30, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem31, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem27, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem33, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem17, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem26, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem32, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem25, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem34, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem10, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem24, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem16, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem35, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem36, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem22, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem38, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.layoutItmEntryDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem28, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem39, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LayoutControlItem21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
