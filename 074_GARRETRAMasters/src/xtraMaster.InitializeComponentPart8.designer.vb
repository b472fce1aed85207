Partial Class xtraMaster
    Inherits DevExpress.XtraEditors.XtraForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart8()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraMaster))
        Me.BTN_CLOSE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_CLOSE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearanceHovered.Options.UseFont = True
        Me.BTN_CLOSE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CLOSE.AppearancePressed.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(872, 509)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CLOSE.Size = New System.Drawing.Size(112, 29)
        Me.BTN_CLOSE.TabIndex = 3
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_SAVE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.AppearanceHovered.Options.UseFont = True
        Me.BTN_SAVE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_SAVE.AppearancePressed.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(636, 509)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_SAVE.Size = New System.Drawing.Size(112, 29)
        Me.BTN_SAVE.TabIndex = 1
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'BTN_BROWSE
        '
        Me.BTN_BROWSE.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_BROWSE.Appearance.Options.UseFont = True
        Me.BTN_BROWSE.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_BROWSE.AppearanceDisabled.Options.UseFont = True
        Me.BTN_BROWSE.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_BROWSE.AppearanceHovered.Options.UseFont = True
        Me.BTN_BROWSE.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_BROWSE.AppearancePressed.Options.UseFont = True
        Me.BTN_BROWSE.Location = New System.Drawing.Point(754, 509)
        Me.BTN_BROWSE.Name = "BTN_BROWSE"
        Me.BTN_BROWSE.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_BROWSE.Size = New System.Drawing.Size(112, 29)
        Me.BTN_BROWSE.TabIndex = 2
        Me.BTN_BROWSE.Text = "Edit [Ctrl+F]"
        '
        'BTN_CANCEL_EDT
        '
        Me.BTN_CANCEL_EDT.Appearance.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CANCEL_EDT.Appearance.Options.UseFont = True
        Me.BTN_CANCEL_EDT.AppearanceDisabled.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CANCEL_EDT.AppearanceDisabled.Options.UseFont = True
        Me.BTN_CANCEL_EDT.AppearanceHovered.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CANCEL_EDT.AppearanceHovered.Options.UseFont = True
        Me.BTN_CANCEL_EDT.AppearancePressed.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.BTN_CANCEL_EDT.AppearancePressed.Options.UseFont = True
        Me.BTN_CANCEL_EDT.Location = New System.Drawing.Point(518, 509)
        Me.BTN_CANCEL_EDT.Name = "BTN_CANCEL_EDT"
        Me.BTN_CANCEL_EDT.ShowFocusRectangle = DevExpress.Utils.DefaultBoolean.[False]
        Me.BTN_CANCEL_EDT.Size = New System.Drawing.Size(112, 29)
        Me.BTN_CANCEL_EDT.TabIndex = 4
        Me.BTN_CANCEL_EDT.TabStop = False
        Me.BTN_CANCEL_EDT.Text = "Cancel Edit [Esc]"
        '
        'xtraMaster
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(990, 543)
        Me.Controls.Add(Me.BTN_CANCEL_EDT)
        Me.Controls.Add(Me.BTN_BROWSE)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.TB_CTRL)
        Me.Font = New System.Drawing.Font("Segoe UI Semibold", 9.75!, System.Drawing.FontStyle.Bold)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraMaster.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraMaster"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "xtraMaster"
        CType(Me.TB_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TB_CTRL.ResumeLayout(False)
        Me.TP_HOME.ResumeLayout(False)
        Me.TP_HOME.PerformLayout()
        CType(Me.TXT_DISP_TO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GBOX_ACLIST, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBOX_ACLIST.ResumeLayout(False)
        CType(Me.FLX_ACLST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_WAPMOB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_OWNER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_ECOMRCE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DOS_CD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TRNASP_GSTIN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMM_ON.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LNK_NEW_AGENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LNK_SRCH_PINCD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LNK_NEWGRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LNK_CHKONLINE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_NTRADE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BUS_MOD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_HASTE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COURIER.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_DOC_BY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_COMM_PAY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_COMPOSITION.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SDAYS_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_INT_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DAYS_LMIT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_RATE_LVL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DIS_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TDS_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CTIN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_STIN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TAN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PAN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_AC_TYPES.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RMK_TERMS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_STATUS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ADHAR.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_EMAIL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PHONE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MOBILE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_AREA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PERSON.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMPANY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_TRANSPO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_AGENT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_ACGRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PINCD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_STATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_CITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_DISTRCT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_LOCA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_STREET.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ACCODE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PARTYGRP.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ACCOUNT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_PROGRS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_GSTIN.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_BUILDG.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_REF_ITEM.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_OTHER.ResumeLayout(False)
        Me.TP_OTHER.PerformLayout()
        CType(Me.txtExortCommRate.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbCustomerType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbBusinessType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbMsmeType.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GBOX_PCK_PERC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBOX_PCK_PERC.ResumeLayout(False)
        Me.GBOX_PCK_PERC.PerformLayout()
        CType(Me.FLX_PCK_PERC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_RETAILCB.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GBOX_DHARA, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GBOX_DHARA.ResumeLayout(False)
        Me.GBOX_DHARA.PerformLayout()
        CType(Me.FLX_DHARA, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_TCS_RATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BOXLESS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MSME_DT.Properties.CalendarTimeProperties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MSME_DT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MSME_NO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CmbInvLayout.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_FLD_RATE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_SP_DISC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RD_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ACNO02.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_IFSC02.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BANK02.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_ACNO01.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_IFSC01.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BANK01.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_LOCK_AC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_LIMT_NAME.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_LIMT_DT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_LIMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_STK_AC_ALIS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_STK_CAL_MOD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_STK_TYPE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DAYS_SMS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PCK_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DHARA.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PCK_AMT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RG_PERC.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_COMM_MOD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_COMM_GST.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_CR_LIMIT.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_FORCE_SMS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_MAIN_ADDRESS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_RESIDI_ADD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_BROWSE.ResumeLayout(False)
        CType(Me.GRD_CTRL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GRD_VIEW, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_TRACKGST.ResumeLayout(False)
        CType(Me.FLX_TCK_RETURN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LNK_TRACK_ONLINE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_FYEARS.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PIC_TRACK_PROGRS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
