' Starts the sales-order form in two stages: the constructor stores the session context, resets
' the form's fields to defaults, opens a MySQL connection and loads company options from it.
' ShowMeNow then applies the menu's settings and runs CommonSettings and InitializeObj in that
' order. Only when both return True does it load the lists and show the form; otherwise it calls
' CloseMe. CONN, Services and APPOPTION are created once in the constructor and read by every
' later step. AlignCtrl chains control positions off each other and the form size, and Exceptions
' reports caught errors in a message box.
Imports RaldaDor.Services
Partial Public Class sorderform
    Inherits System.Windows.Forms.Form
#Region "Variable"

#End Region
#Region "Exceptions"
    ''' <summary>
    ''' Shows the error text with the name of the failing routine as a label, using the application
    ''' title as the caption. It does not rethrow, so the caller decides what happens next.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf & _
                        "Please contact the Software Vendor to inform about this exception." & vbCrLf & _
                        "Sorry for the inconvenience." & vbCrLf & vbCrLf & _
                        "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & _
                        ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub
#End Region
#Region "Constructor"
    ''' <summary>
    ''' None of this is inside a Try, so a failure, for example in CONN.Open, propagates to whoever
    ''' creates the form.
    ''' </summary>
    Public Sub New(ByVal parentform As Form, ByVal databasename As String, ByVal CompanyID As Integer, ByVal AcYear As String, ByVal UserID As Integer, ByVal EPTID As Integer, ByVal REFERENCE_ACCOUNT As Integer)
        InitializeComponent()
        ' Saves the current DevExpress default font before overwriting it. The property is shared,
        ' so the new font applies to every DevExpress control created afterwards, not just this
        ' form's.
        defaltFont = DevExpress.Utils.AppearanceObject.DefaultFont
        ' Built after InitializeComponent so that Me.Font already holds the form's designed font
        ' family and size.
        DevExpress.Utils.AppearanceObject.DefaultFont = New Font(Me.Font.FontFamily, Me.Font.SizeInPoints, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        PARENT_FRM = parentform
        REF_ACCOUNT = REFERENCE_ACCOUNT
        COMPANY_ID = CompanyID
        USER_ID = UserID
        EPT_ID = EPTID
        AC_YEAR = AcYear
        MENU_TYPE = 0
        LOADING = False
        MENU_NAME = ""
        LISTERTYPE = ""
        MENU_AC_NAME = ""
        MERGE_SIMILAR_ENTRIES = False
        COMPANY_DESIMALS_FORMAT = "0.00"
        BILL_MOVE_SELECTED_ACTION = ""
        ' This is a provisional path. _DesignWise is forced to False below and ShowMeNow
        ' recomputes IMAGE_PATH from its own DesignWise argument.
        If _DesignWise = True Then
            IMAGE_PATH = My.Application.Info.DirectoryPath & "\images\designs\"
        Else
            IMAGE_PATH = My.Application.Info.DirectoryPath & "\images\items\"
        End If
        SCREEN_WIDTH = My.Computer.Screen.Bounds.Width
        GENERATEDBILL = ""
        REPEAT_PARTY_ACCOUNT = False
        PARTY_WISE_ITEM = False
        ROUNDOFF_NET_AMT = True
        _DesignWise = False
        _STKLIMIT = 0
        EDIT_MODE = False
        _BCKCOLOR = Color.LightSkyBlue
        _DSERIAL = sysmanage.DriveInformation.GetDriveSerialNumber("C"c)
        _CTRL_DBIND = New GARRETRA.Common.ControlBindings
        _COMFNC = New GARRETRA.Common.comfunc
        dataSave = New GARRETRA.Common.DataSaver
        RATE_LEVEL_TYPE = "ITEMWISE"
        BARCODE_ENTRY = False
        PARTY_RATE_TYPE = ""
        PARTY_ITEM_TYPE = ""
        SHOW_GPNAME_WITH_ITEM = False
        RATECOLEDITVALUE = 0
        VALIDATOR = New GARRETRA.Validators.verify
        EvaluatEv = New ExpressionEv.ComputeExpressions
        Services = New Fetch(databasename)
        ' The connection must be open before the next line, because GetOption is handed this live
        ' connection. CommonSettings also queries through CONN.
        CONN = New MySql.Data.MySqlClient.MySqlConnection(Services.GetConnectionString)
        CONN.Open()
        APPOPTION = New GARRETRA.Options.GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
    End Sub
#End Region
#Region "Initializing & Assigning"
    ''' <summary>
    ''' MenuAcID is kept in txt_MainAc.Tag and the display name in its Text.
    ''' </summary>
    Public Sub ShowMeNow(ByVal MenuName As String, ByVal MenuAcID As Integer, ByVal MenuType As Integer, ByVal MenuAcName As String, ByVal DesignWise As Boolean)
        MdiParent = PARENT_FRM
        MENU_TYPE = MenuType
        MENU_NAME = MenuName
        MENU_AC_NAME = MenuAcName
        txt_MainAc.Text = MENU_AC_NAME
        txt_MainAc.Tag = MenuAcID
        _DesignWise = DesignWise
        If _DesignWise = True Then
            IMAGE_PATH = My.Application.Info.DirectoryPath & "\images\designs\"
        Else
            IMAGE_PATH = My.Application.Info.DirectoryPath & "\images\items\"
        End If

        ' Order matters here. The lists are loaded only after both setup steps succeed, and a
        ' failure in either one closes the form instead of showing it.
        If CommonSettings() Then
            If InitializeObj() Then
                RefreshItemList()
                RefreshRateLevel()
                RefreshTransporter()
                RefreshHaste()
                LoadSalesMen()
                AutoGenerations()
                Me.Show()
                GP_IMAGE.Visible = False
            Else
                CloseMe()
            End If
        Else
            CloseMe()
        End If

    End Sub
    ''' <summary>
    ''' Returns True only if every step completes; on an exception it reports the error and returns
    ''' False, which makes ShowMeNow close the form.
    ''' </summary>
    Private Function CommonSettings() As Boolean
        CommonSettings = False
        Try

            CHK_CLR_ITMS.Checked = False
            ' An option value of exactly "1" lets the user edit and tab into the main account box;
            ' any other value locks it.
            If APPOPTION.TR_PROD_MNU_EDIT = "1" Then
                txt_MainAc.ReadOnly = False
                txt_MainAc.TabStop = True
            Else
                txt_MainAc.ReadOnly = True
                txt_MainAc.TabStop = False
            End If
            ShowItemLister(False)
            btn_copyImage.Visible = False
            lbl_process.Text = ""
            pic_proc.Visible = False

            txtmsk_Date.Text = Now.Date.ToString("dd/MM/yyyy")
            ' Builds a format string with one "0" per company decimal place. If 3 is returned,
            ' Space(3) gives three blanks, which become "000", so the format is "0.000".
            COMPANY_DESIMALS_FORMAT = "0." & Replace(Space(Services.GetCoDesimalsUsed(COMPANY_ID, CONN)), " ", "0")
            _CTRL_DBIND.SetCatalogueComboBox(CMB_CATLOG, CONN)
            CommonSettings = True
        Catch ex As Exception
            CommonSettings = False
            Exceptions(ex.Message, "CommonSettings")
        End Try
    End Function
    ''' <summary>
    ''' Most controls are placed relative to one already placed, so reordering these assignments
    ''' changes the layout.
    ''' </summary>
    Private Sub AlignCtrl()
        Try
            flx_ETotals.Height = 22

            ' The top-right groups are placed only when a company is set. Otherwise gp_chlan keeps
            ' its designer position, and gp_vhr and gp_pro below are still placed from it.
            If COMPANY_ID > 0 Then
                If Val(APPOPTION.CO_SORDER_CAT) = 1 Then
                    UGP_CAT.Visible = True
                Else
                    UGP_CAT.Visible = False
                    ' Setting the width to 0 lets the salesman group take the right edge. With a
                    ' form width of 1000, UGP_CAT.Left becomes 998, and gp_salesman ends 2 pixels
                    ' left of that.
                    UGP_CAT.Width = 0
                End If
                RATE_LEVEL_TYPE = APPOPTION.CO_ITEM_RATE_LEVEL.ToUpper
                ' "NONE" hides the rate-level combo, "ITEMWISE" shows it enabled, and any other
                ' value shows it but disabled.
                If RATE_LEVEL_TYPE = "NONE" Then
                    cmb_ratelvl.Visible = False
                ElseIf RATE_LEVEL_TYPE = "ITEMWISE" Then
                    cmb_ratelvl.Visible = True
                Else
                    cmb_ratelvl.Visible = True
                    cmb_ratelvl.Enabled = False
                End If
                UGP_CAT.Top = gp_pro.Top
                UGP_CAT.Left = Me.Width - UGP_CAT.Width - 2

                gp_salesman.Top = gp_pro.Top
                gp_salesman.Left = UGP_CAT.Left - gp_salesman.Width - 2

                gp_rlevels.Top = gp_pro.Top
                gp_rlevels.Left = gp_salesman.Left - gp_rlevels.Width - 2

                gp_chlan.Top = gp_rlevels.Top
                gp_chlan.Left = gp_rlevels.Left - gp_chlan.Width

            End If

            gp_pro.Left = 2
            gp_pro.Top = 3
            gp_vhr.Top = gp_chlan.Top
            gp_vhr.Left = gp_chlan.Left - gp_vhr.Width - 2
            ' gp_pro stretches to fill whatever width is left before the voucher group.
            gp_pro.Width = gp_vhr.Left - gp_pro.Left - 2

            txt_MainAc.Width = gp_pro.Width - txt_MainAc.Left - 5
            txt_Account.Width = txt_MainAc.Width

            gp_entry.Top = gp_pro.Top + gp_pro.Height + 1
            gp_entry.Left = gp_pro.Left
            gp_entry.Width = Me.Width - gp_entry.Left - 2

            gp_ctrls.Top = Me.Height - gp_ctrls.Height - 3
            gp_ctrls.Left = gp_pro.Left
            gp_ctrls.Width = Me.Width - gp_ctrls.Left - 2

            btn_Close.Left = gp_ctrls.Width - btn_Close.Width - 3
            ' Vertically centres the button. "/" yields a Double that is rounded on assignment:
            ' heights of 40 and 25 give 7.5, which rounds to 8.
            btn_Close.Top = (gp_ctrls.Height - btn_Close.Height) / 2

            btn_Save.Top = btn_Close.Top
            btn_Save.Left = btn_Close.Left - btn_Save.Width - 2

            btn_Print.Top = btn_Save.Top
            btn_Print.Left = btn_Save.Left - btn_Print.Width - 2

            btn_Refresh.Top = btn_Print.Top
            btn_Refresh.Left = btn_Print.Left - btn_Refresh.Width - 2

            btn_Next.Top = btn_Refresh.Top
            btn_Next.Left = btn_Refresh.Left - btn_Next.Width - 2

            btn_Previous.Top = btn_Next.Top
            btn_Previous.Left = btn_Next.Left - btn_Previous.Width - 2

            btn_copyImage.Top = btn_Previous.Top
            btn_copyImage.Left = btn_Previous.Left - btn_copyImage.Width - 2

            BTN_BARCOD.Top = btn_copyImage.Top
            BTN_BARCOD.Left = btn_copyImage.Left - BTN_BARCOD.Width - 3

            gp_others.Top = gp_ctrls.Top - gp_others.Height - 2
            gp_others.Left = gp_ctrls.Left
            gp_others.Width = gp_ctrls.Width

            lbl_remark.Left = chkbx_moving.Left + chkbx_moving.Width + 5
            txt_remarks.Left = lbl_remark.Left + lbl_remark.Width + 2

            LBL_WITHPARCEL.Left = txt_remarks.Left + txt_remarks.Width + 2
            LBL_WITHPARCEL.Top = lbl_remark.Top
            TXT_WITHPARCEL.Left = LBL_WITHPARCEL.Left + LBL_WITHPARCEL.Width + 2
            TXT_WITHPARCEL.Top = txt_remarks.Top

            LBL_BILLPARTY.Left = TXT_WITHPARCEL.Left + TXT_WITHPARCEL.Width + 2
            LBL_BILLPARTY.Top = lbl_remark.Top
            TXT_BILLPARTY.Left = LBL_BILLPARTY.Left + LBL_BILLPARTY.Width + 2
            TXT_BILLPARTY.Top = txt_remarks.Top

            LBL_DELV_TO.Left = TXT_BILLPARTY.Left + TXT_BILLPARTY.Width + 2
            LBL_DELV_TO.Top = lbl_remark.Top
            TXT_DELV_TO.Left = LBL_DELV_TO.Left + LBL_DELV_TO.Width + 2
            TXT_DELV_TO.Top = txt_remarks.Top


            gp_despatch.Left = gp_others.Left
            gp_despatch.Top = gp_others.Top - gp_despatch.Height - 1
            gp_despatch.Width = gp_entry.Width

            txt_netamt.Left = gp_despatch.Width - txt_netamt.Width - 5
            lbl_netamt.Left = txt_netamt.Left - lbl_netamt.Width - 2

            cmb_transport.Width = lbl_netamt.Left - cmb_transport.Left - 2
            txt_desti.Width = cmb_transport.Width

            rb_type.Left = txt_desti.Left + txt_desti.Width + 2
            rb_type.Top = txt_desti.Top

            ' The entry group fills the vertical gap between the header group and the despatch
            ' group.
            gp_entry.Height = gp_despatch.Top - gp_entry.Top - 2
            flx_Entry.Top = 20
            flx_Entry.Left = 3
            flx_Entry.Width = gp_entry.Width - flx_Entry.Left - 3
            flx_ETotals.Top = gp_entry.Height - flx_ETotals.Height - 3
            flx_ETotals.Left = flx_Entry.Left
            flx_ETotals.Width = flx_Entry.Width
            ' The entry grid takes the height left above the totals grid. With gp_entry.Height
            ' 300, the totals top is 300 - 22 - 3 = 275, so the grid height is 275 - 20 - 2 = 253.
            flx_Entry.Height = flx_ETotals.Top - flx_Entry.Top - 2

            ' Called once the grid width is final.
            SetGrdColumnWidth()

            ' Anchors the image panel to the right edge, just above the button bar.
            GP_IMAGE.Left = Me.Width - GP_IMAGE.Width - 10
            GP_IMAGE.Top = gp_ctrls.Top - GP_IMAGE.Height - 5
        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrl")
        End Try
    End Sub
    ''' <summary>
    ''' Resets the grids to a single fixed header row with no data rows. The result is whatever
    ''' SetEntryPad returns, unless an exception occurs.
    ''' </summary>
    Private Function InitializeObj() As Boolean
        InitializeObj = False
        Try
            With flx_Entry
                .Rows.Count = 1
                .Rows.Fixed = 1
                ' One fixed column plus three others before SetEntryPad runs.
                .Cols.Count = 4
                .Cols.Fixed = 1
                .Rows.MinSize = 20
            End With
            With flx_ItemList
                .BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.Fixed3D
                .SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                .ScrollBars = ScrollBars.Both
                .ShowCellLabels = True
                .ShowCursor = True
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Fixed = 0
            End With
            flx_ETotals.Rows.Count = 1
            flx_ETotals.Cols.Fixed = 1

            InitializeObj = SetEntryPad()
            ' This runs even when SetEntryPad returned False; only an exception skips it.
            Services.SetFlexGridAppearance(Me, _BCKCOLOR)
        Catch ex As Exception
            ' An exception reports the error and returns False, so ShowMeNow closes the form.
            InitializeObj = False
            Exceptions(ex.Message, "InitializeObj")
        End Try
    End Function
#End Region

End Class
