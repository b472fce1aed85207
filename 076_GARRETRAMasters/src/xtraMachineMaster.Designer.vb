<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class xtraMachineMaster
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(xtraMachineMaster))
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.TXT_QUALITY = New DevExpress.XtraEditors.TextEdit()
        Me.lblQuality = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_PROD_QTY = New DevExpress.XtraEditors.TextEdit()
        Me.lblProdQty = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_BEAM_NO = New DevExpress.XtraEditors.TextEdit()
        Me.lblBeamNo = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_WEFT_QTY = New DevExpress.XtraEditors.TextEdit()
        Me.lblWeftQty = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_BEAM_QTY = New DevExpress.XtraEditors.TextEdit()
        Me.lblBeamQty = New DevExpress.XtraEditors.LabelControl()
        Me.lblOperator3 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_OPERATOR3 = New DevExpress.XtraEditors.TextEdit()
        Me.lblOperator2 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_OPERATOR2 = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_Total_Shift_Prod = New DevExpress.XtraEditors.TextEdit()
        Me.lblTotalShiftProd = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_EFFICACY = New DevExpress.XtraEditors.TextEdit()
        Me.lblEfficacy = New DevExpress.XtraEditors.LabelControl()
        Me.CMB_SHIFT_PROD = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.TXT_WASTAGE = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_BEAM_IN_PROD = New DevExpress.XtraEditors.TextEdit()
        Me.TXT_WeftMatching = New DevExpress.XtraEditors.TextEdit()
        Me.lblWeftMatching = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_Pick = New DevExpress.XtraEditors.TextEdit()
        Me.lblPick = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.lblInputDate = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_OUTPUT_DATE = New C1.Win.C1Input.C1DateEdit()
        Me.TXT_INPUT_DATE = New C1.Win.C1Input.C1DateEdit()
        Me.lblWastage = New DevExpress.XtraEditors.LabelControl()
        Me.lblShiftProd = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_MASTER_NAME = New DevExpress.XtraEditors.TextEdit()
        Me.lblMachineName = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_DESIGNNO = New DevExpress.XtraEditors.TextEdit()
        Me.lblBeamInProd = New DevExpress.XtraEditors.LabelControl()
        Me.lblOperator1 = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_OPERATOR1 = New DevExpress.XtraEditors.TextEdit()
        Me.lblDesignNo = New DevExpress.XtraEditors.LabelControl()
        Me.TXT_MACHINENO = New DevExpress.XtraEditors.TextEdit()
        Me.lblMachineNo = New DevExpress.XtraEditors.LabelControl()
        Me.BTN_CLOSE = New DevExpress.XtraEditors.SimpleButton()
        Me.BTN_SAVE = New DevExpress.XtraEditors.SimpleButton()
        Me.btnDelete = New DevExpress.XtraEditors.SimpleButton()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.TXT_QUALITY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_PROD_QTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BEAM_NO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_WEFT_QTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BEAM_QTY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_OPERATOR3.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_OPERATOR2.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_Total_Shift_Prod.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_EFFICACY.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CMB_SHIFT_PROD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_WASTAGE.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_BEAM_IN_PROD.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_WeftMatching.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_Pick.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_OUTPUT_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_INPUT_DATE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MASTER_NAME.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_DESIGNNO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_OPERATOR1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXT_MACHINENO.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.TXT_QUALITY)
        Me.PanelControl1.Controls.Add(Me.lblQuality)
        Me.PanelControl1.Controls.Add(Me.TXT_PROD_QTY)
        Me.PanelControl1.Controls.Add(Me.lblProdQty)
        Me.PanelControl1.Controls.Add(Me.TXT_BEAM_NO)
        Me.PanelControl1.Controls.Add(Me.lblBeamNo)
        Me.PanelControl1.Controls.Add(Me.TXT_WEFT_QTY)
        Me.PanelControl1.Controls.Add(Me.lblWeftQty)
        Me.PanelControl1.Controls.Add(Me.TXT_BEAM_QTY)
        Me.PanelControl1.Controls.Add(Me.lblBeamQty)
        Me.PanelControl1.Controls.Add(Me.lblOperator3)
        Me.PanelControl1.Controls.Add(Me.TXT_OPERATOR3)
        Me.PanelControl1.Controls.Add(Me.lblOperator2)
        Me.PanelControl1.Controls.Add(Me.TXT_OPERATOR2)
        Me.PanelControl1.Controls.Add(Me.TXT_Total_Shift_Prod)
        Me.PanelControl1.Controls.Add(Me.lblTotalShiftProd)
        Me.PanelControl1.Controls.Add(Me.TXT_EFFICACY)
        Me.PanelControl1.Controls.Add(Me.lblEfficacy)
        Me.PanelControl1.Controls.Add(Me.CMB_SHIFT_PROD)
        Me.PanelControl1.Controls.Add(Me.TXT_WASTAGE)
        Me.PanelControl1.Controls.Add(Me.TXT_BEAM_IN_PROD)
        Me.PanelControl1.Controls.Add(Me.TXT_WeftMatching)
        Me.PanelControl1.Controls.Add(Me.lblWeftMatching)
        Me.PanelControl1.Controls.Add(Me.TXT_Pick)
        Me.PanelControl1.Controls.Add(Me.lblPick)
        Me.PanelControl1.Controls.Add(Me.LabelControl5)
        Me.PanelControl1.Controls.Add(Me.lblInputDate)
        Me.PanelControl1.Controls.Add(Me.TXT_OUTPUT_DATE)
        Me.PanelControl1.Controls.Add(Me.TXT_INPUT_DATE)
        Me.PanelControl1.Controls.Add(Me.lblWastage)
        Me.PanelControl1.Controls.Add(Me.lblShiftProd)
        Me.PanelControl1.Controls.Add(Me.TXT_MASTER_NAME)
        Me.PanelControl1.Controls.Add(Me.lblMachineName)
        Me.PanelControl1.Controls.Add(Me.TXT_DESIGNNO)
        Me.PanelControl1.Controls.Add(Me.lblBeamInProd)
        Me.PanelControl1.Controls.Add(Me.lblOperator1)
        Me.PanelControl1.Controls.Add(Me.TXT_OPERATOR1)
        Me.PanelControl1.Controls.Add(Me.lblDesignNo)
        Me.PanelControl1.Controls.Add(Me.TXT_MACHINENO)
        Me.PanelControl1.Controls.Add(Me.lblMachineNo)
        Me.PanelControl1.Location = New System.Drawing.Point(4, 4)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(463, 409)
        Me.PanelControl1.TabIndex = 0
        '
        'TXT_QUALITY
        '
        Me.TXT_QUALITY.EditValue = ""
        Me.TXT_QUALITY.EnterMoveNextControl = True
        Me.TXT_QUALITY.Location = New System.Drawing.Point(347, 356)
        Me.TXT_QUALITY.Name = "TXT_QUALITY"
        Me.TXT_QUALITY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_QUALITY.Properties.Appearance.Options.UseFont = True
        Me.TXT_QUALITY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_QUALITY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_QUALITY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_QUALITY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_QUALITY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_QUALITY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_QUALITY.Size = New System.Drawing.Size(109, 22)
        Me.TXT_QUALITY.TabIndex = 17
        '
        'lblQuality
        '
        Me.lblQuality.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQuality.Appearance.Options.UseFont = True
        Me.lblQuality.Location = New System.Drawing.Point(247, 359)
        Me.lblQuality.Name = "lblQuality"
        Me.lblQuality.Size = New System.Drawing.Size(48, 16)
        Me.lblQuality.TabIndex = 62
        Me.lblQuality.Text = "Quality :"
        '
        'TXT_PROD_QTY
        '
        Me.TXT_PROD_QTY.EditValue = "0"
        Me.TXT_PROD_QTY.EnterMoveNextControl = True
        Me.TXT_PROD_QTY.Location = New System.Drawing.Point(120, 358)
        Me.TXT_PROD_QTY.Name = "TXT_PROD_QTY"
        Me.TXT_PROD_QTY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_PROD_QTY.Properties.Appearance.Options.UseFont = True
        Me.TXT_PROD_QTY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PROD_QTY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_PROD_QTY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PROD_QTY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_PROD_QTY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_PROD_QTY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_PROD_QTY.Properties.Mask.EditMask = "f3"
        Me.TXT_PROD_QTY.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_PROD_QTY.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_PROD_QTY.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TXT_PROD_QTY.Size = New System.Drawing.Size(121, 22)
        Me.TXT_PROD_QTY.TabIndex = 16
        '
        'lblProdQty
        '
        Me.lblProdQty.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProdQty.Appearance.Options.UseFont = True
        Me.lblProdQty.Location = New System.Drawing.Point(7, 361)
        Me.lblProdQty.Name = "lblProdQty"
        Me.lblProdQty.Size = New System.Drawing.Size(54, 16)
        Me.lblProdQty.TabIndex = 61
        Me.lblProdQty.Text = "Prod Qty:"
        '
        'TXT_BEAM_NO
        '
        Me.TXT_BEAM_NO.EnterMoveNextControl = True
        Me.TXT_BEAM_NO.Location = New System.Drawing.Point(120, 6)
        Me.TXT_BEAM_NO.Name = "TXT_BEAM_NO"
        Me.TXT_BEAM_NO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BEAM_NO.Properties.Appearance.Options.UseFont = True
        Me.TXT_BEAM_NO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BEAM_NO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BEAM_NO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BEAM_NO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BEAM_NO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BEAM_NO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BEAM_NO.Size = New System.Drawing.Size(335, 22)
        Me.TXT_BEAM_NO.TabIndex = 0
        '
        'lblBeamNo
        '
        Me.lblBeamNo.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBeamNo.Appearance.Options.UseFont = True
        Me.lblBeamNo.Location = New System.Drawing.Point(7, 9)
        Me.lblBeamNo.Name = "lblBeamNo"
        Me.lblBeamNo.Size = New System.Drawing.Size(60, 16)
        Me.lblBeamNo.TabIndex = 58
        Me.lblBeamNo.Text = "Beam No.:"
        '
        'TXT_WEFT_QTY
        '
        Me.TXT_WEFT_QTY.EditValue = "0"
        Me.TXT_WEFT_QTY.EnterMoveNextControl = True
        Me.TXT_WEFT_QTY.Location = New System.Drawing.Point(335, 217)
        Me.TXT_WEFT_QTY.Name = "TXT_WEFT_QTY"
        Me.TXT_WEFT_QTY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_WEFT_QTY.Properties.Appearance.Options.UseFont = True
        Me.TXT_WEFT_QTY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_WEFT_QTY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_WEFT_QTY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_WEFT_QTY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_WEFT_QTY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_WEFT_QTY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_WEFT_QTY.Properties.Mask.EditMask = "f3"
        Me.TXT_WEFT_QTY.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_WEFT_QTY.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_WEFT_QTY.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TXT_WEFT_QTY.Size = New System.Drawing.Size(121, 22)
        Me.TXT_WEFT_QTY.TabIndex = 9
        '
        'lblWeftQty
        '
        Me.lblWeftQty.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWeftQty.Appearance.Options.UseFont = True
        Me.lblWeftQty.Location = New System.Drawing.Point(256, 220)
        Me.lblWeftQty.Name = "lblWeftQty"
        Me.lblWeftQty.Size = New System.Drawing.Size(55, 16)
        Me.lblWeftQty.TabIndex = 56
        Me.lblWeftQty.Text = "Weft Qty:"
        '
        'TXT_BEAM_QTY
        '
        Me.TXT_BEAM_QTY.EditValue = "0"
        Me.TXT_BEAM_QTY.EnterMoveNextControl = True
        Me.TXT_BEAM_QTY.Location = New System.Drawing.Point(120, 218)
        Me.TXT_BEAM_QTY.Name = "TXT_BEAM_QTY"
        Me.TXT_BEAM_QTY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BEAM_QTY.Properties.Appearance.Options.UseFont = True
        Me.TXT_BEAM_QTY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BEAM_QTY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BEAM_QTY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BEAM_QTY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BEAM_QTY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BEAM_QTY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BEAM_QTY.Properties.Mask.EditMask = "f3"
        Me.TXT_BEAM_QTY.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_BEAM_QTY.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_BEAM_QTY.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TXT_BEAM_QTY.Size = New System.Drawing.Size(121, 22)
        Me.TXT_BEAM_QTY.TabIndex = 8
        '
        'lblBeamQty
        '
        Me.lblBeamQty.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBeamQty.Appearance.Options.UseFont = True
        Me.lblBeamQty.Location = New System.Drawing.Point(7, 221)
        Me.lblBeamQty.Name = "lblBeamQty"
        Me.lblBeamQty.Size = New System.Drawing.Size(60, 16)
        Me.lblBeamQty.TabIndex = 54
        Me.lblBeamQty.Text = "Beam Qty:"
        '
        'lblOperator3
        '
        Me.lblOperator3.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperator3.Appearance.Options.UseFont = True
        Me.lblOperator3.Location = New System.Drawing.Point(7, 192)
        Me.lblOperator3.Name = "lblOperator3"
        Me.lblOperator3.Size = New System.Drawing.Size(71, 16)
        Me.lblOperator3.TabIndex = 52
        Me.lblOperator3.Text = "Operator 3 :"
        '
        'TXT_OPERATOR3
        '
        Me.TXT_OPERATOR3.EditValue = ""
        Me.TXT_OPERATOR3.EnterMoveNextControl = True
        Me.TXT_OPERATOR3.Location = New System.Drawing.Point(120, 189)
        Me.TXT_OPERATOR3.Name = "TXT_OPERATOR3"
        Me.TXT_OPERATOR3.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_OPERATOR3.Properties.Appearance.Options.UseFont = True
        Me.TXT_OPERATOR3.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_OPERATOR3.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_OPERATOR3.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_OPERATOR3.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_OPERATOR3.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_OPERATOR3.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_OPERATOR3.Size = New System.Drawing.Size(335, 22)
        Me.TXT_OPERATOR3.TabIndex = 7
        '
        'lblOperator2
        '
        Me.lblOperator2.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperator2.Appearance.Options.UseFont = True
        Me.lblOperator2.Location = New System.Drawing.Point(7, 166)
        Me.lblOperator2.Name = "lblOperator2"
        Me.lblOperator2.Size = New System.Drawing.Size(71, 16)
        Me.lblOperator2.TabIndex = 50
        Me.lblOperator2.Text = "Operator 2 :"
        '
        'TXT_OPERATOR2
        '
        Me.TXT_OPERATOR2.EditValue = ""
        Me.TXT_OPERATOR2.EnterMoveNextControl = True
        Me.TXT_OPERATOR2.Location = New System.Drawing.Point(120, 163)
        Me.TXT_OPERATOR2.Name = "TXT_OPERATOR2"
        Me.TXT_OPERATOR2.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_OPERATOR2.Properties.Appearance.Options.UseFont = True
        Me.TXT_OPERATOR2.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_OPERATOR2.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_OPERATOR2.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_OPERATOR2.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_OPERATOR2.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_OPERATOR2.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_OPERATOR2.Size = New System.Drawing.Size(335, 22)
        Me.TXT_OPERATOR2.TabIndex = 6
        '
        'TXT_Total_Shift_Prod
        '
        Me.TXT_Total_Shift_Prod.EditValue = "0"
        Me.TXT_Total_Shift_Prod.EnterMoveNextControl = True
        Me.TXT_Total_Shift_Prod.Location = New System.Drawing.Point(347, 382)
        Me.TXT_Total_Shift_Prod.Name = "TXT_Total_Shift_Prod"
        Me.TXT_Total_Shift_Prod.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_Total_Shift_Prod.Properties.Appearance.Options.UseFont = True
        Me.TXT_Total_Shift_Prod.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_Total_Shift_Prod.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_Total_Shift_Prod.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_Total_Shift_Prod.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_Total_Shift_Prod.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_Total_Shift_Prod.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_Total_Shift_Prod.Properties.Mask.EditMask = "f3"
        Me.TXT_Total_Shift_Prod.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_Total_Shift_Prod.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_Total_Shift_Prod.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TXT_Total_Shift_Prod.Size = New System.Drawing.Size(109, 22)
        Me.TXT_Total_Shift_Prod.TabIndex = 19
        '
        'lblTotalShiftProd
        '
        Me.lblTotalShiftProd.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalShiftProd.Appearance.Options.UseFont = True
        Me.lblTotalShiftProd.Location = New System.Drawing.Point(247, 385)
        Me.lblTotalShiftProd.Name = "lblTotalShiftProd"
        Me.lblTotalShiftProd.Size = New System.Drawing.Size(94, 16)
        Me.lblTotalShiftProd.TabIndex = 48
        Me.lblTotalShiftProd.Text = "Total Shift Prod:"
        '
        'TXT_EFFICACY
        '
        Me.TXT_EFFICACY.EditValue = "0"
        Me.TXT_EFFICACY.EnterMoveNextControl = True
        Me.TXT_EFFICACY.Location = New System.Drawing.Point(120, 384)
        Me.TXT_EFFICACY.Name = "TXT_EFFICACY"
        Me.TXT_EFFICACY.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_EFFICACY.Properties.Appearance.Options.UseFont = True
        Me.TXT_EFFICACY.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_EFFICACY.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_EFFICACY.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_EFFICACY.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_EFFICACY.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_EFFICACY.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_EFFICACY.Properties.Mask.EditMask = "f3"
        Me.TXT_EFFICACY.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_EFFICACY.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_EFFICACY.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TXT_EFFICACY.Size = New System.Drawing.Size(121, 22)
        Me.TXT_EFFICACY.TabIndex = 18
        '
        'lblEfficacy
        '
        Me.lblEfficacy.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEfficacy.Appearance.Options.UseFont = True
        Me.lblEfficacy.Location = New System.Drawing.Point(7, 387)
        Me.lblEfficacy.Name = "lblEfficacy"
        Me.lblEfficacy.Size = New System.Drawing.Size(48, 16)
        Me.lblEfficacy.TabIndex = 46
        Me.lblEfficacy.Text = "Efficacy:"
        '
        'CMB_SHIFT_PROD
        '
        Me.CMB_SHIFT_PROD.EditValue = ""
        Me.CMB_SHIFT_PROD.EnterMoveNextControl = True
        Me.CMB_SHIFT_PROD.Location = New System.Drawing.Point(120, 246)
        Me.CMB_SHIFT_PROD.Name = "CMB_SHIFT_PROD"
        Me.CMB_SHIFT_PROD.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMB_SHIFT_PROD.Properties.Appearance.Options.UseFont = True
        Me.CMB_SHIFT_PROD.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SHIFT_PROD.Properties.AppearanceDisabled.Options.UseFont = True
        Me.CMB_SHIFT_PROD.Properties.AppearanceDropDown.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SHIFT_PROD.Properties.AppearanceDropDown.Options.UseFont = True
        Me.CMB_SHIFT_PROD.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SHIFT_PROD.Properties.AppearanceFocused.Options.UseFont = True
        Me.CMB_SHIFT_PROD.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.CMB_SHIFT_PROD.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.CMB_SHIFT_PROD.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.CMB_SHIFT_PROD.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor
        Me.CMB_SHIFT_PROD.Size = New System.Drawing.Size(124, 22)
        Me.CMB_SHIFT_PROD.TabIndex = 10
        '
        'TXT_WASTAGE
        '
        Me.TXT_WASTAGE.EditValue = "0"
        Me.TXT_WASTAGE.EnterMoveNextControl = True
        Me.TXT_WASTAGE.Location = New System.Drawing.Point(335, 244)
        Me.TXT_WASTAGE.Name = "TXT_WASTAGE"
        Me.TXT_WASTAGE.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_WASTAGE.Properties.Appearance.Options.UseFont = True
        Me.TXT_WASTAGE.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_WASTAGE.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_WASTAGE.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_WASTAGE.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_WASTAGE.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_WASTAGE.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_WASTAGE.Properties.Mask.EditMask = "f3"
        Me.TXT_WASTAGE.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_WASTAGE.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_WASTAGE.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.TXT_WASTAGE.Size = New System.Drawing.Size(121, 22)
        Me.TXT_WASTAGE.TabIndex = 11
        '
        'TXT_BEAM_IN_PROD
        '
        Me.TXT_BEAM_IN_PROD.EditValue = ""
        Me.TXT_BEAM_IN_PROD.EnterMoveNextControl = True
        Me.TXT_BEAM_IN_PROD.Location = New System.Drawing.Point(120, 84)
        Me.TXT_BEAM_IN_PROD.Name = "TXT_BEAM_IN_PROD"
        Me.TXT_BEAM_IN_PROD.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_BEAM_IN_PROD.Properties.Appearance.Options.UseFont = True
        Me.TXT_BEAM_IN_PROD.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BEAM_IN_PROD.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_BEAM_IN_PROD.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BEAM_IN_PROD.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_BEAM_IN_PROD.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_BEAM_IN_PROD.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_BEAM_IN_PROD.Size = New System.Drawing.Size(334, 22)
        Me.TXT_BEAM_IN_PROD.TabIndex = 3
        '
        'TXT_WeftMatching
        '
        Me.TXT_WeftMatching.EnterMoveNextControl = True
        Me.TXT_WeftMatching.Location = New System.Drawing.Point(120, 332)
        Me.TXT_WeftMatching.Name = "TXT_WeftMatching"
        Me.TXT_WeftMatching.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_WeftMatching.Properties.Appearance.Options.UseFont = True
        Me.TXT_WeftMatching.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_WeftMatching.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_WeftMatching.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_WeftMatching.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_WeftMatching.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_WeftMatching.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_WeftMatching.Size = New System.Drawing.Size(335, 22)
        Me.TXT_WeftMatching.TabIndex = 15
        '
        'lblWeftMatching
        '
        Me.lblWeftMatching.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWeftMatching.Appearance.Options.UseFont = True
        Me.lblWeftMatching.Location = New System.Drawing.Point(7, 335)
        Me.lblWeftMatching.Name = "lblWeftMatching"
        Me.lblWeftMatching.Size = New System.Drawing.Size(91, 16)
        Me.lblWeftMatching.TabIndex = 43
        Me.lblWeftMatching.Text = "Weft Matching.:"
        '
        'TXT_Pick
        '
        Me.TXT_Pick.EditValue = "0"
        Me.TXT_Pick.EnterMoveNextControl = True
        Me.TXT_Pick.Location = New System.Drawing.Point(120, 303)
        Me.TXT_Pick.Name = "TXT_Pick"
        Me.TXT_Pick.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_Pick.Properties.Appearance.Options.UseFont = True
        Me.TXT_Pick.Properties.Appearance.Options.UseTextOptions = True
        Me.TXT_Pick.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TXT_Pick.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_Pick.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_Pick.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_Pick.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_Pick.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_Pick.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_Pick.Properties.Mask.EditMask = "f0"
        Me.TXT_Pick.Properties.Mask.MaskType = DevExpress.XtraEditors.Mask.MaskType.Numeric
        Me.TXT_Pick.Properties.Mask.UseMaskAsDisplayFormat = True
        Me.TXT_Pick.Size = New System.Drawing.Size(335, 22)
        Me.TXT_Pick.TabIndex = 14
        '
        'lblPick
        '
        Me.lblPick.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPick.Appearance.Options.UseFont = True
        Me.lblPick.Location = New System.Drawing.Point(7, 306)
        Me.lblPick.Name = "lblPick"
        Me.lblPick.Size = New System.Drawing.Size(31, 16)
        Me.lblPick.TabIndex = 41
        Me.lblPick.Text = "Pick.:"
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(256, 276)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(73, 16)
        Me.LabelControl5.TabIndex = 39
        Me.LabelControl5.Text = "Output Date:"
        '
        'lblInputDate
        '
        Me.lblInputDate.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInputDate.Appearance.Options.UseFont = True
        Me.lblInputDate.Location = New System.Drawing.Point(7, 276)
        Me.lblInputDate.Name = "lblInputDate"
        Me.lblInputDate.Size = New System.Drawing.Size(64, 16)
        Me.lblInputDate.TabIndex = 38
        Me.lblInputDate.Text = "Input Date:"
        '
        'TXT_OUTPUT_DATE
        '
        Me.TXT_OUTPUT_DATE.AllowSpinLoop = False
        Me.TXT_OUTPUT_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_OUTPUT_DATE.Calendar.DayNameLength = 1
        Me.TXT_OUTPUT_DATE.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_OUTPUT_DATE.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_OUTPUT_DATE.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_OUTPUT_DATE.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_OUTPUT_DATE.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_OUTPUT_DATE.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_OUTPUT_DATE.Location = New System.Drawing.Point(335, 274)
        Me.TXT_OUTPUT_DATE.Name = "TXT_OUTPUT_DATE"
        Me.TXT_OUTPUT_DATE.Size = New System.Drawing.Size(122, 21)
        Me.TXT_OUTPUT_DATE.TabIndex = 13
        Me.TXT_OUTPUT_DATE.Tag = Nothing
        Me.TXT_OUTPUT_DATE.Value = New Date(2013, 7, 27, 0, 50, 21, 0)
        Me.TXT_OUTPUT_DATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'TXT_INPUT_DATE
        '
        Me.TXT_INPUT_DATE.AllowSpinLoop = False
        Me.TXT_INPUT_DATE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TXT_INPUT_DATE.Calendar.DayNameLength = 1
        Me.TXT_INPUT_DATE.DisplayFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_INPUT_DATE.DisplayFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_INPUT_DATE.EditFormat.FormatType = CType(18, C1.Win.C1Input.FormatTypeEnum)
        Me.TXT_INPUT_DATE.EditFormat.Inherit = CType(220, C1.Win.C1Input.FormatInfoInheritFlags)
        Me.TXT_INPUT_DATE.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_INPUT_DATE.ImagePadding = New System.Windows.Forms.Padding(0)
        Me.TXT_INPUT_DATE.Location = New System.Drawing.Point(120, 274)
        Me.TXT_INPUT_DATE.Name = "TXT_INPUT_DATE"
        Me.TXT_INPUT_DATE.Size = New System.Drawing.Size(122, 21)
        Me.TXT_INPUT_DATE.TabIndex = 12
        Me.TXT_INPUT_DATE.Tag = Nothing
        Me.TXT_INPUT_DATE.Value = New Date(2013, 7, 27, 0, 50, 28, 0)
        Me.TXT_INPUT_DATE.VisibleButtons = C1.Win.C1Input.DropDownControlButtonFlags.DropDown
        '
        'lblWastage
        '
        Me.lblWastage.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWastage.Appearance.Options.UseFont = True
        Me.lblWastage.Location = New System.Drawing.Point(256, 249)
        Me.lblWastage.Name = "lblWastage"
        Me.lblWastage.Size = New System.Drawing.Size(55, 16)
        Me.lblWastage.TabIndex = 35
        Me.lblWastage.Text = "Wastage:"
        '
        'lblShiftProd
        '
        Me.lblShiftProd.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblShiftProd.Appearance.Options.UseFont = True
        Me.lblShiftProd.Location = New System.Drawing.Point(7, 245)
        Me.lblShiftProd.Name = "lblShiftProd"
        Me.lblShiftProd.Size = New System.Drawing.Size(65, 16)
        Me.lblShiftProd.TabIndex = 33
        Me.lblShiftProd.Text = "Shift Prod.:"
        '
        'TXT_MASTER_NAME
        '
        Me.TXT_MASTER_NAME.EnterMoveNextControl = True
        Me.TXT_MASTER_NAME.Location = New System.Drawing.Point(120, 109)
        Me.TXT_MASTER_NAME.Name = "TXT_MASTER_NAME"
        Me.TXT_MASTER_NAME.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_MASTER_NAME.Properties.Appearance.Options.UseFont = True
        Me.TXT_MASTER_NAME.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_MASTER_NAME.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_MASTER_NAME.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_MASTER_NAME.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_MASTER_NAME.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_MASTER_NAME.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_MASTER_NAME.Size = New System.Drawing.Size(335, 22)
        Me.TXT_MASTER_NAME.TabIndex = 4
        '
        'lblMachineName
        '
        Me.lblMachineName.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMachineName.Appearance.Options.UseFont = True
        Me.lblMachineName.Location = New System.Drawing.Point(7, 112)
        Me.lblMachineName.Name = "lblMachineName"
        Me.lblMachineName.Size = New System.Drawing.Size(81, 16)
        Me.lblMachineName.TabIndex = 31
        Me.lblMachineName.Text = "Master Name:"
        '
        'TXT_DESIGNNO
        '
        Me.TXT_DESIGNNO.EnterMoveNextControl = True
        Me.TXT_DESIGNNO.Location = New System.Drawing.Point(120, 58)
        Me.TXT_DESIGNNO.Name = "TXT_DESIGNNO"
        Me.TXT_DESIGNNO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_DESIGNNO.Properties.Appearance.Options.UseFont = True
        Me.TXT_DESIGNNO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DESIGNNO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_DESIGNNO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DESIGNNO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_DESIGNNO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_DESIGNNO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_DESIGNNO.Size = New System.Drawing.Size(335, 22)
        Me.TXT_DESIGNNO.TabIndex = 2
        '
        'lblBeamInProd
        '
        Me.lblBeamInProd.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBeamInProd.Appearance.Options.UseFont = True
        Me.lblBeamInProd.Location = New System.Drawing.Point(7, 85)
        Me.lblBeamInProd.Name = "lblBeamInProd"
        Me.lblBeamInProd.Size = New System.Drawing.Size(81, 16)
        Me.lblBeamInProd.TabIndex = 28
        Me.lblBeamInProd.Text = "Beam in Prod:"
        '
        'lblOperator1
        '
        Me.lblOperator1.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOperator1.Appearance.Options.UseFont = True
        Me.lblOperator1.Location = New System.Drawing.Point(7, 138)
        Me.lblOperator1.Name = "lblOperator1"
        Me.lblOperator1.Size = New System.Drawing.Size(71, 16)
        Me.lblOperator1.TabIndex = 18
        Me.lblOperator1.Text = "Operator 1 :"
        '
        'TXT_OPERATOR1
        '
        Me.TXT_OPERATOR1.Location = New System.Drawing.Point(120, 135)
        Me.TXT_OPERATOR1.Name = "TXT_OPERATOR1"
        Me.TXT_OPERATOR1.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_OPERATOR1.Properties.Appearance.Options.UseFont = True
        Me.TXT_OPERATOR1.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_OPERATOR1.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_OPERATOR1.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_OPERATOR1.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_OPERATOR1.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_OPERATOR1.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_OPERATOR1.Size = New System.Drawing.Size(335, 22)
        Me.TXT_OPERATOR1.TabIndex = 5
        '
        'lblDesignNo
        '
        Me.lblDesignNo.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesignNo.Appearance.Options.UseFont = True
        Me.lblDesignNo.Location = New System.Drawing.Point(7, 61)
        Me.lblDesignNo.Name = "lblDesignNo"
        Me.lblDesignNo.Size = New System.Drawing.Size(62, 16)
        Me.lblDesignNo.TabIndex = 16
        Me.lblDesignNo.Text = "Design No:"
        '
        'TXT_MACHINENO
        '
        Me.TXT_MACHINENO.EnterMoveNextControl = True
        Me.TXT_MACHINENO.Location = New System.Drawing.Point(120, 33)
        Me.TXT_MACHINENO.Name = "TXT_MACHINENO"
        Me.TXT_MACHINENO.Properties.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TXT_MACHINENO.Properties.Appearance.Options.UseFont = True
        Me.TXT_MACHINENO.Properties.AppearanceDisabled.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_MACHINENO.Properties.AppearanceDisabled.Options.UseFont = True
        Me.TXT_MACHINENO.Properties.AppearanceFocused.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_MACHINENO.Properties.AppearanceFocused.Options.UseFont = True
        Me.TXT_MACHINENO.Properties.AppearanceReadOnly.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TXT_MACHINENO.Properties.AppearanceReadOnly.Options.UseFont = True
        Me.TXT_MACHINENO.Size = New System.Drawing.Size(335, 22)
        Me.TXT_MACHINENO.TabIndex = 1
        '
        'lblMachineNo
        '
        Me.lblMachineNo.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMachineNo.Appearance.Options.UseFont = True
        Me.lblMachineNo.Location = New System.Drawing.Point(7, 36)
        Me.lblMachineNo.Name = "lblMachineNo"
        Me.lblMachineNo.Size = New System.Drawing.Size(71, 16)
        Me.lblMachineNo.TabIndex = 0
        Me.lblMachineNo.Text = "Machine No:"
        '
        'BTN_CLOSE
        '
        Me.BTN_CLOSE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_CLOSE.Appearance.Options.UseFont = True
        Me.BTN_CLOSE.Location = New System.Drawing.Point(362, 419)
        Me.BTN_CLOSE.Name = "BTN_CLOSE"
        Me.BTN_CLOSE.Size = New System.Drawing.Size(104, 23)
        Me.BTN_CLOSE.TabIndex = 2
        Me.BTN_CLOSE.Text = "Close [F9]"
        '
        'BTN_SAVE
        '
        Me.BTN_SAVE.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BTN_SAVE.Appearance.Options.UseFont = True
        Me.BTN_SAVE.Location = New System.Drawing.Point(252, 419)
        Me.BTN_SAVE.Name = "BTN_SAVE"
        Me.BTN_SAVE.Size = New System.Drawing.Size(104, 23)
        Me.BTN_SAVE.TabIndex = 1
        Me.BTN_SAVE.Text = "Save [Ctrl+S]"
        '
        'btnDelete
        '
        Me.btnDelete.Appearance.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDelete.Appearance.Options.UseFont = True
        Me.btnDelete.Location = New System.Drawing.Point(144, 419)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(104, 23)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Delete [Ctrl+D]"
        '
        'xtraMachineMaster
        '
        Me.Appearance.Options.UseFont = True
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(471, 450)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.BTN_SAVE)
        Me.Controls.Add(Me.BTN_CLOSE)
        Me.Controls.Add(Me.PanelControl1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.IconOptions.Icon = CType(resources.GetObject("xtraMachineMaster.IconOptions.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "xtraMachineMaster"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Machine Master"
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.PanelControl1.PerformLayout()
        CType(Me.TXT_QUALITY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_PROD_QTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BEAM_NO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_WEFT_QTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BEAM_QTY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_OPERATOR3.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_OPERATOR2.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_Total_Shift_Prod.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_EFFICACY.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMB_SHIFT_PROD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_WASTAGE.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_BEAM_IN_PROD.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_WeftMatching.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_Pick.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_OUTPUT_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_INPUT_DATE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MASTER_NAME.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_DESIGNNO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_OPERATOR1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXT_MACHINENO.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents TXT_MACHINENO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblMachineNo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents BTN_CLOSE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents BTN_SAVE As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents lblOperator1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_OPERATOR1 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblBeamInProd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblDesignNo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_DESIGNNO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_MASTER_NAME As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblMachineName As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblWastage As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblShiftProd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblInputDate As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_OUTPUT_DATE As C1.Win.C1Input.C1DateEdit
    Friend WithEvents TXT_INPUT_DATE As C1.Win.C1Input.C1DateEdit
    Friend WithEvents TXT_Pick As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblPick As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_WeftMatching As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblWeftMatching As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_WASTAGE As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_SHIFT_PROD As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_BEAM_IN_PROD As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_EFFICACY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblEfficacy As DevExpress.XtraEditors.LabelControl
    Friend WithEvents CMB_SHIFT_PROD As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents TXT_Total_Shift_Prod As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblTotalShiftProd As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lblOperator3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_OPERATOR3 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblOperator2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_OPERATOR2 As DevExpress.XtraEditors.TextEdit
    Friend WithEvents TXT_WEFT_QTY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblWeftQty As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_BEAM_QTY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblBeamQty As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_BEAM_NO As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblBeamNo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_QUALITY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblQuality As DevExpress.XtraEditors.LabelControl
    Friend WithEvents TXT_PROD_QTY As DevExpress.XtraEditors.TextEdit
    Friend WithEvents lblProdQty As DevExpress.XtraEditors.LabelControl
    Friend WithEvents btnDelete As DevExpress.XtraEditors.SimpleButton
End Class
