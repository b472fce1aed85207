' Prepares the account master form before use by loading company options, filling lookup combos
' from the database and building the layout of the account list, packing percentage, dhara and
' return tracking grids. SetCtrls runs all of this inside one Try block and returns True only when
' every step finishes. A step that throws leaves the earlier settings in place. The options read
' first decide which controls are read-only or enabled and whether the packing and dhara grids are
' built. The company nature and the agent flag then enable or disable commission, limit and
' account fields and pick the default account group.
Imports GARRETRA.Common
Imports GARRETRA.Common.Enumerations
Imports GARRETRA.Constants
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.IO
Imports System.Text.RegularExpressions
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports GARRETRA.Listers
Imports GARRETRA.Options
Imports GARRETRA.Validator
Imports Path = System.IO.Path
Imports GARRETRA.GarreTraLicense
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input
Imports DevExpress.XtraBars
Imports System.Linq
Imports GARRETRA.Pandoc
Imports GARRETRA.Logs
Imports GARRETRA.Emails
Imports DevExpress.Utils
Imports RaldaDor


Partial Public Class xtraMaster
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns False after showing the exception text when any step throws; callers can use the
    ''' result to decide whether the form is usable.
    ''' </summary>
    Private Function SetCtrls() As Boolean
        Dim RetVal As Boolean = False
        Dim int_count As Integer = 0

        Try
            ' Options must be loaded first, because the packing, dhara and rate level branches
            ' below read CO_ENBL_MULTI_PCK_RATE, CO_ENBL_MULTI_DHARA and CO_ITEM_RATE_LEVEL from
            ' this object.
            _AppOption = New GetOption(_COID, _ACYEAR, _CONN, "defaultsas")
            _COMN.LoadRepxLayouts(Me.CmbInvLayout, Nothing, Nothing, Nothing, _COID, _CONN, -1, "", True, False)

            ' AddHandler attaches a new handler on each call, so SetCtrls must run only once per
            ' form; a second call would make each worker event run its handler twice.
            AddHandler BckgrndWkr_GSTIN.DoWork, AddressOf Me.BckgrndWkr_DoWork_GSTIN
            AddHandler BckgrndWkr_GSTIN.RunWorkerCompleted, AddressOf Me.BckgrndWkr_GSTIN_WorkCompleted

            AddHandler BckgrndWkr_Track_Return.DoWork, AddressOf Me.BckgrndWkr_DoWork_Track_Return
            AddHandler BckgrndWkr_Track_Return.RunWorkerCompleted, AddressOf Me.BckgrndWkr_Track_Return_WorkCompleted

            ' Both delegates point at form methods, so other code can call them through the
            ' delegate rather than by name.
            ShowProgress = AddressOf ProgressVisibility
            GetWebResponse = AddressOf ShowWebResponseText

            ' Adding the same column name twice makes DataTable throw a DuplicateNameException; a
            ' repeated call would land in the Catch block and return False.
            _DTBLE_AGENT_DATA.Columns.Add("agent", GetType(String))
            _DTBLE_AGENT_DATA.Columns.Add("agentid", GetType(Int32))

            _BLOCK_CLICK = False

            ' Tags are seeded with an empty string or zero so later reads of these tags find a
            ' value rather than Nothing.
            TXT_GSTIN.Tag = ""
            LBL_ACGRP_HEAD.Tag = ""
            TXT_ACCOUNT.Tag = 0
            TXT_ACCODE.Tag = 0
            TXT_PARTYGRP.Tag = 0
            TXT_AGENT.Tag = 0

            'Packing Percentage & Dhara
            GBOX_PCK_PERC.Tag = 0
            GBOX_DHARA.Tag = 0

            TB_CTRL.ShowHeaderFocus = DefaultBoolean.False


            'progress bar
            PIC_PROGRS.Visible = False
            PIC_TRACK_PROGRS.Visible = False

            LNK_WEBRESPO.Visible = False
            ' Places the web response link at the same left edge as the progress picture, so the
            ' two sit in the same spot.
            LNK_WEBRESPO.Left = PIC_PROGRS.Left

            TP_BROWSE.PageVisible = False
            TP_TRACKGST.PageVisible = False

            LBL_REP_KEY.Visible = False

            BTN_CANCEL_EDT.Visible = False

            LBL_ACGRP_HEAD.Text = ""
            CMB_COMM_ON.SelectedIndex = 1 'Qty
            CMB_STATUS.SelectedIndex = 0 'BOTH
            CMB_STK_CAL_MOD.SelectedIndex = 0 'Inward
            CMB_RATE_LVL.SelectedIndex = 0 'B
            CMB_COMM_MOD.SelectedIndex = 0 'AMT 
            CHK_MAIN_ADDRESS.Enabled = False

            TXT_LIMT_DT.Value = Now.Date.ToString("dd/MM/yyyy")
            CHK_LOCK_AC.Checked = False

            'MSME
            TXT_MSME_DT.EditValue = Now.Date
            CMB_RETAILCB.SelectedIndex = 0 'NO

            ' The lock option can be used only when a master password exists; otherwise the
            ' checkbox stays disabled and its caption gives the reason.
            If _COMN.IsMasterPasswordSet(_CONN) = True Then
                CHK_LOCK_AC.Enabled = True
                CHK_LOCK_AC.Text = "&Lock this Account [Authentication required]"
            Else
                CHK_LOCK_AC.Enabled = False
                CHK_LOCK_AC.Text = "&Lock this Account [Master password not set]"
            End If

            GRD_VIEW.OptionsBehavior.Editable = False
            GRD_VIEW.OptionsView.ColumnAutoWidth = False
            GRD_VIEW.OptionsView.ShowGroupPanel = False
            GRD_VIEW.OptionsView.ShowAutoFilterRow = True
            GRD_VIEW.Columns.View.OptionsFind.AllowFindPanel = False
            GRD_VIEW.Columns.View.OptionsFind.AlwaysVisible = False

            ' When multiple packing rates are enabled, the single percentage box becomes read-only
            ' and its label gets a "***" prefix. This read-only state is tested again below to
            ' decide whether FLX_PCK_PERC is built, so this branch must run before that test.
            If _AppOption.CO_ENBL_MULTI_PCK_RATE = "1" Then
                TXT_PCK_PERC.Properties.ReadOnly = True
                LabelControl49.Text = "*** Packing Percentage:"
            Else
                TXT_PCK_PERC.Properties.ReadOnly = False
                LabelControl49.Text = "Packing Percentage:"
            End If

            ' Same rule for dhara; TXT_DHARA's read-only state later decides whether FLX_DHARA is
            ' built.
            If _AppOption.CO_ENBL_MULTI_DHARA = "1" Then
                TXT_DHARA.Properties.ReadOnly = True
                LabelControl48.Text = "*** Dhara:"
            Else
                TXT_DHARA.Properties.ReadOnly = False
                LabelControl48.Text = "Dhara:"
            End If

            ' A rate level of "NONE" disables the rate level controls in every mode; any other
            ' value enables them only when not adding a new agent.
            If _AppOption.CO_ITEM_RATE_LEVEL = "NONE" Then
                LabelControl32.Enabled = False
                CMB_RATE_LVL.Enabled = False
                LabelControl32.Text = "# Rate Level:"
            Else
                LabelControl32.Enabled = Not _ADD_NEW_AGENT
                CMB_RATE_LVL.Enabled = Not _ADD_NEW_AGENT
                LabelControl32.Text = "Rate Level:"
            End If

            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            _CTRLBIND.SetACGroupCmbList(CMB_ACGRP, _CONN, False, DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor)
            _CTRLBIND.SetCityComboList(CMB_CITY, _CONN)
            _CTRLBIND.SetStateComboList(CMB_STATE, _CONN, False)
            _CTRLBIND.SetTransporterComboList(CMB_TRANSPO, _CONN)
            _CTRLBIND.SetCompanyCmbList(CMB_COMPANY, _CONN, _COID, "")
            _CTRLBIND.SetHateComboList(CMB_HASTE, _CONN)
            _CTRLBIND.SetAreaComboList(CMB_AREA, _CONN)
            _CTRLBIND.SetAcYearCmbBox(CMB_FYEARS, _ACYEAR, _CONN, True)
            _CTRLBIND.SetAccountTransactionCombo(CMB_AC_TYPES)

            LoadDistinctColumnList()
            GenerateItemReferenceList()
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            With _flxCol
                ' Column indexes for the account list grid. The seven indexes 0 to 6 must match
                ' the Cols.Count of 7 set below.
                .acname = 0
                .gstin = 1
                .add = 2
                .city = 3
                .acgrp = 4
                .p_grp = 5
                .acid = 6

                With FLX_ACLST
                    _COMN.SetGridApperance(FLX_ACLST, SelectionModeEnum.Row, False, False, False, False)
                    .Enabled = True
                    .Rows.Count = 1
                    .Rows.Fixed = 1

                    .Cols.Count = 7
                    .Cols.Fixed = 0

                    .Cols(_flxCol.acname).Caption = "ACCOUNT"
                    .Cols(_flxCol.gstin).Caption = "GSTIN"
                    .Cols(_flxCol.add).Caption = "ADDRESS"
                    .Cols(_flxCol.city).Caption = "CITY"
                    .Cols(_flxCol.acgrp).Caption = "ACCOUNT GROUP"
                    .Cols(_flxCol.p_grp).Caption = "PARTY GROUP"
                    .Cols(_flxCol.acid).Caption = "ACID"


                    .Cols(_flxCol.acname).Width = 250
                    .Cols(_flxCol.gstin).Width = 130
                    .Cols(_flxCol.add).Width = 10
                    .Cols(_flxCol.city).Width = 140
                    .Cols(_flxCol.acgrp).Width = 150
                    .Cols(_flxCol.p_grp).Width = 100
                    .Cols(_flxCol.acid).Width = 10

                    ' The account id column stays in the grid for lookups but is hidden from the
                    ' user.
                    .Cols(_flxCol.acid).Visible = False
                End With
            End With
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            With _grdcolsubs
                ' The same three column indexes serve both the packing percentage and the dhara
                ' grids.
                .srno = 0
                .sel = 1
                .rate = 2


                If TXT_PCK_PERC.Properties.ReadOnly = True Then
                    _COMN.SetGridApperance(FLX_PCK_PERC, SelectionModeEnum.Row, True, False, False, False)

                    With FLX_PCK_PERC
                        ' Twenty-one rows give one fixed header row and twenty data rows numbered
                        ' from "01" to "20".
                        .Rows.Count = 21
                        .Rows.Fixed = 1

                        .Cols.Count = 3
                        .Cols.Fixed = 1

                        .Cols(_grdcolsubs.srno).Caption = "SRNO"
                        .Cols(_grdcolsubs.sel).Caption = "SEL"
                        .Cols(_grdcolsubs.rate).Caption = "RATE"

                        .Cols(_grdcolsubs.srno).Width = 42
                        .Cols(_grdcolsubs.sel).Width = 40
                        .Cols(_grdcolsubs.rate).Width = 60

                        .Cols(_grdcolsubs.sel).DataType = GetType(Boolean)
                        .Cols(_grdcolsubs.rate).DataType = GetType(Double)
                        .Cols(_grdcolsubs.rate).Format = "0.00"


                        ' Each data row gets a two-digit serial; for example, i = 5 is stored as
                        ' "05". The rate starts at 0.
                        For i As Integer = 1 To .Rows.Count - 1
                            .Item(i, _grdcolsubs.srno) = i.ToString("00")
                            .Item(i, _grdcolsubs.rate) = 0
                        Next

                        ' The rate column takes the leftover width. The assignment sits inside the
                        ' loop, so it is recomputed on every pass; only the value from the last
                        ' pass remains. For example, srno 42 plus sel 40 gives 82, so a grid 300
                        ' wide ends with a rate width of 300 - 82 - 20 = 198.
                        int_count = 0
                        For int_tmp As Integer = 0 To .Cols.Count - 1
                            If .Cols(int_tmp).Visible = True Then
                                If int_tmp <> _grdcolsubs.rate Then
                                    int_count = int_count + .Cols(int_tmp).Width
                                End If
                            End If

                            .Cols(_grdcolsubs.rate).Width = .Width - int_count - 20
                        Next
                    End With
                End If


                ' Built only when multiple dhara values are enabled, which is the case that made
                ' TXT_DHARA read-only above.
                If TXT_DHARA.Properties.ReadOnly = True Then
                    _COMN.SetGridApperance(FLX_DHARA, SelectionModeEnum.Row, True, False, False, False)

                    With FLX_DHARA
                        .Rows.Count = 21
                        .Rows.Fixed = 1

                        .Cols.Count = 3
                        .Cols.Fixed = 1

                        .Cols(_grdcolsubs.srno).Caption = "SRNO"
                        .Cols(_grdcolsubs.sel).Caption = "SEL"
                        .Cols(_grdcolsubs.rate).Caption = "RATE"

                        .Cols(_grdcolsubs.srno).Width = 42
                        .Cols(_grdcolsubs.sel).Width = 40
                        .Cols(_grdcolsubs.rate).Width = 60

                        .Cols(_grdcolsubs.sel).DataType = GetType(Boolean)
                        .Cols(_grdcolsubs.rate).DataType = GetType(Double)
                        .Cols(_grdcolsubs.rate).Format = "0.00"

                        ' As in the packing grid, rows 1 to 20 get serials "01" to "20" and a rate
                        ' of 0.
                        For i As Integer = 1 To .Rows.Count - 1
                            .Item(i, _grdcolsubs.srno) = i.ToString("00")
                            .Item(i, _grdcolsubs.rate) = 0
                        Next

                        ' Same leftover-width rule, applied to the dhara grid's rate column.
                        int_count = 0
                        For int_tmp As Integer = 0 To .Cols.Count - 1
                            If .Cols(int_tmp).Visible = True Then
                                If int_tmp <> _grdcolsubs.rate Then
                                    int_count = int_count + .Cols(int_tmp).Width
                                End If
                            End If

                            .Cols(_grdcolsubs.rate).Width = .Width - int_count - 20
                        Next
                    End With
                End If
            End With


            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            With _grdcoltrack
                ' Column indexes for the return tracking grid; the six indexes 0 to 5 match
                ' Cols.Count = 6.
                .rtntype = 0
                .dof = 1
                .ret_prd = 2
                .arn = 3
                .mof = 4
                .status = 5

                _COMN.SetGridApperance(FLX_TCK_RETURN, SelectionModeEnum.Row, False, False, False, False)

                With FLX_TCK_RETURN
                    .Rows.Count = 1
                    .Rows.Fixed = 1

                    .Cols.Count = 6
                    .Cols.Fixed = 0

                    .Cols(_grdcoltrack.rtntype).Caption = "RETURN TYPE"
                    .Cols(_grdcoltrack.dof).Caption = "DATE OF FILING"
                    .Cols(_grdcoltrack.ret_prd).Caption = "PERIOD"
                    .Cols(_grdcoltrack.arn).Caption = "REFERENCE NUMBER"
                    .Cols(_grdcoltrack.mof).Caption = "FILING MODE"
                    .Cols(_grdcoltrack.status).Caption = "STATUS"

                    .Cols(_grdcoltrack.rtntype).Width = 110
                    .Cols(_grdcoltrack.dof).Width = 120
                    .Cols(_grdcoltrack.ret_prd).Width = 150
                    .Cols(_grdcoltrack.arn).Width = 150
                    .Cols(_grdcoltrack.mof).Width = 100
                    .Cols(_grdcoltrack.status).Width = 110

                    ' Filing date is typed as Date so the grid treats those cells as dates rather
                    ' than text.
                    .Cols(_grdcoltrack.dof).DataType = GetType(Date)
                    .Cols(_grdcoltrack.rtntype).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                    .Cols(_grdcoltrack.dof).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                    .Cols(_grdcoltrack.ret_prd).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                    .Cols(_grdcoltrack.arn).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                    .Cols(_grdcoltrack.mof).StyleNew.TextAlign = TextAlignEnum.LeftCenter
                    .Cols(_grdcoltrack.status).StyleNew.TextAlign = TextAlignEnum.LeftCenter

                    ' The status column fills the remaining width. The other visible columns sum
                    ' to 110 + 120 + 150 + 150 + 100 = 630, so a grid 900 wide gives status 900 -
                    ' 630 - 20 = 250.
                    int_count = 0
                    For int_tmp As Integer = 0 To .Cols.Count - 1
                        If .Cols(int_tmp).Visible = True Then
                            If int_tmp <> _grdcoltrack.status Then
                                int_count = int_count + .Cols(int_tmp).Width
                            End If
                        End If

                        .Cols(_grdcoltrack.status).Width = .Width - int_count - 20
                    Next
                End With
            End With

            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            _Services.SetFlexGridAppearance(Me, Nothing, 0, TextAlignEnum.CenterCenter, False)

            ' Commission, credit limit, customer type and export commission controls are enabled
            ' only when the first three characters of the company nature are "AGE". A shorter or
            ' different value leaves them disabled.
            CMB_COMPANY.Enabled = (Mid(_CONATURE, 1, 3) = "AGE")
            CMB_COMM_ON.Enabled = (Mid(_CONATURE, 1, 3) = "AGE")
            CHK_COMM_PAY.Enabled = (Mid(_CONATURE, 1, 3) = "AGE")
            LabelControl15.Enabled = (Mid(_CONATURE, 1, 3) = "AGE")
            LabelControl42.Enabled = (Mid(_CONATURE, 1, 3) = "AGE")

            LabelControl43.Enabled = (Mid(_CONATURE, 1, 3) = "AGE")
            CMB_COMM_MOD.Enabled = (Mid(_CONATURE, 1, 3) = "AGE")
            CHK_COMM_GST.Enabled = (Mid(_CONATURE, 1, 3) = "AGE")
            LabelControl56.Enabled = (Mid(_CONATURE, 1, 3) = "AGE")

            TXT_LIMT.Enabled = (Mid(_CONATURE, 1, 3) = "AGE")
            LabelControl57.Enabled = (Mid(_CONATURE, 1, 3) = "AGE")

            TXT_LIMT_DT.Enabled = (Mid(_CONATURE, 1, 3) = "AGE")
            LabelControl58.Enabled = (Mid(_CONATURE, 1, 3) = "AGE")
            TXT_LIMT_NAME.Enabled = (Mid(_CONATURE, 1, 3) = "AGE")

            ' Customer type is reset to its first entry in every mode, even when the combo itself
            ' is disabled.
            cmbCustomerType.SelectedIndex = 0
            cmbCustomerType.Enabled = (Mid(_CONATURE, 1, 3) = "AGE")

            txtExortCommRate.Enabled = (Mid(_CONATURE, 1, 3) = "AGE")
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

            LabelControl13.Enabled = Not _ADD_NEW_AGENT
            TXT_AGENT.Enabled = Not _ADD_NEW_AGENT
            LNK_NEW_AGENT.Enabled = Not _ADD_NEW_AGENT

            LabelControl14.Enabled = Not _ADD_NEW_AGENT
            CMB_TRANSPO.Enabled = Not _ADD_NEW_AGENT
            LabelControl30.Enabled = Not _ADD_NEW_AGENT
            TXT_TDS_PERC.Enabled = Not _ADD_NEW_AGENT

            LabelControl31.Enabled = Not _ADD_NEW_AGENT
            TXT_DIS_PERC.Enabled = Not _ADD_NEW_AGENT
            LabelControl34.Enabled = Not _ADD_NEW_AGENT
            TXT_INT_PERC.Enabled = Not _ADD_NEW_AGENT

            LabelControl33.Enabled = Not _ADD_NEW_AGENT
            TXT_DAYS_LMIT.Enabled = Not _ADD_NEW_AGENT
            LabelControl35.Enabled = Not _ADD_NEW_AGENT
            TXT_SDAYS_PERC.Enabled = Not _ADD_NEW_AGENT

            LabelControl39.Enabled = Not _ADD_NEW_AGENT
            CMB_HASTE.Enabled = Not _ADD_NEW_AGENT

            CHK_COMPOSITION.Enabled = Not _ADD_NEW_AGENT
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            If _ADD_NEW_AGENT = True Then
                LabelControl2.Text = "Agent:"
                _COMN.SetComboSelectedIndex(CMB_ACGRP, "BROKER", True)
                _COMN.SetAccountTypeComboIndex(CMB_AC_TYPES, AC_TR_TYPES.BRKR)
                BTN_CLOSE.Text = "Cancel [Esc]"
            Else
                LabelControl2.Text = "Account:"

                If Mid(_CONATURE, 1, 3) = "AGE" Then
                    _COMN.SetComboSelectedIndex(CMB_ACGRP, "CREDITOR", True)
                Else
                    _COMN.SetComboSelectedIndex(CMB_ACGRP, "DEBTOR", True)
                End If

                BTN_CLOSE.Text = "Close [F9]"
            End If

            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            LabelControl25.Enabled = Not _ADD_NEW_AGENT
            CMB_AC_TYPES.Enabled = Not _ADD_NEW_AGENT
            TP_OTHER.PageVisible = Not _ADD_NEW_AGENT

            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            BTN_BROWSE.Visible = Not _ADD_NEW_AGENT

            ' Both group boxes are placed at fixed coordinates with the same left edge, 26 pixels
            ' apart vertically.
            GBOX_PCK_PERC.Location = New Size(282, 238)
            GBOX_DHARA.Location = New Size(282, 264)

            ' These calls run after the grids above are built, so they work on grids whose columns
            ' already exist.
            ShowAccountList(False, False, False)
            ShowDharaList(False)
            ShowPackingPercList(False)

            LoadStockTypes()

            ' Reached only when no earlier step threw.
            RetVal = True
        Catch ex As Exception
            RetVal = False
            ' The message is prefixed with "[SetCtrls]" so the user can see which method failed.
            XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return RetVal
    End Function
End Class
