' A modal dialog that loads one bill's e-way transport details from MySQL, lets the user check and
' edit them, and writes them back. The caller builds it with an open connection and then calls
' xShow. xShow clears the controls and runs LoadBillDetails, which fills them and calls
' Get_HSNCodes; the dialog is shown only if that load succeeds. Save runs ValidateEntry and then
' SaveData, which stores the e-way record through DataSaver and updates the related master rows.
' The bill id, company values and helpers live in fields set by xShow and LoadBillDetails, and
' CloseMe releases them when the form closes.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient

Public Class xtraEwayDetails

    ''' <summary>
    ''' Key of the billmaster row; every query in this form filters on it.
    ''' </summary>
    Private _billid As Integer
    Private _COMON As comfunc
    Private _CONN As MySqlConnection
    Private _CompanyID As Integer
    Private _DATASAVE As DataSaver
    ''' <summary>
    ''' Set by xShow and applied after loading, so it has the last word on whether the e-way number
    ''' and date can be edited.
    ''' </summary>
    Private _editmode As Boolean
    ''' <summary>
    ''' Company values read from the bill's company row by LoadBillDetails; _CompanyCity decides
    ''' whether the distance lookup may open.
    ''' </summary>
    Private _CompanyGSTIN As String
    Private _CompanyPin As Integer
    Private _billdate As Date
    Private _CompanyState As String
    Private _CompanyCity As String

    ''' <summary>
    ''' The connection is stored as given and not opened here; CloseMe drops the helper objects but
    ''' leaves the connection alone.
    ''' </summary>
    Public Sub New(MysqlConn As MySqlConnection)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _COMON = New comfunc
        _DATASAVE = New DataSaver
        _CONN = MysqlConn

    End Sub

    ''' <summary>
    ''' Entry point. It resets state, loads the bill and shows the form modally over parant; if the
    ''' load fails, the form is disposed without being shown.
    ''' </summary>
    Public Sub xShow(ByVal parant As Form, ByVal billid As Integer, ByVal CompanyID As Integer, ByVal editmode As Boolean)
        Me.Text = "e-Way Bill Details"
        _billid = billid
        _CompanyID = CompanyID
        _editmode = editmode
        ' Blanked before loading, so a bill that yields no row leaves the distance lookup refusing
        ' to open.
        _CompanyCity = ""
        _CompanyState = ""
        ClearCtrls()
        If LoadBillDetails() = True Then
            ' Runs after LoadBillDetails, so it replaces the enabled state that method set from
            ' eway_gen.
            TXT_EWAYBNO.Enabled = _editmode
            TXT_EWAYDT.Enabled = _editmode
            ' When the e-way number is locked, the cursor starts at the supply type instead.
            If TXT_EWAYBNO.Enabled = False Then
                CMB_SUPPLYTYPE.SelectAll()
                CMB_SUPPLYTYPE.Focus()
            Else
                TXT_EWAYBNO.SelectAll()
                TXT_EWAYBNO.Focus()
            End If
            ' Blocks until the form closes; FormClosing then runs CloseMe, which disposes the
            ' form.
            Me.ShowDialog(parant)
        Else
            CloseMe()
        End If
    End Sub

    ''' <summary>
    ''' Shared cleanup for the closing event and the failed-load path; any exception during disposal
    ''' is swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _COMON = Nothing
            _DATASAVE = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the sub-type list for the chosen supply type, with one list for index 0 and another
    ''' for index 1; any other index leaves the list empty. It always resets the sub-type to the
    ''' first entry, so callers must set the supply type before choosing a sub-type.
    ''' </summary>
    Private Sub LoadSubTypes()
        Try
            With CMB_SUBTYPE
                .Properties.Items.Clear()
                .Properties.BeginUpdate()
                Select Case CMB_SUPPLYTYPE.SelectedIndex
                    Case 0
                        .Properties.Items.Add("Supply")
                        .Properties.Items.Add("Import")
                        .Properties.Items.Add("SKD/CKD")
                        .Properties.Items.Add("Job work Returns")
                        .Properties.Items.Add("Sales Return")
                        .Properties.Items.Add("Exhibition of Fairs")
                        .Properties.Items.Add("For Own Use")
                        .Properties.Items.Add("Others")
                    Case 1
                        .Properties.Items.Add("Supply")
                        .Properties.Items.Add("Export")
                        .Properties.Items.Add("Job Work")
                        .Properties.Items.Add("SKD/CKD")
                        .Properties.Items.Add("Recipient Not Known")
                        .Properties.Items.Add("For Own Use")
                        .Properties.Items.Add("Exhibition of Fairs")
                        .Properties.Items.Add("Lines Sales")
                        .Properties.Items.Add("Others")
                End Select
                .Properties.EndUpdate()
                .SelectedIndex = 0
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadSubTypes]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each change of supply type, including those made in code by ClearCtrls and LoadBillDetails,
    ''' repopulates and resets the sub-type list.
    ''' </summary>
    Private Sub CMB_SUPTYPE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CMB_SUPPLYTYPE.SelectedIndexChanged
        LoadSubTypes()
    End Sub

    ''' <summary>
    ''' Fills every control from a single query that left-joins the bill to its e-way row, party
    ''' account, transporter, city, state and company. It returns True when the query and all
    ''' conversions succeed, even if no row matches. ifnull supplies defaults: a single space for
    ''' text, and 'Regular' or 'Road' for the transport type, vehicle type and mode.
    ''' </summary>
    Private Function LoadBillDetails() As Boolean
        Dim flag As Boolean = False
        Dim strQry As String = ""
        Dim DT As New DataTable
        Dim tempPos As Integer = 0
        Try
            ' Distance is taken from the e-way row when it is non-zero, and otherwise from the
            ' party city's stored distance, which SaveData keeps up to date. For example, an e-way
            ' distance of null or 0 with a city distance of 120 gives 120.
            strQry = "select " &
                        "ifnull(eway.eway_no,space(1)) as eway_no,ifnull(eway.eway_dt,space(1)) as eway_dt,ifnull(eway.sup_type,space(1)) as sup_type,ifnull(eway.sub_type,space(1)) as sub_type,ifnull(eway.doc_type,space(1)) as doc_type,ifnull(eway.transType,'Regular') as transType,ifnull(eway.eway_mode,'Road') as eway_mode,ifnull(eway.vhecltyp,'Regular') as vhecltyp,ifnull((case when ifnull(eway.distance,0)=0 then citymaster.distance else eway.distance end),0) as distance,ifnull(eway.vheclno,space(1)) as vheclno,ifnull(eway.airway_no,space(1)) as airway_no,ifnull(eway.airway_dt,space(1)) as airway_dt,ifnull(eway.hsn_codes,space(1)) as hsn_codes," &
                        "ifnull(transportermaster.trnsname,space(1)) as transp,ifnull(transportermaster.gstin,space(1)) as transp_gstin," &
                        "ifnull(accountmaster.acname,'account not found') as party,ifnull(trim(concat(accountmaster.acflatno,' ',accountmaster.acstreetrd,' ',accountmaster.acothers,' ',citymaster.cityname,' ',statemaster.stname,' ',accountmaster.acpin)),space(1)) as party_add,ifnull(citymaster.cityname,space(1)) as party_city,ifnull(statemaster.stname,space(1)) as party_state,ifnull(accountmaster.acpin,space(1)) as party_pin,ifnull(accountmaster.acexiseno,space(1)) as party_gstin,billmaster.tranportrcode as trnsp_id,billmaster.Delivery as party_id," &
                        "billmaster.eway_gen, companymaster.CoExciseNo as comp_gstin,companymaster.CoPin as comp_pincd,billmaster.billdate as bildate,billmaster.lrnumber as lrno,billmaster.lrdate as lrdt, companymaster.cityname as cocity,ifnull(costate.stname,space(1)) as costate, accountmaster.citycode as party_cityid " &
                        "from billmaster left join eway on (billmaster.trnasid=eway.billid) left join accountmaster on (billmaster.delivery=accountmaster.trnasid) left join transportermaster on (billmaster.tranportrcode=transportermaster.trnasid) " &
                        "left join citymaster on (accountmaster.citycode=citymaster.trnasid) left join statemaster on (accountmaster.acstate=statemaster.trnasid) " &
                        "left join companymaster on (companymaster.trnasid=billmaster.coid) " &
                        "left join citymaster cocity on (companymaster.cocitycode=cocity.trnasid) left join statemaster costate on (companymaster.costate=costate.trnasid) " &
                        "where (billmaster.trnasid = " & _billid & ");"
            DT = _COMON.GetData(strQry, _CONN, False)
            ' The filter is the bill key, so at most one row is expected; with no rows the
            ' controls keep the values ClearCtrls gave them.
            For Each DR As DataRow In DT.Rows
                ' A non-zero eway_gen locks the number and date here, although xShow overrides
                ' this with _editmode afterwards.
                TXT_EWAYBNO.Enabled = Val(DR("eway_gen")) = 0
                TXT_EWAYDT.Enabled = Val(DR("eway_gen")) = 0

                TXT_EWAYBNO.Text = CStr(DR("eway_no"))
                ' A missing number comes back as a single space, which Trim reduces to length 0;
                ' in that case the date shows today instead of the parsed stored date.
                If DR("eway_no").ToString.Trim.Length = 0 Then
                    TXT_EWAYDT.Value = Now.Date.ToString("dd/MM/yyyy")
                Else
                    TXT_EWAYDT.Value = Date.Parse(CStr(DR("eway_dt"))).ToString("dd/MM/yyyy")
                End If

                ' An unmatched supply type falls back to index 1, the same default ClearCtrls
                ' uses. Setting it fires LoadSubTypes, which is why the sub-type lookup follows.
                tempPos = _COMON.ComboFindStringExact(CMB_SUPPLYTYPE, CStr(DR("sup_type")))
                If tempPos < 0 Then
                    CMB_SUPPLYTYPE.SelectedIndex = 1
                Else
                    CMB_SUPPLYTYPE.SelectedIndex = tempPos
                End If
                tempPos = _COMON.ComboFindStringExact(CMB_SUBTYPE, CStr(DR("sub_type")))
                If tempPos < 0 Then
                    CMB_SUBTYPE.SelectedIndex = 0
                Else
                    CMB_SUBTYPE.SelectedIndex = tempPos
                End If
                tempPos = _COMON.ComboFindStringExact(CMB_DOCTYPE, CStr(DR("doc_type")))
                CMB_DOCTYPE.SelectedIndex = IIf(tempPos < 0, 0, tempPos)

                tempPos = _COMON.ComboFindStringExact(CMB_TRANS_TYPE, CStr(DR("transType")))
                CMB_TRANS_TYPE.SelectedIndex = IIf(tempPos < 0, 0, tempPos)

                tempPos = _COMON.ComboFindStringExact(CMB_MODE, CStr(DR("eway_mode")))
                CMB_MODE.SelectedIndex = IIf(tempPos < 0, 0, tempPos)

                tempPos = _COMON.ComboFindStringExact(CMB_VHCLTYPE, CStr(DR("vhecltyp")))
                CMB_VHCLTYPE.SelectedIndex = IIf(tempPos < 0, 0, tempPos)

                ' The format rounds to a whole number, so a stored 87.6 shows as 88.
                TXT_DISTNCE.Text = Val(DR("distance")).ToString("0")
                TXT_TRANSP.Text = CStr(DR("transp"))
                ' The Tags keep the transporter, party and city ids that SaveData uses as update
                ' keys.
                TXT_TRANSP.Tag = Val(DR("trnsp_id"))
                TXT_VHCLENO.Text = CStr(DR("vheclno"))
                ' The transport document fields are filled from the bill's LR number and date, not
                ' from the e-way airway columns.
                TXT_ARWAYNO.Text = CStr(DR("lrno"))
                TXT_AIRWAY_DT.Value = Date.Parse(CStr(DR("lrdt"))).ToString("dd/MM/yyyy")
                TXT_TRANP_GSTIN.Text = CStr(DR("transp_gstin"))

                TXT_HSN_CODES.Text = Get_HSNCodes()

                TXT_PARTY.Text = CStr(DR("party"))
                TXT_PARTY.Tag = Val(DR("party_id"))
                TXT_ADDRESS.Text = CStr(DR("party_add"))
                TXT_CITY.Text = CStr(DR("party_city"))
                TXT_CITY.Tag = Val(DR("party_cityid"))
                TXT_STATE.Text = CStr(DR("party_state"))
                TXT_GSTIN.Text = CStr(DR("party_gstin"))
                TXT_PINCODE.Text = CStr(DR("party_pin"))

                _CompanyGSTIN = CStr(DR("comp_gstin"))
                ' A conversion failure here, such as a null pin or LR date, lands in Catch; the
                ' method then returns False and xShow closes the form unshown.
                _CompanyPin = CInt(DR("comp_pincd"))
                _billdate = Date.Parse(CStr(DR("bildate")))

                _CompanyCity = CStr(DR("cocity"))
                _CompanyState = CStr(DR("costate"))
            Next

            flag = True
        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[LoadBillDetails]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The DataTable is released whether or not loading succeeded.
            If IsNothing(DT) = False Then
                DT.Dispose()
            End If
        End Try
        Return flag
    End Function

    ''' <summary>
    ''' Builds the HSN summary from the bill's lines. Codes are grouped by frequency with the most
    ''' frequent first, and each code is re-counted with its own query. A code seen n times is
    ''' written as the code followed by "( +n-1 )". For example, A three times and B once gives "A -
    ''' ( +2 ), B". On error it shows a message and returns what it had built so far.
    ''' </summary>
    Private Function Get_HSNCodes() As String
        Dim retval As String = ""
        Dim StrQry As String = ""
        Dim DT As New DataTable
        Dim DT1 As New DataTable
        Dim sHsnCode As String = ""
        Dim iCnt As Integer = 0
        Dim sHsnCnt As String = ""
        Try
            StrQry = "select hsncode,count(hsncode) as cnt from btrans where (billtransid=" & _billid & ") group by hsncode order by cnt desc;"
            DT = _COMON.GetData(StrQry, _CONN, False)
            For Each DR As DataRow In DT.Rows
                sHsnCode = CStr(DR("hsncode"))
                ' The code is escaped because it is placed inside the SQL string.
                StrQry = "select count(hsncode) as cnt from btrans where (billtransid=" & _billid & ")" & " And (hsncode='" & MySqlHelper.EscapeString(sHsnCode) & "') group by hsncode;"
                DT1 = _COMON.GetData(StrQry, _CONN, False)
                ' Row 0 exists because the code came from this same table and bill.
                iCnt = CInt(DT1.Rows(0)("cnt"))
                If iCnt > 1 Then
                    iCnt -= 1
                    sHsnCnt = sHsnCode & " - ( +" & iCnt.ToString & " ), "
                Else
                    sHsnCnt = sHsnCode & ", "
                End If
                retval &= sHsnCnt
            Next

            ' Trim removes the trailing space of the last ", ", and Mid then removes the comma
            ' left behind.
            retval = retval.Trim
            If retval.Length > 0 Then
                retval = Mid(retval, 1, retval.Length - 1)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[Get_HSNCodes]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(DT) = False Then
                DT.Dispose()
            End If
            If IsNothing(DT1) = False Then
                DT1.Dispose()
            End If
        End Try
        Return retval.Trim
    End Function

    ''' <summary>
    ''' Resets the controls and company fields to defaults before each load. Setting the supply type
    ''' to 1 fires LoadSubTypes, so the sub-type is then set to 0 within the fresh list.
    ''' </summary>
    Private Sub ClearCtrls()
        Try
            TXT_EWAYBNO.Text = ""
            TXT_EWAYDT.Value = Now.Date.ToString("dd/MM/yyyy")

            CMB_SUPPLYTYPE.SelectedIndex = 1
            CMB_DOCTYPE.SelectedIndex = 0
            CMB_SUBTYPE.SelectedIndex = 0
            CMB_MODE.SelectedIndex = 0
            CMB_VHCLTYPE.SelectedIndex = 0

            TXT_DISTNCE.Text = CStr(0.0)
            TXT_TRANSP.Text = ""
            TXT_TRANSP.Tag = 0
            TXT_VHCLENO.Text = ""
            TXT_ARWAYNO.Text = ""
            TXT_AIRWAY_DT.Value = Now.Date.ToString("dd/MM/yyyy")
            TXT_TRANP_GSTIN.Text = ""

            TXT_PARTY.Text = ""
            TXT_PARTY.Tag = 0
            TXT_ADDRESS.Text = ""
            TXT_CITY.Text = ""
            TXT_STATE.Text = ""
            TXT_GSTIN.Text = ""
            TXT_PINCODE.Text = CStr(0)

            _CompanyGSTIN = ""
            _CompanyPin = 0
            _billdate = Now.Date

        Catch ex As Exception
            XtraMessageBox.Show("[ClearCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Runs the checks in order and stops at the first failure, focusing the field at fault. It
    ''' returns True only when every check passes; an unparsable LR date is caught and also returns
    ''' False.
    ''' </summary>
    Private Function ValidateEntry() As Boolean
        Dim flag As Boolean = False
        Try
            ' Index 0 is treated as Road. It passes if either the transporter GSTIN or the vehicle
            ' number is filled, and fails only when both are blank.
            If CMB_MODE.SelectedIndex = 0 Then
                If TXT_TRANP_GSTIN.Text.Trim.Length = 0 And TXT_VHCLENO.Text.Trim.Length = 0 Then
                    XtraMessageBox.Show("Mode is Road. Transporter ID or Vehicle Number is not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    TXT_TRANP_GSTIN.SelectAll()
                    TXT_TRANP_GSTIN.Focus()
                    Exit Try
                End If
            End If
            If _COMON.ValidatePinCode(TXT_PINCODE.Text) = False Then
                XtraMessageBox.Show("Consignee Pincode not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_PINCODE.SelectAll()
                TXT_PINCODE.Focus()
                Exit Try
            End If
            ' Val turns non-numeric text into 0, so "abc" is rejected along with 0 and negative
            ' values.
            If Val(TXT_DISTNCE.Text) <= 0 Then
                XtraMessageBox.Show("Distance (in KM) not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_DISTNCE.SelectAll()
                TXT_DISTNCE.Focus()
                Exit Try
            End If

            ' The LR date may be today or earlier; tomorrow is rejected.
            If Date.Parse(TXT_AIRWAY_DT.Text) > Now.Date Then
                XtraMessageBox.Show("Transporter document date (LR Date) should be less than or equal to current date.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_AIRWAY_DT.Focus()
                Exit Try
            End If

            flag = True
        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[ValidateEntry]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return flag
    End Function

    ''' <summary>
    ''' Every way of closing, whether Save, Cancel or the window, goes through CloseMe.
    ''' </summary>
    Private Sub xtraAddEway_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub
    Private Sub xtraAddEway_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If (e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape) Then BTN_SAVE.PerformClick()
        If (e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.I) Then BTN_SRC_PIN.PerformClick()
        If (e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F3) Then BTN_DISTANCE.PerformClick()
        If (e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9) Then BTN_CANCEL.PerformClick()
    End Sub

    ''' <summary>
    ''' The dialog closes only when validation and saving both succeed; otherwise it stays open for
    ''' correction.
    ''' </summary>
    Private Sub BTN_SAVE_Click(sender As Object, e As EventArgs) Handles BTN_SAVE.Click
        If ValidateEntry() = True Then
            If SaveData() = True Then
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Needs a loaded company city. It opens the in-app browser on a point-to-point distance page
    ''' and disposes that form once xShow returns. Focus then goes to the distance field so the
    ''' figure can be typed in by hand.
    ''' </summary>
    Private Sub BTN_DISTANCE_Click(sender As Object, e As EventArgs) Handles BTN_DISTANCE.Click
        If _CompanyCity.Trim.Length > 0 Then
            Dim sPartyAdd As String = ""
            Dim frmWeb As New xtraWebBrowser
            sPartyAdd = "https://ewaybillgst.gov.in/Others/P2PDistance.aspx"

            frmWeb.xShow(Me.MdiParent, sPartyAdd)
            frmWeb.Dispose()

            TXT_DISTNCE.SelectAll()
            TXT_DISTNCE.Focus()
        Else
            XtraMessageBox.Show("Company/Supplier city Not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' The result comes from SaveEwayDetails; an exception in the batch that follows sets it to
    ''' False through Catch. The ids are read from Tags with Val and CInt, so an empty Tag gives 0.
    ''' </summary>
    Private Function SaveData() As Boolean
        Dim flag As Boolean = False
        Dim StrQry As String = ""
        Dim Transporter_id As Integer = CInt(Val(TXT_TRANSP.Tag))
        Dim Customer_id As Integer = CInt(Val(TXT_PARTY.Tag))
        Try
            flag = _DATASAVE.SaveEwayDetails(_billid,
                            TXT_EWAYBNO.Text, Date.Parse(TXT_EWAYDT.Text), CMB_SUPPLYTYPE.Text, CMB_SUBTYPE.Text, CMB_DOCTYPE.Text, CMB_MODE.Text, Val(TXT_DISTNCE.Text),
                            TXT_VHCLENO.Text, TXT_ARWAYNO.Text, Date.Parse(TXT_AIRWAY_DT.Text), CMB_VHCLTYPE.Text, CMB_TRANS_TYPE.Text, TXT_HSN_CODES.Text, _CONN)

            ' Saves the transporter GSTIN upper-cased and the consignee pin back to their master
            ' rows, so the next load of any bill using them starts from these values.
            StrQry = "update transportermaster Set gstin='" & MySqlHelper.EscapeString(TXT_TRANP_GSTIN.Text.Trim.ToUpper) & "' where (trnasid=" & Transporter_id & "); "
            StrQry &= "update accountmaster set acpin='" & MySqlHelper.EscapeString(TXT_PINCODE.Text) & "' where (trnasid=" & Customer_id & "); "

            ' The LR date is written in year-first order for MySQL.
            StrQry &= "update billmaster set lrnumber='" & MySqlHelper.EscapeString(TXT_ARWAYNO.Text) & "',lrdate='" & Date.Parse(TXT_AIRWAY_DT.Text).ToString("yyyy/MM/dd") & "' where (trnasid=" & _billid & "); "

            ' Stores the distance on the party's city. LoadBillDetails uses it for later bills
            ' whose e-way distance is zero or missing.
            StrQry &= "update citymaster set distance=" & Val(TXT_DISTNCE.Text) & " where (trnasid=" & Val(TXT_CITY.Tag) & "); commit;"
            _COMON.ExecuteQry(StrQry, _CONN)

        Catch ex As Exception
            flag = False
            XtraMessageBox.Show("[SaveData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return flag
    End Function

    ''' <summary>
    ''' Enter in either date editor moves focus to the next control.
    ''' </summary>
    Private Sub TXT_EWAYDT_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_AIRWAY_DT.KeyPress, TXT_EWAYDT.KeyPress
        If Asc(e.KeyChar) = 13 Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Needs the party city. It opens the in-app browser on a pin-code lookup page, then focuses
    ''' the pin field so the value can be entered.
    ''' </summary>
    Private Sub BTN_SRC_PIN_Click(sender As Object, e As EventArgs) Handles BTN_SRC_PIN.Click
        If TXT_CITY.Text.Trim.Length > 0 Then
            Dim frmWeb As New xtraWebBrowser
            frmWeb.xShow(Me.MdiParent, "https://www.indiapost.gov.in/VAS/Pages/findpincode.aspx")
            frmWeb.Dispose()
            TXT_PINCODE.SelectAll()
            TXT_PINCODE.Focus()
        Else
            XtraMessageBox.Show("Consignee/Party city not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Closes without saving; FormClosing still runs CloseMe.
    ''' </summary>
    Private Sub BTN_CANCEL_Click(sender As Object, e As EventArgs) Handles BTN_CANCEL.Click
        Me.Close()
    End Sub
End Class
