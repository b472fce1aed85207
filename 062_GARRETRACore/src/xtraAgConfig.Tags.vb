' Persists and restores the agency settings screen's options as tag rows of the shared (_COMMON)
' configuration module. SaveTags clears every config row of that module. It then walks all
' ConfigTags members and writes each one from its matching checkbox, text box, combo or radio
' group through _READER.SaveValue over _CONN. LoadTags goes the other way, reading each tag with
' _READER.GetTagText and pushing it into the same control. Checkboxes travel as the strings
' "1"/"0", numeric boxes through Val, and list choices as indexes, so a control added to one
' method needs the same encoding in the other.
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid
Imports GARRETRA.Common

Partial Public Class xtraAgConfig : Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when the delete succeeds and the loop over the ConfigTags members finishes
    ''' without an exception. A False delete result skips the loop and returns False with no
    ''' message. An exception shows a message box and returns False. Values are read straight from
    ''' the controls, so the saved state is whatever the form holds at the moment of the call.
    ''' </summary>
    Private Function SaveTags() As Boolean
        Dim RET As Boolean = False
        Dim SQL As String = ""

        ' Enum.GetValues yields the members sorted by their underlying values, so tags are written
        ' in that order, not in the order of the Case arms below.
        Dim ENUMVALS As Array = System.[Enum].GetValues(GetType(Enumerations.ConfigTags))

        Try
            ' Clears the whole _COMMON module before rewriting it, which is why each tag below can
            ' be written fresh without looking for an existing row. The module name is the enum
            ' member's ToString, i.e. its literal name.
            SQL = "delete from config where (" & _
                  "MODULE like " & "'" & Enumerations.SASMODULES._COMMON.ToString() & "');"

            ' The loop runs only if the delete reports success; otherwise nothing is written and
            ' RET stays False.
            If _Services.ExecuteQuery(SQL, True, _CONN) Then
                ' Each member is matched against the Case arms, and a member with no arm is
                ' skipped, so after the delete above it is not written back. A new tag on this
                ' form needs its own Case here and a matching read in LoadTags to survive a save.
                For Each k As Enumerations.ConfigTags In ENUMVALS

                    Select Case k
                        Case Enumerations.ConfigTags.DESTINATION

                            ' Checkbox tags are stored as the strings "1" and "0", which LoadTags
                            ' turns back into Booleans with CBool. IIf and If give the same result
                            ' in these arms because both branches are plain constants.
                            _READER.SaveValue(Enumerations.ConfigTags.DESTINATION, IIf(CHK_DESTI.Checked, "1", "0"),
                                              Enumerations.SASMODULES._COMMON, "", _CONN)


                        Case Enumerations.ConfigTags.LRDATE

                            _READER.SaveValue(Enumerations.ConfigTags.LRDATE, IIf(CHK_LRDT.Checked, "1", "0"),
                                             Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.LRNO

                            _READER.SaveValue(Enumerations.ConfigTags.LRNO, IIf(CHK_LRNO.Checked, "1", "0"),
                                             Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.REMARKS

                            _READER.SaveValue(Enumerations.ConfigTags.REMARKS, IIf(CHK_REMK.Checked, "1", "0"),
                                             Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.TERMS

                            _READER.SaveValue(Enumerations.ConfigTags.TERMS, IIf(CHK_TERMS.Checked, "1", "0"),
                                             Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.TRANSPORT

                            _READER.SaveValue(Enumerations.ConfigTags.TRANSPORT, IIf(CHK_TRANSPO.Checked, "1", "0"),
                                             Enumerations.SASMODULES._COMMON, "", _CONN)
                        Case Enumerations.ConfigTags.PR_EPT

                            ' The only tag saved with a non-empty fourth argument: the value is
                            ' Val of the combo's Tag, and the combo's display text is stored
                            ' beside it. Val yields 0 for anything that does not start with a
                            ' number, so an entry whose Tag is not numeric saves as 0.
                            _READER.SaveValue(Enumerations.ConfigTags.PR_EPT, Val(CMB_EPT.Tag),
                                             Enumerations.SASMODULES._COMMON, CMB_EPT.Text, _CONN)

                        Case Enumerations.ConfigTags.SHOW_DET_PCHLN

                            _READER.SaveValue(Enumerations.ConfigTags.SHOW_DET_PCHLN, IIf(CHK_DET_PUCH.Checked, "1", "0"),
                                             Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.PCS

                            _READER.SaveValue(Enumerations.ConfigTags.PCS, IIf(CHK_PCS.Checked, "1", "0"),
                                             Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.QTY

                            _READER.SaveValue(Enumerations.ConfigTags.QTY, IIf(CHK_QTY.Checked, "1", "0"),
                                             Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.VHNO

                            _READER.SaveValue(Enumerations.ConfigTags.VHNO, IIf(CHK_VHNO.Checked, "1", "0"),
                                             Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.SHOW_CASES

                            _READER.SaveValue(Enumerations.ConfigTags.SHOW_CASES, IIf(CHK_CASES.Checked, "1", "0"),
                                             Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.SHOW_ITEMS

                            _READER.SaveValue(Enumerations.ConfigTags.SHOW_ITEMS, IIf(CHK_ITEMS.Checked, "1", "0"),
                                             Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.SHOW_DHARA
                            _READER.SaveValue(Enumerations.ConfigTags.SHOW_DHARA, IIf(CHK_DHARA.Checked, "1", "0"),
                                            Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.DHARA_DAYS
                            ' Numeric boxes are saved through Val, which reads leading digits and
                            ' stops at the first character it cannot parse: "20 days" saves 20,
                            ' while "abc" or a blank box saves 0.
                            _READER.SaveValue(Enumerations.ConfigTags.DHARA_DAYS, Val(TXT_DHARA_DAYS.Text),
                                           Enumerations.SASMODULES._COMMON, "", _CONN)
                        Case Enumerations.ConfigTags.COMM_POST_BTN
                            _READER.SaveValue(Enumerations.ConfigTags.COMM_POST_BTN, IIf(CHK_COMM_POST.Checked, "1", "0"),
                                            Enumerations.SASMODULES._COMMON, "", _CONN)
                        Case Enumerations.ConfigTags.SHOW_VNO
                            _READER.SaveValue(Enumerations.ConfigTags.SHOW_VNO, If(CHK_SHOW_VHNO_PAY.Checked, "1", "0"),
                                            Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.ENABLE_B2BPAY
                            _READER.SaveValue(Enumerations.ConfigTags.ENABLE_B2BPAY, If(CHK_B2B_PAY.Checked, "1", "0"),
                                           Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.COMMAND_CUSTOMER
                            _READER.SaveValue(Enumerations.ConfigTags.COMMAND_CUSTOMER, If(CHK_COM_CUTMER.Checked, "1", "0"),
                                           Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.MULTI_TERMS
                            _READER.SaveValue(Enumerations.ConfigTags.MULTI_TERMS, If(CHK_MULTI_TRMS.Checked, "1", "0"),
                                           Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.CARRY_PAYREM_PAYDEL
                            _READER.SaveValue(Enumerations.ConfigTags.CARRY_PAYREM_PAYDEL, If(CHK_CARY_PAYRMK.Checked, "1", "0"),
                                            Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.SMSPAYMENT
                            _READER.SaveValue(Enumerations.ConfigTags.SMSPAYMENT, If(CHK_SMS_PAYMENT.Checked, "1", "0"),
                                              Enumerations.SASMODULES._COMMON, "", _CONN)
                        Case Enumerations.ConfigTags.SMSPURCHASE
                            _READER.SaveValue(Enumerations.ConfigTags.SMSPURCHASE, If(CHK_SMS_PURCHASE.Checked, "1", "0"),
                                              Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.ENABLE_PRINT_DEFAULT
                            _READER.SaveValue(Enumerations.ConfigTags.ENABLE_PRINT_DEFAULT, If(CHK_PRINT_BTN_DEF.Checked, "1", "0"), Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.SHOW_RECEIVED_BROKERS
                            _READER.SaveValue(Enumerations.ConfigTags.SHOW_RECEIVED_BROKERS, If(CHK_FCUS_BRK_RECVD.Checked, "1", "0"), Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.CONECT_RG_RGP_PAY
                            _READER.SaveValue(Enumerations.ConfigTags.CONECT_RG_RGP_PAY, If(CHK_CONECT_RG_RGP_PAY.Checked, "1", "0"), Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.LOCAL_CUTOMR_PERC
                            ' Val always treats '.' as the decimal point, whatever the machine's
                            ' culture: "2.5" is stored as 2.5, but "2,5" stores 2 because Val
                            ' stops at the comma. The same holds for the service tax percent
                            ' below.
                            _READER.SaveValue(Enumerations.ConfigTags.LOCAL_CUTOMR_PERC, Val(TXT_LOCAL_CUTOMR_PERC.Text), Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.FORWARD_COMM_DATA
                            _READER.SaveValue(Enumerations.ConfigTags.FORWARD_COMM_DATA, If(CHK_FORWD_COMM_DATA.Checked, "1", "0"), Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.SHOW_TAG_PSTREG
                            _READER.SaveValue(Enumerations.ConfigTags.SHOW_TAG_PSTREG, If(CHK_SHOW_TAG_PSTREG.Checked, "1", "0"), Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.CONCT_PSTREG_PAY
                            _READER.SaveValue(Enumerations.ConfigTags.CONCT_PSTREG_PAY, If(CHK_CONCT_PSTREG_PAY.Checked, "1", "0"), Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.LMT_DAYS
                            _READER.SaveValue(Enumerations.ConfigTags.LMT_DAYS, Val(TXT_LMT_DAYS.Text), Enumerations.SASMODULES._COMMON, "", _CONN)

                        Case Enumerations.ConfigTags.SIGN_RECD_CINFIM
                            _READER.SaveValue(Enumerations.ConfigTags.SIGN_RECD_CINFIM, If(CHK_SIGN_RECD_CINFIM.Checked, "1", "0"), Enumerations.SASMODULES._COMMON, "", _CONN)
                        Case Enumerations.ConfigTags.PAY_SMS
                            ' PAY_SMS depends on the SMS-payment checkbox. With it ticked, the
                            ' radio group's selected index is stored (0 for the first option).
                            ' With it clear, -1 is stored, which LoadTags never applies as an
                            ' index because it checks the same checkbox first.
                            If CHK_SMS_PAYMENT.Checked = True Then
                                _READER.SaveValue(Enumerations.ConfigTags.PAY_SMS, RB_PAY_SMS.SelectedIndex, Enumerations.SASMODULES._COMMON, "", _CONN)
                            Else
                                _READER.SaveValue(Enumerations.ConfigTags.PAY_SMS, -1, Enumerations.SASMODULES._COMMON, "", _CONN)
                            End If
                        Case Enumerations.ConfigTags.PAYMENT_SLIP_TYPE
                            ' Stored as the raw SelectedIndex, so it is -1 when nothing is picked,
                            ' and its meaning depends on the combo's item order; reordering the
                            ' items changes what previously saved values select.
                            _READER.SaveValue(Enumerations.ConfigTags.PAYMENT_SLIP_TYPE, CMB_PAYSLP_TYPE.SelectedIndex, Enumerations.SASMODULES._COMMON, "", _CONN)
                        Case Enumerations.ConfigTags.SERVICE_TAX_PERCENT
                            _READER.SaveValue(Enumerations.ConfigTags.SERVICE_TAX_PERCENT, Val(TXT_STAXPERC.Text), Enumerations.SASMODULES._COMMON, "", _CONN)
                        Case Enumerations.ConfigTags.GEN_SALCHLAN
                            ' Same "1"/"0" encoding as the other checkboxes, written with the
                            ' condition inverted.
                            _READER.SaveValue(Enumerations.ConfigTags.GEN_SALCHLAN, If(CHK_GEN_SALCHLAN.Checked = False, "0", "1"), Enumerations.SASMODULES._COMMON, "", _CONN)
                        Case Enumerations.ConfigTags.COMM_DEL_ZERO
                            _READER.SaveValue(Enumerations.ConfigTags.COMM_DEL_ZERO, If(CHK_COMM_DEL_ZERO.Checked = False, "0", "1"), Enumerations.SASMODULES._COMMON, "", _CONN)
                        Case Enumerations.ConfigTags.ENABLE_PUR_ORDER
                            _READER.SaveValue(Enumerations.ConfigTags.ENABLE_PUR_ORDER, If(CHK_ENBL_PURCH_ORDER.Checked = False, "0", "1"), Enumerations.SASMODULES._COMMON, "", _CONN)
                        Case Enumerations.ConfigTags.AG_SHOW_GRAMT_GST
                            _READER.SaveValue(Enumerations.ConfigTags.AG_SHOW_GRAMT_GST, If(CHK_AG_SHOW_GRAMT_GST.Checked = False, "0", "1"), Enumerations.SASMODULES._COMMON, "", _CONN)
                        Case Enumerations.ConfigTags.AG_SHOW_RDDIS
                            _READER.SaveValue(Enumerations.ConfigTags.AG_SHOW_RDDIS, If(CHK_AG_SHOW_RDDIS.Checked = False, "0", "1"), Enumerations.SASMODULES._COMMON, "", _CONN)
                        Case Enumerations.ConfigTags.AG_CUST_GRP_PAY
                            _READER.SaveValue(Enumerations.ConfigTags.AG_CUST_GRP_PAY, If(CHK_CUST_GRP_PAY.Checked = False, "0", "1"), Enumerations.SASMODULES._COMMON, "", _CONN)
                        Case Enumerations.ConfigTags.AG_CLEAR_BILL_PAYDEL
                            _READER.SaveValue(Enumerations.ConfigTags.AG_CLEAR_BILL_PAYDEL, If(CHK_AG_CLEAR_BILL_PAYDEL.Checked = False, "0", "1"), Enumerations.SASMODULES._COMMON, "", _CONN)
                    End Select

                Next


                ' Reached only when the delete succeeded and no SaveValue call threw during the
                ' loop.
                RET = True
            End If

        Catch ex As Exception
            ' An exception part-way through stops the loop at the failing tag, so tags after it in
            ' enum order are not written by this call.
            RET = False
            XtraMessageBox.Show("[SaveTags]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK)
        End Try

        Return RET
    End Function


    ''' <summary>
    ''' Fills the form's controls from the stored tags, one GetTagText call per control. All
    ''' assignments run in sequence inside one Try, so the first conversion that throws skips every
    ''' control after it. Those controls keep whatever values they had before the call.
    ''' </summary>
    Public Sub LoadTags()
        Dim KEY As String = ""

        Try

            '/// LOAD TAGS
            With Me
                ' CBool accepts the saved "1"/"0", as well as "True"/"False" or any number, where
                ' non-zero is True. Non-numeric text makes CBool throw, which ends the load at
                ' this control.
                .CHK_CASES.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.SHOW_CASES, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_DESTI.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.DESTINATION, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_DET_PUCH.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.SHOW_DET_PCHLN, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_LRDT.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.LRDATE, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_LRNO.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.LRNO, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_PCS.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.PCS, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_QTY.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.QTY, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_REMK.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.REMARKS, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_TERMS.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.TERMS, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_TRANSPO.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.TRANSPORT, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_VHNO.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.VHNO, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_ITEMS.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.SHOW_ITEMS, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_DHARA.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.SHOW_DHARA, Enumerations.SASMODULES._COMMON, "", _CONN))
                ' Val turns the stored text into a number, 0 when it has no leading digits, and
                ' the number is converted back to text for the box. The zero case is replaced with
                ' a default further down.
                .TXT_DHARA_DAYS.Text = Val(_READER.GetTagText(Enumerations.ConfigTags.DHARA_DAYS, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_COMM_POST.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.COMM_POST_BTN, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_SHOW_VHNO_PAY.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.SHOW_VNO, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_B2B_PAY.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.ENABLE_B2BPAY, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_COM_CUTMER.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.COMMAND_CUSTOMER, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_CARY_PAYRMK.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.CARRY_PAYREM_PAYDEL, Enumerations.SASMODULES._COMMON, "", _CONN))
                ' Must be loaded before the PAY_SMS block below, which reads this checkbox to
                ' decide whether to enable and fill the radio group.
                .CHK_SMS_PAYMENT.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.SMSPAYMENT, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_SMS_PURCHASE.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.SMSPURCHASE, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_PRINT_BTN_DEF.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.ENABLE_PRINT_DEFAULT, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_FCUS_BRK_RECVD.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.SHOW_RECEIVED_BROKERS, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_MULTI_TRMS.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.MULTI_TERMS, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_CONECT_RG_RGP_PAY.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.CONECT_RG_RGP_PAY, Enumerations.SASMODULES._COMMON, "", _CONN))
                .TXT_LOCAL_CUTOMR_PERC.Text = Val(_READER.GetTagText(Enumerations.ConfigTags.LOCAL_CUTOMR_PERC, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_SHOW_TAG_PSTREG.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.SHOW_TAG_PSTREG, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_CONCT_PSTREG_PAY.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.CONCT_PSTREG_PAY, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_SIGN_RECD_CINFIM.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.SIGN_RECD_CINFIM, Enumerations.SASMODULES._COMMON, "", _CONN))

                ' Mirrors SaveTags. With SMS payment on, the group is enabled and its stored index
                ' restored. With it off, the group is disabled and cleared to -1 whatever is
                ' stored.
                .RB_PAY_SMS.Enabled = CHK_SMS_PAYMENT.Checked
                If CHK_SMS_PAYMENT.Checked = True Then
                    ' Val of text with no leading digits gives 0 here, so an unreadable stored
                    ' value selects the first option rather than none.
                    .RB_PAY_SMS.SelectedIndex = Val(_READER.GetTagText(Enumerations.ConfigTags.PAY_SMS, Enumerations.SASMODULES._COMMON, "", _CONN))
                Else
                    .RB_PAY_SMS.SelectedIndex = -1
                End If

                ' A stored DHARA_DAYS of 0, or one Val cannot read, shows 15 instead. For example,
                ' stored "0" gives Val 0 and the box shows 15, while stored "30" stays 30. The
                ' default reaches storage only when the form is next saved.
                If Val(.TXT_DHARA_DAYS.Text) = 0 Then
                    .TXT_DHARA_DAYS.Text = 15
                End If
                ' Loaded after the PAY_SMS and DHARA_DAYS steps, so a conversion failure in those
                ' steps also leaves this checkbox and everything after it unloaded.
                .CHK_FORWD_COMM_DATA.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.FORWARD_COMM_DATA, Enumerations.SASMODULES._COMMON, "", _CONN))
                ' Unlike DHARA_DAYS, LMT_DAYS gets no default, so a missing or unreadable value
                ' shows as 0.
                .TXT_LMT_DAYS.Text = Val(_READER.GetTagText(Enumerations.ConfigTags.LMT_DAYS, Enumerations.SASMODULES._COMMON, "", _CONN))
                ' PR_EPT holds the pad's TrnasID, as SaveTags stores it and the agency entries read it,
                ' so the pad is found by its id (ItemData2.Text); none stored picks the blank entry.
                .CMB_EPT.SelectedIndex = Math.Max(0, .CMB_EPT.Properties.Items.Cast(Of ItemData2).Select(Function(i) i.Text).ToList.IndexOf(CStr(Val(_READER.GetTagText(Enumerations.ConfigTags.PR_EPT, Enumerations.SASMODULES._COMMON, "", _CONN)))))
                ' The saved index is applied as is: a saved -1 leaves the combo with no selection,
                ' and unreadable text gives 0, selecting the first item.
                .CMB_PAYSLP_TYPE.SelectedIndex = Val(_READER.GetTagText(Enumerations.ConfigTags.PAYMENT_SLIP_TYPE, Enumerations.SASMODULES._COMMON, "", _CONN))
                ' Shown as the number Val parsed, so stored "18.0" displays as 18.
                .TXT_STAXPERC.Text = Val(_READER.GetTagText(Enumerations.ConfigTags.SERVICE_TAX_PERCENT, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_GEN_SALCHLAN.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.GEN_SALCHLAN, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_ENBL_PURCH_ORDER.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.ENABLE_PUR_ORDER, Enumerations.SASMODULES._COMMON, "", _CONN))

                KEY = _READER.GetTagText(Enumerations.ConfigTags.COMPNK, Enumerations.SASMODULES._COMMON, "", _CONN)

                ' These checkboxes were saved with the inverted If form but use the same "1"/"0"
                ' encoding, so they are read with CBool like the others.
                .CHK_AG_SHOW_GRAMT_GST.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.AG_SHOW_GRAMT_GST, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_AG_SHOW_RDDIS.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.AG_SHOW_RDDIS, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_CUST_GRP_PAY.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.AG_CUST_GRP_PAY, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_AG_CLEAR_BILL_PAYDEL.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.AG_CLEAR_BILL_PAYDEL, Enumerations.SASMODULES._COMMON, "", _CONN))
                .CHK_COMM_DEL_ZERO.Checked = CBool(_READER.GetTagText(Enumerations.ConfigTags.COMM_DEL_ZERO, Enumerations.SASMODULES._COMMON, "", _CONN))
            End With


        Catch ex As Exception
            ' Only the message is shown and nothing is rethrown. Controls assigned before the
            ' failure keep their loaded values, and the rest keep their previous ones.
            XtraMessageBox.Show("[LoadTags]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK)
        End Try
    End Sub


End Class
