' Writes one account master record from the form's controls to MySQL by calling stored procedures,
' and returns True when the calls finish without an exception. A zero ID in the account text box's
' Tag means a new record. For a new record, GetAccountMasterID supplies an ID and
' save_accountmaster runs once, or twice when _VICODE ends up non-empty, with the second call
' qualified by _VICODE as a database name. Any other ID runs edit_accountmaster once. Names typed
' into the lookup combos are turned into IDs through _COMN.GetMasterID, and _VICODE is passed into
' every one of those calls. Any exception is shown in a message box and the method returns False.
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Listers
Imports DevExpress.XtraEditors
Imports SASGSTVERIFY
Imports System.Data.OleDb
Imports System.Text.RegularExpressions
Imports System.Linq
Imports GARRETRA.Validator.Interface
Imports GARRETRA.Options.Interface

Partial Public Class xtraMaster
    Inherits XtraForm

#Region " Commands "

    ''' <summary>
    ''' accountMasterid is ByRef so the caller gets back the ID that was written, either the
    ''' existing ID or the new one from GetAccountMasterID. The value passed in is ignored because
    ''' it is overwritten from TXT_ACCOUNT.Tag before use. _CONN must already be open, since
    ''' ExecuteNonQuery runs on it and nothing here opens it.
    ''' </summary>
    Private Function SaveMaster(ByRef accountMasterid As Integer) As Boolean
        ' Starts as failure so that any early exit reports False. Only the line after the last
        ' ExecuteNonQuery sets True.
        SaveMaster = False
        Dim _VICODE As String = ""
        ' The party group lookup keeps its chosen ID in Tag. Val turns a blank or non-numeric Tag
        ' into 0, and 0 later means the account is its own group (see pacgrpid).
        Dim _parentAccountMasterID As Integer = CInt(Val(TXT_PARTYGRP.Tag))
        Dim _groupMasterID As Integer = 0
        ' The agent ID is read from Tag the same way. A blank Tag sends 0 as pacbrokercode.
        Dim _AGCode As Integer = CInt(Val(TXT_AGENT.Tag))
        ' Same Tag-to-integer conversion for the account code, sent as pacd_num in both the save
        ' and edit calls.
        Dim _acDefNumber As Integer = CInt(Val(TXT_ACCODE.Tag))

        ' Upper bound of the save loop. It stays 0 for a single call and becomes 1 when a second
        ' database must also receive the record.
        Dim _nextvino As Integer = 0
        Dim SPName As String = ""
        Try


            ' The account name box carries the record's ID in its Tag, so this value decides
            ' between insert and edit below.
            accountMasterid = Val(TXT_ACCOUNT.Tag)

            'get / save party group (Type) from CMB_ACGRP text 
            _groupMasterID = _COMN.GetMasterID("acgroupmaster", "acgpname", CMB_ACGRP.Text, _CONN, False, _VICODE)

            ' Zero is treated as a new account. Any non-zero ID goes to the edit branch, which
            ' never runs the second-database pass.
            If accountMasterid = 0 Then
                ' The new ID is fetched before any insert so that both save passes below send the
                ' same ptrnasid and pobal_acid.
                accountMasterid = GetAccountMasterID(_VICODE)
                ' Worked example: if _VICODE is "" the loop runs For 0 To 0, which is one call to
                ' save_accountmaster. If _VICODE is non-empty, the loop runs For 0 To 1, which is
                ' two calls, the second one prefixed with _VICODE.
                If _VICODE.Trim.Length > 0 Then _nextvino = 1
                For _i As Integer = 0 To _nextvino
                    If _i = 0 Then
                        ' The first pass uses the procedure in the connection's current database.
                        SPName = "save_accountmaster"
                    Else
                        ' In MySQL a dotted name qualifies the procedure with a database name, so
                        ' this pass writes the same record into the database named by _VICODE.
                        SPName = _VICODE & ".save_accountmaster"
                    End If
                    ' A fresh command is built on each pass and disposed by Using. The shared
                    ' connection _CONN stays open for the caller.
                    Using _SQLCMD As New MySqlCommand(SPName, _CONN)
                        With _SQLCMD
                            ' Reuses the connection's timeout value, in seconds, as the command
                            ' timeout, so slow procedures get the same allowance as connecting.
                            .CommandTimeout = _CONN.ConnectionTimeout
                            .CommandType = CommandType.StoredProcedure
                            ' The same ID goes to both passes, which keeps the two databases'
                            ' records keyed identically.
                            .Parameters.AddWithValue("ptrnasid", accountMasterid)
                            ' With no parent group chosen (Tag 0), the account is recorded as its
                            ' own group, so pacgrpid equals ptrnasid.
                            .Parameters.AddWithValue("pacgrpid", IIf(_parentAccountMasterID = 0, accountMasterid, _parentAccountMasterID))
                            .Parameters.AddWithValue("pactypegrpid", _groupMasterID)
                            .Parameters.AddWithValue("pactype", GetAccountGroupHeader())
                            .Parameters.AddWithValue("pacname", TXT_ACCOUNT.Text.Trim)
                            .Parameters.AddWithValue("pacflatno", CMB_BUILDG.Text.Trim)
                            .Parameters.AddWithValue("pacstreetrd", CMB_STREET.Text.Trim)
                            .Parameters.AddWithValue("pacothers", CMB_LOCA.Text.Trim)
                            ' Every lookup is resolved again on each pass, with _VICODE passed in,
                            ' so the second pass can get IDs from that database's master tables.
                            .Parameters.AddWithValue("pcitycode", _COMN.GetMasterID("citymaster", "cityname", CMB_CITY.Text, _CONN, True, _VICODE))
                            .Parameters.AddWithValue("pacstate", _COMN.GetMasterID("statemaster", "stname", CMB_STATE.Text, _CONN, True, _VICODE))
                            .Parameters.AddWithValue("pacpin", TXT_PINCD.Text)
                            .Parameters.AddWithValue("pacphone", TXT_PHONE.Text)
                            .Parameters.AddWithValue("pacbrokercode", _AGCode)
                            ' Debit and credit amounts are always sent as 0 from this form, in
                            ' both the save and edit calls.
                            .Parameters.AddWithValue("pacdramt", 0)
                            .Parameters.AddWithValue("paccramt", 0)
                            ' Text boxes such as credit limit are sent as raw strings. Converting
                            ' blanks or non-numeric text is left to the stored procedure's
                            ' parameter types, unlike the Val-wrapped fields further down.
                            .Parameters.AddWithValue("paclimit", TXT_CR_LIMIT.Text)
                            .Parameters.AddWithValue("pacdays", TXT_PCK_AMT.Text)
                            .Parameters.AddWithValue("pactds", TXT_TDS_PERC.Text)
                            .Parameters.AddWithValue("pacsdays", 0)
                            .Parameters.AddWithValue("pacupd", "0")
                            ' Mid keeps at most the first 34 characters of the trimmed contact
                            ' name. A 40-character name is cut to 34, and a shorter one is sent
                            ' whole.
                            .Parameters.AddWithValue("pacperson", Mid(TXT_PERSON.Text.Trim, 1, 34))
                            .Parameters.AddWithValue("pacemail", TXT_EMAIL.Text.Trim())
                            .Parameters.AddWithValue("pacfax", "")
                            .Parameters.AddWithValue("pacgsttin", TXT_STIN.Text.Trim)
                            .Parameters.AddWithValue("paccsttin", TXT_CTIN.Text.Trim)
                            .Parameters.AddWithValue("pacpan", TXT_PAN.Text)
                            .Parameters.AddWithValue("pactan", TXT_TAN.Text)
                            .Parameters.AddWithValue("pacexiseno", TXT_GSTIN.Text)
                            .Parameters.AddWithValue("pareacode", _COMN.GetMasterID("areamaster", "areaname", CMB_AREA.Text, _CONN, True, _VICODE))
                            .Parameters.AddWithValue("ptrnsprtrcode", _COMN.GetMasterID("transportermaster", "trnsname", CMB_TRANSPO.Text, _CONN, True, _VICODE))
                            .Parameters.AddWithValue("phastecode", _COMN.GetMasterID("hastemaster", "hastedesc", CMB_HASTE.Text, _CONN, True, _VICODE))
                            .Parameters.AddWithValue("pcompanyid", _COID)
                            .Parameters.AddWithValue("puserid", _USERID)
                            ' The creation date is today's date as a yyyy/MM/dd string. The edit
                            ' branch sends today's date under the same name too.
                            .Parameters.AddWithValue("pcreatedon", Now.Date.ToString("yyyy/MM/dd"))
                            .Parameters.AddWithValue("pacdhara", TXT_DHARA.Text)
                            .Parameters.AddWithValue("ppercentage", TXT_SDAYS_PERC.Text)
                            .Parameters.AddWithValue("pacgpname", CMB_ACGRP.Text.Trim())
                            .Parameters.AddWithValue("pacgptype", LBL_ACGRP_HEAD.Text.Trim())
                            .Parameters.AddWithValue("pmobile", TXT_MOBILE.Text)
                            .Parameters.AddWithValue("ppackrate", TXT_PCK_PERC.Text)
                            .Parameters.AddWithValue("pdhara", TXT_DHARA.Text)
                            ' Checkbox states are sent as the strings "1" and "0" rather than
                            ' Booleans, and the later flag parameters follow the same pattern.
                            .Parameters.AddWithValue("plocked", IIf(CHK_LOCK_AC.Checked = True, "1", "0"))
                            .Parameters.AddWithValue("paccode", TXT_ACCODE.Text.Trim)
                            .Parameters.AddWithValue("ppstatus", CMB_STATUS.Text.Trim)
                            .Parameters.AddWithValue("pcoid_agncy", _COMN.GetMasterID("companymaster", "coname", CMB_COMPANY.Text, _CONN, False, _VICODE))
                            .Parameters.AddWithValue("pcityname", CMB_CITY.Text.Trim)
                            ' The account type combo's text is mapped to a transaction type by
                            ' _COMN and sent as a string.
                            .Parameters.AddWithValue("pac_tr_type", _COMN.GetAccountTransactionType(CMB_AC_TYPES.Text).ToString)
                            .Parameters.AddWithValue("pdos_ac_code", TXT_DOS_CD.Text.Trim)
                            .Parameters.AddWithValue("plevels", CMB_RATE_LVL.Text)
                            .Parameters.AddWithValue("psms", IIf(CHK_FORCE_SMS.Checked = True, "1", "0"))
                            .Parameters.AddWithValue("pacd_num", _acDefNumber)
                            .Parameters.AddWithValue("pcourier", CMB_COURIER.Text.Trim)
                            .Parameters.AddWithValue("pdoc_by", CMB_DOC_BY.Text.Trim)
                            .Parameters.AddWithValue("pint_perc", TXT_INT_PERC.Text)
                            .Parameters.AddWithValue("pamt", TXT_AMT.Text)
                            .Parameters.AddWithValue("pcomm", IIf(CHK_COMM_PAY.Checked = True, "1", "0"))
                            ' SelectedIndex sends the item's position in the list, so reordering
                            ' the combo's items changes what is stored for existing choices.
                            .Parameters.AddWithValue("pcom_mode", CMB_COMM_MOD.SelectedIndex)
                            .Parameters.AddWithValue("psetlmnt_perc", TXT_LIMT.Text)
                            ' If the settlement date text does not parse as a date, for example
                            ' when it is blank, today's date is sent in its place. Parsed dates
                            ' are rewritten as yyyy/MM/dd.
                            .Parameters.AddWithValue("psetlmnt_dt", If(IsDate(TXT_LIMT_DT.Text), Date.Parse(TXT_LIMT_DT.Text).ToString("yyyy/MM/dd"), Now.ToString("yyyy/MM/dd")))
                            .Parameters.AddWithValue("pdistrict", CMB_DISTRCT.Text.Trim)
                            .Parameters.AddWithValue("pincstax", IIf(CHK_COMM_GST.Checked = True, "1", "0"))
                            .Parameters.AddWithValue("pstktype", _COMN.GetMasterID("stktype", "stktypes", CMB_STK_TYPE.Text, _CONN, True, _VICODE))
                            .Parameters.AddWithValue("pstk_cal_mod", CMB_STK_CAL_MOD.Text.Trim)
                            .Parameters.AddWithValue("pacalias", TXT_STK_AC_ALIS.Text.Trim)
                            .Parameters.AddWithValue("ppdisc", TXT_DIS_PERC.Text)
                            .Parameters.AddWithValue("pdlmit", TXT_DAYS_LMIT.Text)
                            .Parameters.AddWithValue("ppersn_ag", TXT_LIMT_NAME.Text)
                            .Parameters.AddWithValue("pag_comm_on", CMB_COMM_ON.SelectedIndex)
                            .Parameters.AddWithValue("pgrper", TXT_RG_PERC.Text)
                            .Parameters.AddWithValue("psmsdays", TXT_DAYS_SMS.Text)
                            .Parameters.AddWithValue("paadhaar", TXT_ADHAR.Text.Trim)
                            .Parameters.AddWithValue("presi_add", TXT_RESIDI_ADD.Text.Trim)
                            .Parameters.AddWithValue("pbus_mode", TXT_BUS_MOD.Text.Trim)
                            .Parameters.AddWithValue("pnat_trade", TXT_NTRADE.Text.Trim)
                            .Parameters.AddWithValue("pifccode", TXT_IFSC01.Text.Trim)
                            .Parameters.AddWithValue("pifccode2", TXT_IFSC02.Text.Trim)
                            .Parameters.AddWithValue("pbank", TXT_BANK01.Text.Trim)
                            .Parameters.AddWithValue("pbank2", TXT_BANK02.Text.Trim)
                            .Parameters.AddWithValue("pacno", TXT_ACNO01.Text.Trim)
                            .Parameters.AddWithValue("pacno2", TXT_ACNO02.Text.Trim)
                            .Parameters.AddWithValue("pacterms", TXT_RMK_TERMS.Text.Trim)
                            ' Terms and remark both receive the same text box value. Likewise
                            ' preference and item below both receive CMB_REF_ITEM.
                            .Parameters.AddWithValue("premark", TXT_RMK_TERMS.Text.Trim)
                            .Parameters.AddWithValue("preference", CMB_REF_ITEM.Text.Trim)
                            .Parameters.AddWithValue("pitem", CMB_REF_ITEM.Text.Trim)
                            .Parameters.AddWithValue("pgst_compo", IIf(CHK_COMPOSITION.Checked = True, "1", "0"))
                            ' Val converts blank text to 0 and reads only the leading number, so
                            ' "12.5abc" is sent as 12.5. These fields never send empty strings.
                            .Parameters.AddWithValue("prd_amt", Val(TXT_RD_AMT.Text))
                            .Parameters.AddWithValue("psp_disc", Val(TXT_SP_DISC.Text))
                            .Parameters.AddWithValue("powner_name", TXT_OWNER.Text.Trim)
                            .Parameters.AddWithValue("pecomerce", IIf(CHK_ECOMRCE.Checked = True, "1", "0"))
                            .Parameters.AddWithValue("pfoldrate", Val(TXT_FLD_RATE.Text))
                            .Parameters.AddWithValue("pinv_layout", CmbInvLayout.Text)
                            .Parameters.AddWithValue("pmsme_no", TXT_MSME_NO.Text.Trim)
                            ' Uses the same fallback as the settlement date: text that is not a
                            ' date becomes today's date.
                            .Parameters.AddWithValue("pmsme_dt", If(IsDate(TXT_MSME_DT.Text), Date.Parse(TXT_MSME_DT.Text).ToString("yyyy/MM/dd"), Now.ToString("yyyy/MM/dd")))
                            .Parameters.AddWithValue("pbox_less", Val(TXT_BOXLESS.Text))
                            .Parameters.AddWithValue("ptcs_rate", Val(TXT_TCS_RATE.Text))
                            .Parameters.AddWithValue("pwappmob", TXT_WAPMOB.Text.Trim)
                            .Parameters.AddWithValue("pdestination", TXT_DISP_TO.Text.Trim)
                            ' The opening-balance account ID is set to the account's own ID. This
                            ' parameter exists only in the save call, not in edit_accountmaster.
                            .Parameters.AddWithValue("pobal_acid", accountMasterid)
                            .Parameters.AddWithValue("pretailtype", CMB_RETAILCB.SelectedIndex)
                            .Parameters.AddWithValue("pmsme_type", cmbMsmeType.SelectedIndex)
                            .Parameters.AddWithValue("pbusiness_type", cmbBusinessType.SelectedIndex)
                            .Parameters.AddWithValue("pcust_type", cmbCustomerType.SelectedIndex)
                            .Parameters.AddWithValue("pexp_comm_rate", Val(txtExortCommRate.Text))
                            ' Runs the procedure for this pass. On the two-pass path, the first
                            ' database has already been written before the second call starts.
                            .ExecuteNonQuery()
                            ' Clears the parameters before the command is disposed, at the end of
                            ' each pass.
                            .Parameters.Clear()
                        End With
                    End Using
                Next
            Else       'edit                
                ' Updates go only to the connection's current database. The parameter list matches
                ' the insert's, minus pobal_acid, and is bound by name to the procedure.
                SPName = "edit_accountmaster"
                Using _SQLCMD As New MySqlCommand(SPName, _CONN)
                    With _SQLCMD
                        .CommandTimeout = _CONN.ConnectionTimeout
                        .CommandType = CommandType.StoredProcedure
                        ' For edits, ptrnasid is the existing ID taken from TXT_ACCOUNT.Tag.
                        .Parameters.AddWithValue("ptrnasid", accountMasterid)
                        ' An edit that clears the party group also sets the account as its own
                        ' group.
                        .Parameters.AddWithValue("pacgrpid", IIf(_parentAccountMasterID = 0, accountMasterid, _parentAccountMasterID))
                        .Parameters.AddWithValue("pactypegrpid", _groupMasterID)
                        .Parameters.AddWithValue("pactype", GetAccountGroupHeader())
                        .Parameters.AddWithValue("pacname", TXT_ACCOUNT.Text.Trim)
                        .Parameters.AddWithValue("pacflatno", CMB_BUILDG.Text.Trim)
                        .Parameters.AddWithValue("pacstreetrd", CMB_STREET.Text.Trim)
                        .Parameters.AddWithValue("pacothers", CMB_LOCA.Text.Trim)
                        ' Lookup names are resolved the same way as in the save branch. _VICODE is
                        ' passed in, as it is on the insert path.
                        .Parameters.AddWithValue("pcitycode", _COMN.GetMasterID("citymaster", "cityname", CMB_CITY.Text, _CONN, True, _VICODE))
                        .Parameters.AddWithValue("pacstate", _COMN.GetMasterID("statemaster", "stname", CMB_STATE.Text, _CONN, True, _VICODE))
                        .Parameters.AddWithValue("pacpin", TXT_PINCD.Text)
                        .Parameters.AddWithValue("pacphone", TXT_PHONE.Text)
                        .Parameters.AddWithValue("pacbrokercode", _AGCode)
                        .Parameters.AddWithValue("pacdramt", 0)
                        .Parameters.AddWithValue("paccramt", 0)
                        .Parameters.AddWithValue("paclimit", TXT_CR_LIMIT.Text)
                        .Parameters.AddWithValue("pacdays", TXT_PCK_AMT.Text)
                        .Parameters.AddWithValue("pactds", TXT_TDS_PERC.Text)
                        .Parameters.AddWithValue("pacsdays", 0)
                        .Parameters.AddWithValue("pacupd", "0")
                        .Parameters.AddWithValue("pacperson", Mid(TXT_PERSON.Text.Trim, 1, 34))
                        .Parameters.AddWithValue("pacemail", TXT_EMAIL.Text.Trim())
                        .Parameters.AddWithValue("pacfax", "")
                        .Parameters.AddWithValue("pacgsttin", TXT_STIN.Text.Trim)
                        .Parameters.AddWithValue("paccsttin", TXT_CTIN.Text.Trim)
                        .Parameters.AddWithValue("pacpan", TXT_PAN.Text)
                        .Parameters.AddWithValue("pactan", TXT_TAN.Text)
                        .Parameters.AddWithValue("pacexiseno", TXT_GSTIN.Text)
                        .Parameters.AddWithValue("pareacode", _COMN.GetMasterID("areamaster", "areaname", CMB_AREA.Text, _CONN, True, _VICODE))
                        .Parameters.AddWithValue("ptrnsprtrcode", _COMN.GetMasterID("transportermaster", "trnsname", CMB_TRANSPO.Text, _CONN, True, _VICODE))
                        .Parameters.AddWithValue("phastecode", _COMN.GetMasterID("hastemaster", "hastedesc", CMB_HASTE.Text, _CONN, True, _VICODE))
                        .Parameters.AddWithValue("pcompanyid", _COID)
                        .Parameters.AddWithValue("puserid", _USERID)
                        ' Today's date is sent as pcreatedon here as well. Whether an edit
                        ' overwrites the stored creation date depends on edit_accountmaster.
                        .Parameters.AddWithValue("pcreatedon", Now.Date.ToString("yyyy/MM/dd"))
                        .Parameters.AddWithValue("pacdhara", TXT_DHARA.Text)
                        .Parameters.AddWithValue("ppercentage", TXT_SDAYS_PERC.Text)
                        .Parameters.AddWithValue("pacgpname", CMB_ACGRP.Text.Trim())
                        .Parameters.AddWithValue("pacgptype", LBL_ACGRP_HEAD.Text.Trim())
                        .Parameters.AddWithValue("pmobile", TXT_MOBILE.Text)
                        .Parameters.AddWithValue("ppackrate", TXT_PCK_PERC.Text)
                        .Parameters.AddWithValue("pdhara", TXT_DHARA.Text)
                        .Parameters.AddWithValue("plocked", IIf(CHK_LOCK_AC.Checked = True, "1", "0"))
                        .Parameters.AddWithValue("paccode", TXT_ACCODE.Text.Trim)
                        .Parameters.AddWithValue("ppstatus", CMB_STATUS.Text.Trim)
                        ' The company combo is resolved with the False flag, the same as the group
                        ' lookup, while the other master lookups pass True.
                        .Parameters.AddWithValue("pcoid_agncy", _COMN.GetMasterID("companymaster", "coname", CMB_COMPANY.Text, _CONN, False, _VICODE))
                        .Parameters.AddWithValue("pcityname", CMB_CITY.Text.Trim)
                        .Parameters.AddWithValue("pac_tr_type", _COMN.GetAccountTransactionType(CMB_AC_TYPES.Text).ToString)
                        .Parameters.AddWithValue("pdos_ac_code", TXT_DOS_CD.Text.Trim)
                        .Parameters.AddWithValue("plevels", CMB_RATE_LVL.Text)
                        .Parameters.AddWithValue("psms", IIf(CHK_FORCE_SMS.Checked = True, "1", "0"))
                        .Parameters.AddWithValue("pacd_num", _acDefNumber)
                        .Parameters.AddWithValue("pcourier", CMB_COURIER.Text.Trim)
                        .Parameters.AddWithValue("pdoc_by", CMB_DOC_BY.Text.Trim)
                        .Parameters.AddWithValue("pint_perc", TXT_INT_PERC.Text)
                        .Parameters.AddWithValue("pamt", TXT_AMT.Text)
                        .Parameters.AddWithValue("pcomm", IIf(CHK_COMM_PAY.Checked = True, "1", "0"))
                        .Parameters.AddWithValue("pcom_mode", CMB_COMM_MOD.SelectedIndex)
                        .Parameters.AddWithValue("psetlmnt_perc", TXT_LIMT.Text)
                        ' A settlement date text that is not a date is replaced by today's date on
                        ' edit too, so clearing the box stores today's date.
                        .Parameters.AddWithValue("psetlmnt_dt", If(IsDate(TXT_LIMT_DT.Text), Date.Parse(TXT_LIMT_DT.Text).ToString("yyyy/MM/dd"), Now.ToString("yyyy/MM/dd")))
                        .Parameters.AddWithValue("pdistrict", CMB_DISTRCT.Text.Trim)
                        .Parameters.AddWithValue("pincstax", IIf(CHK_COMM_GST.Checked = True, "1", "0"))
                        .Parameters.AddWithValue("pstktype", _COMN.GetMasterID("stktype", "stktypes", CMB_STK_TYPE.Text, _CONN, True, _VICODE))
                        .Parameters.AddWithValue("pstk_cal_mod", CMB_STK_CAL_MOD.Text.Trim)
                        .Parameters.AddWithValue("pacalias", TXT_STK_AC_ALIS.Text.Trim)
                        .Parameters.AddWithValue("ppdisc", TXT_DIS_PERC.Text)
                        .Parameters.AddWithValue("pdlmit", TXT_DAYS_LMIT.Text)
                        .Parameters.AddWithValue("ppersn_ag", TXT_LIMT_NAME.Text)
                        .Parameters.AddWithValue("pag_comm_on", CMB_COMM_ON.SelectedIndex)
                        .Parameters.AddWithValue("pgrper", TXT_RG_PERC.Text)
                        .Parameters.AddWithValue("psmsdays", TXT_DAYS_SMS.Text)
                        .Parameters.AddWithValue("paadhaar", TXT_ADHAR.Text.Trim)
                        .Parameters.AddWithValue("presi_add", TXT_RESIDI_ADD.Text.Trim)
                        .Parameters.AddWithValue("pbus_mode", TXT_BUS_MOD.Text.Trim)
                        .Parameters.AddWithValue("pnat_trade", TXT_NTRADE.Text.Trim)
                        .Parameters.AddWithValue("pifccode", TXT_IFSC01.Text.Trim)
                        .Parameters.AddWithValue("pifccode2", TXT_IFSC02.Text.Trim)
                        .Parameters.AddWithValue("pbank", TXT_BANK01.Text.Trim)
                        .Parameters.AddWithValue("pbank2", TXT_BANK02.Text.Trim)
                        .Parameters.AddWithValue("pacno", TXT_ACNO01.Text.Trim)
                        .Parameters.AddWithValue("pacno2", TXT_ACNO02.Text.Trim)
                        .Parameters.AddWithValue("pacterms", TXT_RMK_TERMS.Text.Trim)
                        .Parameters.AddWithValue("premark", TXT_RMK_TERMS.Text.Trim)
                        .Parameters.AddWithValue("preference", CMB_REF_ITEM.Text.Trim)
                        .Parameters.AddWithValue("pitem", CMB_REF_ITEM.Text.Trim)
                        .Parameters.AddWithValue("pgst_compo", IIf(CHK_COMPOSITION.Checked = True, "1", "0"))
                        ' Val-wrapped fields send 0 for blank input, while the plain text fields
                        ' above send the raw string.
                        .Parameters.AddWithValue("prd_amt", Val(TXT_RD_AMT.Text))
                        .Parameters.AddWithValue("psp_disc", Val(TXT_SP_DISC.Text))
                        .Parameters.AddWithValue("powner_name", TXT_OWNER.Text.Trim)
                        .Parameters.AddWithValue("pecomerce", IIf(CHK_ECOMRCE.Checked = True, "1", "0"))
                        .Parameters.AddWithValue("pfoldrate", Val(TXT_FLD_RATE.Text))
                        .Parameters.AddWithValue("pinv_layout", CmbInvLayout.Text)
                        .Parameters.AddWithValue("pmsme_no", TXT_MSME_NO.Text.Trim)
                        ' An MSME date that is blank or unparsable becomes today's date.
                        .Parameters.AddWithValue("pmsme_dt", If(IsDate(TXT_MSME_DT.Text), Date.Parse(TXT_MSME_DT.Text).ToString("yyyy/MM/dd"), Now.ToString("yyyy/MM/dd")))
                        .Parameters.AddWithValue("pbox_less", Val(TXT_BOXLESS.Text))
                        .Parameters.AddWithValue("ptcs_rate", Val(TXT_TCS_RATE.Text))
                        .Parameters.AddWithValue("pwappmob", TXT_WAPMOB.Text.Trim)
                        .Parameters.AddWithValue("pdestination", TXT_DISP_TO.Text.Trim)
                        ' Combo positions are sent as indexes, as in the save call, so item order
                        ' must stay the same in the form and in stored data.
                        .Parameters.AddWithValue("pretailtype", CMB_RETAILCB.SelectedIndex)
                        .Parameters.AddWithValue("pmsme_type", cmbMsmeType.SelectedIndex)
                        .Parameters.AddWithValue("pbusiness_type", cmbBusinessType.SelectedIndex)
                        .Parameters.AddWithValue("pcust_type", cmbCustomerType.SelectedIndex)
                        .Parameters.AddWithValue("pexp_comm_rate", Val(txtExortCommRate.Text))
                        ' A single update call, after which the method reports success.
                        .ExecuteNonQuery()
                    End With
                End Using
            End If
            'saved
            SaveMaster = True
        Catch ex As Exception
            ' On the two-pass insert, an exception in the second call leaves the first database's
            ' insert in place, because nothing here rolls it back.
            SaveMaster = False
            ' The message is prefixed with the method name and titled with the application title
            ' so the failing step can be identified.
            XtraMessageBox.Show("[SaveMaster]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Leaves with SaveMaster still False, skipping nothing else, since the Try is the last
            ' statement.
            Exit Function
        End Try
    End Function




#End Region

End Class
