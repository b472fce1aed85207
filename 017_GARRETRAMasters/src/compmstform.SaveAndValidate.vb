' Saves a company's master record, its city and its company type through MySQL stored procedures,
' checks the entry fields with an error provider, and opens the form as a dialog. ShowMeNow
' records the user, year and company id, then fills the year list through SetYear. For an existing
' company it then moves both conn and Services to that year's database before loading the record.
' The constructor opens conn once. The save helpers and SetYear run every query through it, and
' SaveTownCityInfo and SaveCompanyType switch it to the prefixed defaultsas database and, in their
' Finally blocks, back to the name they are given.
Imports MySql.Data
Imports MySql.Data.MySqlClient
Imports RaldaDor
Imports RaldaDor.Services
Imports GARRETRA.Common
Partial Public Class compmstform
    Inherits System.Windows.Forms.Form

    Dim ERROR_FILE_NOT_FOUND As Integer = 2 '' MOVE IT TO SHARED CLASS
    Dim ERROR_ACCESS_DENIED As Integer = 5   '' MOVE IT TO SHARED CLASS
    ''' <summary>
    ''' Starts as the prefixed defaultsas name from the constructor; ShowMeNow replaces it with the
    ''' year database name when an existing company is opened.
    ''' </summary>
    Dim msDatabaseName As String = "" '' Contains  company database name with prefix
    Dim dTbleCoType As New DataTable

    Dim CO_DELETED As Boolean = False
    ''' <summary>
    ''' Zero means a new company is being created; any other value is the id ShowMeNow loads and
    ''' edits.
    ''' </summary>
    Dim COMPANY_ID As Integer = 0
    Dim comnFunc As New comfunc

#Region "Save company information in defaultsas database for cloud support"


    ''' <summary>
    ''' Returns the TrnasID the row is written under: the GetMaxNo value for a new company, or
    ''' CoIDTrans for an edit. A failure is passed to Exceptions and does not reset that value, so
    ''' the id comes back even when the insert did not run.
    ''' </summary>
    Private Function SaveCompanyInfo(ByVal CityCode As Integer, ByVal CoTypeCode As Integer, ByVal CoNatureCode As Integer, ByVal CoStateCode As Integer, Optional ByVal CoIDTrans As Integer = 0) As Integer
        ''
        '' this function saves the company information through a stored procedure
        ''
        Dim nReturn As Integer = 0
        Dim tran As MySqlTransaction = Nothing
        Try
            ' A CoIDTrans of 0, the default, selects the new-company path, which uses no
            ' transaction.
            If CoIDTrans = 0 Then
                nReturn = Services.GetMaxNo("companymaster", "TrnasID", "", conn)
            Else
                ' An edit deletes the row and inserts it again under the same TrnasID, so every
                ' column is rewritten from the form. Both run in one transaction, so an insert that
                ' fails leaves the old row in place.
                tran = conn.BeginTransaction()
                Services.ExecuteQuery("DELETE FROM companymaster WHERE TrnasID=" & CoIDTrans, True, conn)
                nReturn = CoIDTrans
            End If
            Using cmd As New MySqlCommand("Insert_CompanyMaster", conn)
                cmd.CommandType = CommandType.StoredProcedure

                cmd.Parameters.AddWithValue("pTrnasID", nReturn)
                cmd.Parameters.AddWithValue("pCoShtName", IIf(IsDBNull(txtShtName.Text), "", txtShtName.Text.Trim.ToUpper))
                cmd.Parameters.AddWithValue("pCoName", IIf(IsDBNull(txtCoName.Text), "", txtCoName.Text.Trim.ToUpper))
                cmd.Parameters.AddWithValue("pCoType", CoTypeCode)
                cmd.Parameters.AddWithValue("pCoShopNo", IIf(IsDBNull(txtShop.Text), "", txtShop.Text))
                cmd.Parameters.AddWithValue("pCoStreetRd", IIf(IsDBNull(txtRoadStret.Text), "", txtRoadStret.Text.ToUpper))
                cmd.Parameters.AddWithValue("pCoOthers", IIf(IsDBNull(txtOthers.Text), "", txtOthers.Text.ToUpper))
                cmd.Parameters.AddWithValue("pCoCityCode", CityCode)
                cmd.Parameters.AddWithValue("pCoState", CoStateCode)
                cmd.Parameters.AddWithValue("pCoPhone", IIf(IsDBNull(txtPhone.Text), "", txtPhone.Text))
                cmd.Parameters.AddWithValue("pCoNatureBuss", CoNatureCode)
                cmd.Parameters.AddWithValue("pCoPAN", IIf(IsDBNull(txtPAN.Text), "", txtPAN.Text.ToUpper))
                cmd.Parameters.AddWithValue("pCoTAN", IIf(IsDBNull(txtTAN.Text), "", txtTAN.Text.ToUpper))
                cmd.Parameters.AddWithValue("pCoStateTIN", IIf(IsDBNull(txtStateTIN.Text), "", txtStateTIN.Text.ToUpper))
                cmd.Parameters.AddWithValue("pCoCentralTIN", IIf(IsDBNull(txtCentralTIN.Text), "", txtCentralTIN.Text.ToUpper))
                cmd.Parameters.AddWithValue("pCoExciseNo", IIf(IsDBNull(txtExciseNo.Text), "", txtExciseNo.Text.ToUpper))
                ' The year pair is built from the combo text, e.g. "2023" gives "2023-2024"; an
                ' empty combo gives Val 0 and so "-1".
                cmd.Parameters.AddWithValue("pCoAYear", cmb_coyear.Text & "-" & (Val(cmb_coyear.Text) + 1).ToString)
                cmd.Parameters.AddWithValue("pUserID", _UserID)
                ' Because an edit re-inserts the row, the creation date saved becomes the day of
                ' the edit.
                cmd.Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy-MM-dd"))
                ' Val reads the leading number of the Tag, so a Tag that does not start with
                ' digits sends 0.
                cmd.Parameters.AddWithValue("pMasterCoID", Val(txtShtName.Tag))
                cmd.Parameters.AddWithValue("pShowAsMasterCo", "0")
                cmd.Parameters.AddWithValue("pCoPerson", txtAutPern.Text)
                cmd.Parameters.AddWithValue("pCoMobile", txt_Mobile.Text)
                cmd.Parameters.AddWithValue("pCoEmail", txt_Email.Text)
                cmd.Parameters.AddWithValue("pCoFactAdd", txt_FactAddr.Text)
                cmd.Parameters.AddWithValue("pdestination", txtDesignation.Text.Trim().ToUpper())
                cmd.Parameters.AddWithValue("pdecimals", cmb_decimals.Text)
                cmd.Parameters.AddWithValue("paccode", txt_accode.Text.Trim().ToUpper())
                ' Date.Parse uses the current culture and throws on text it cannot read, which
                ' skips the insert and lands in the Catch; the "/" in the format is replaced by
                ' the culture's date separator.
                cmd.Parameters.AddWithValue("pfromdt", Date.Parse(txt_frm_dt.Text).ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("ptodate", Date.Parse(txt_to_dt.Text).ToString("yyyy/MM/dd"))
                cmd.Parameters.AddWithValue("pCITYNAME", cmb_City.Text.ToUpper.Trim())

                cmd.Parameters.AddWithValue("pGROUPNAME", txtCoGroup.Text.ToUpper())
                cmd.Parameters.AddWithValue("pCIN", TXT_CIN.Text.Trim().ToUpper())
                cmd.Parameters.AddWithValue("pBNK_DETAIL1", TXT_BAK_01.Text.Trim().ToUpper())
                cmd.Parameters.AddWithValue("pBNK_DETAIL2", TXT_BAK_02.Text.Trim().ToUpper())
                cmd.Parameters.AddWithValue("pSTAX", IIf(CHK_STAX.Checked = True, "1", "0"))
                cmd.Parameters.AddWithValue("pCALADAT", IIf(CHK_ASK_ADAT.Checked = True, "1", "0"))
                cmd.Parameters.AddWithValue("pAUTO_PRETN", IIf(CHK_AUTO_PRETRN.Checked = True, "1", "0"))

                ' Val skips blanks and stops at the first non-digit, so "560 001" sends 560001 and
                ' "12a" sends 12.
                cmd.Parameters.AddWithValue("pCoPin", Val(TXT_PINCD.Text))
                cmd.Parameters.AddWithValue("pSMS_UID", TXT_SMS_USR.Text.Trim)
                cmd.Parameters.AddWithValue("pSMS_SDR_ID", TXT_SMS_SNR_ID.Text.Trim)
                cmd.Parameters.AddWithValue("pSMS_KEY", TXT_SMS_KEY.Text.Trim)
                cmd.Parameters.AddWithValue("pmsme_type", cmbMsmeType.Text)

                ' A blank MSME type sends empty number and date, so anything left in those two
                ' boxes is not saved.
                If cmbMsmeType.Text.Trim.Length = 0 Then
                    cmd.Parameters.AddWithValue("pmsme_no", "")
                    cmd.Parameters.AddWithValue("pmsme_dt", "")
                Else
                    cmd.Parameters.AddWithValue("pmsme_no", txtMsmeNo.Text.Trim)
                    cmd.Parameters.AddWithValue("pmsme_dt", txtMsmeDate.Text.Trim())
                End If

                cmd.ExecuteNonQuery()
            End Using
            ' Only the edit path has a transaction to commit; a new company's insert stands on its
            ' own.
            If tran IsNot Nothing Then tran.Commit()

        Catch ex As Exception
            Exceptions(ex.Message, "SaveCompanyInfo")
        Finally
            ' Disposing a transaction that was not committed rolls it back.
            If tran IsNot Nothing Then tran.Dispose()
        End Try
        Return nReturn
    End Function

    ''' <summary>
    ''' Returns the city's code in the database conn is on when called: the existing entry's code if
    ''' EntryExist finds one, otherwise the new GetMaxNo number. It returns 0 if that first part
    ''' fails. The defaultsas copy is written afterwards with its own number, and a failure there
    ''' does not change the value returned.
    ''' </summary>
    Private Function SaveTownCityInfo(ByVal DatabaseName As String) As Integer
        '' Save Town/City Information in companay database
        Dim nReturn As Integer = 0
        Try
            nReturn = Services.EntryExist("citymaster", "CityName", cmb_City.Text, conn, False)
            If nReturn <= 0 Then
                Using cmd As New MySqlCommand("Insert_City", conn)
                    cmd.CommandType = CommandType.StoredProcedure

                    nReturn = Services.GetMaxNo("citymaster", "TrnasID", "", conn)
                    cmd.Parameters.AddWithValue("pTrnasID", nReturn)
                    ' City names are trimmed, upper-cased and cut to their first 20 characters, so
                    ' a 25-character name is stored as its first 20.
                    cmd.Parameters.AddWithValue("pCityName", Mid(IIf(IsDBNull(cmb_City.Text), "", cmb_City.Text.Trim.ToUpper), 1, 20))
                    cmd.Parameters.AddWithValue("pUserID", _UserID)
                    cmd.Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy-MM-dd"))
                    cmd.ExecuteNonQuery()
                End Using
            End If

        Catch ex As Exception
            ' Zero tells the caller no city code was obtained.
            nReturn = 0
            Exceptions(ex.Message, "SaveTownCityInfo")
        Finally
        End Try
        ''Save Town/City Information in default database
        Try
            ' From here queries go to defaultsas, so the company-database part above must finish
            ' before this switch.
            conn.ChangeDatabase(Services.GetDBPrefix & "defaultsas")
            ' The code returned is the company database's, which its companymaster joins.
            If Services.EntryExist("citymaster", "CityName", cmb_City.Text, conn, False) <= 0 Then
                Using cmd As New MySqlCommand("Insert_City", conn)
                    cmd.CommandType = CommandType.StoredProcedure

                    cmd.Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("citymaster", "TrnasID", "", conn))
                    cmd.Parameters.AddWithValue("pCityName", Mid(IIf(IsDBNull(cmb_City.Text), "", cmb_City.Text.Trim.ToUpper), 1, 20))
                    cmd.Parameters.AddWithValue("pUserID", _UserID)
                    cmd.Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy-MM-dd"))
                    cmd.ExecuteNonQuery()
                End Using
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "SaveTownCityInfo/Default")
        Finally
            ' Runs whether or not the default save failed, so conn always ends on the database the
            ' caller passed, not necessarily the one it was on before.
            conn.ChangeDatabase(DatabaseName)
        End Try
        Return nReturn
    End Function

    ''' <summary>
    ''' Works only in defaultsas and returns the existing type's code or the new GetMaxNo number. An
    ''' error before the lookup returns 0; one after GetMaxNo returns that number though nothing was
    ''' inserted.
    ''' </summary>
    Private Function SaveCompanyType(ByVal DatabaseName As String) As Integer
        '' Save Company Type in defaultsas database
        Dim nReturn As Integer
        Try
            conn.ChangeDatabase(Services.GetDBPrefix & "defaultsas")
            nReturn = Services.EntryExist("comapnytypemaster", "CoTypeName", cmb_CoType.Text, conn, False)

            ' Exit Try skips the insert but still runs the Finally, so conn is switched back even
            ' when the type already exists.
            If nReturn > 0 Then Exit Try

            nReturn = Services.GetMaxNo("comapnytypemaster", "TrnasID", "", conn)

            Using cmd As New MySqlCommand("Insert_CompanyType", conn)
                cmd.CommandType = CommandType.StoredProcedure

                cmd.Parameters.AddWithValue("pTrnasID", nReturn)
                cmd.Parameters.AddWithValue("pCoTypeName", Mid(IIf(IsDBNull(cmb_CoType.Text), "", cmb_CoType.Text.Trim.ToUpper), 1, 50))
                ' The type description is taken from the designation box, cut to its first 15
                ' characters.
                cmd.Parameters.AddWithValue("pTypeDescptn", Mid(txtDesignation.Text.Trim.ToUpper, 1, 15))
                cmd.Parameters.AddWithValue("pUserID", _UserID)
                cmd.Parameters.AddWithValue("pCreatedOn", Format(Now.Date, "yyyy-MM-dd"))
                cmd.ExecuteNonQuery()
            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "SaveCompanyType/Default")
        Finally
            conn.ChangeDatabase(DatabaseName)
        End Try
        Return nReturn
    End Function

#End Region

#Region "Textbox input validation"

    '' company name validating 
    Private Sub txtCoName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles txtCoName.Validating
        ' e.Cancel is never set in these handlers, so a message only marks the field with the
        ' provider's icon and focus may still leave it.
        If txtCoName.Text.ToString.Trim.Length = 0 Then '' check if nothing has been provided

            ErrProvdr.SetError(txtCoName, "Company name should be provided.")
        Else
            ErrProvdr.SetError(txtCoName, "")
        End If
    End Sub

    '' Shop/house no validating
    Private Sub txtShop_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles txtShop.Validating
        If txtShop.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txtShop, "Shop/Building reference should be provided.")
        Else
            ErrProvdr.SetError(txtShop, "")
        End If
    End Sub

    '' Road/Street name validating
    Private Sub txtRoadStret_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles txtRoadStret.Validating
        ' Only an exactly empty box gets this message; text of blanks alone falls to the
        ' leading-space check below and is marked invalid instead.
        If txtRoadStret.Text = "" Then
            ErrProvdr.SetError(txtRoadStret, "Road/Street reference should be provided.")
        Else
            ' Only the first character is checked, so "Main Rd " passes while " Main Rd" does not.
            If Mid(txtRoadStret.Text, 1, 1) = " " Then   '' do not support first space
                ErrProvdr.SetError(txtRoadStret, "Invalid reference.")
            Else
                ErrProvdr.SetError(txtRoadStret, "")


            End If
        End If
    End Sub

    '' other name validating
    Private Sub txtOthers_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles txtOthers.Validating
        ' Same two-step check as the road box: empty first, then a leading space.
        If txtOthers.Text = "" Then
            ErrProvdr.SetError(txtOthers, "Others reference should be provided.")
        Else
            If Mid(txtOthers.Text, 1, 1) = " " Then   '' do not support first space
                ErrProvdr.SetError(txtOthers, "Invalid reference.")
            Else
                ErrProvdr.SetError(txtOthers, "")
            End If
        End If
    End Sub

    '' city name validating
    Private Sub cmb_City_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles cmb_City.Validating
        If cmb_City.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(cmb_City, "Town/City reference should be provided.")
        Else
            ErrProvdr.SetError(cmb_City, "")
        End If
    End Sub

    '' state name validating
    Private Sub cmb_State_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles cmb_State.Validating
        If cmb_State.Text = "" Then
            ErrProvdr.SetError(cmb_State, "State reference should be provided.")
        Else
            ' The list lookup runs only after the blank and leading-space checks pass.
            If Mid(cmb_State.Text, 1, 1) = " " Then   '' do not support first space
                ErrProvdr.SetError(cmb_State, "Invalid reference.")
            Else
                ' A result of exactly 0 from EntryExist shows the not-listed message.
                If Services.EntryExist("statemaster", "StName", cmb_State.Text, Nothing, False) = 0 Then
                    ErrProvdr.SetError(cmb_State, "Your state reference could not find in the list." & vbNewLine & "Refer only listed name of the state.")
                Else
                    ErrProvdr.SetError(cmb_State, "")
                End If
            End If
        End If
    End Sub

    '' Short Name validating
    Private Sub txtShtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles txtShtName.Validating
        If txtShtName.Text.Trim.Length = 0 Then '' check if nothing has been provided
            ErrProvdr.SetError(txtShtName, "Short name reference should be provided.")
        Else
            ErrProvdr.SetError(txtShtName, "")
        End If
    End Sub

#End Region



    '' VAT/TAN validator
    Private Sub txtTAN_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles txtTAN.Validating
    End Sub

    '' PAN validator
    Private Sub txtPAN_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles txtPAN.Validating
    End Sub

    '' Authorised name validating
    Private Sub txtAutPern_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles txtAutPern.Validating
    End Sub

    '' Designation validating
    Private Sub txtDesignation_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
        Handles txtDesignation.Validating
    End Sub

    '' Phone no validating
    Private Sub txtPhone_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles txtPhone.Validating
        ' Trimming first means a box of blanks alone is flagged like an empty one.
        If txtPhone.Text.Trim.Length = 0 Then
            ErrProvdr.SetError(txtPhone, "Phone number reference is invalid.")
        Else
            ErrProvdr.SetError(txtPhone, "")


        End If
    End Sub

    '' This will handle enter key event and pass focus to next control in tab order

    Private Sub cmb_City_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles cmb_City.KeyDown
        ' Enter with Alt, Ctrl or Shift held is left to the combo; plain Enter acts like Tab.
        If e.Alt = False And e.Control = False And e.Shift = False Then
            ' SendKeys queues a Tab to the active window, so focus moves on by the form's tab
            ' order.
            If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}") '' By using this we can pass focus to next control in tab order
        End If
    End Sub

#Region "Constructor "
    ''' <summary>
    ''' conn is opened here on the defaultsas connection string and reused by the queries below that
    ''' take it, so the save helpers and SetYear assume it is already open.
    ''' </summary>
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        '
        ' Create a New Services class object instant with defaultsas
        Services = New Fetch("defaultsas")
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
        msDatabaseName = Services.GetDBPrefix & "defaultsas"
        ComTypeID = 0 '' initialize company type id here zero/negetive value means blank/incorrect input
        _StateKode = 0 '' initialize state id here zero/negetive value means blank/incorrect input
        _UserID = 0 '' initialize userid here zero value means blank/incorrect input
        _AcYear = "" ''initialize with empty string
        sCoNature = "" ''initialize with empty string


    End Sub


#End Region

    ''' <summary>
    ''' Lists each year database by its opening year, newest first, and then selects the entry that
    ''' matches the first part of _AcYear. That is why ShowMeNow sets _AcYear before calling it.
    ''' </summary>
    Private Sub SetYear()
        '' fill the year combo box with the years of existing databases
        Dim dt As New DataTable
        ' Year databases end in the year pair, so the last four characters are the closing year,
        ' e.g. "...garretra20232024" gives "2024".
        Dim sStr As String = "SELECT DISTINCT right(tables.TABLE_SCHEMA,4) AS DBYEAR FROM information_schema.tables WHERE tables.TABLE_SCHEMA LIKE '" & Services.GetDBPrefix & "garretra%' order by DBYEAR desc;"

        Try
            dt = Services.ExecuteQuery(sStr, conn).Tables(0)
            With cmb_coyear
                .BeginUpdate()
                .Items.Clear()
                For Each dr As DataRow In dt.Rows
                    ' Subtracting one turns the closing year into the opening year, e.g. "2024"
                    ' adds 2023.
                    .Items.Add(Val(dr("DBYEAR")) - 1)
                Next
                .EndUpdate()
                If cmb_coyear.Items.Count > 0 Then
                    ' "2023-2024" looks for "2023"; when no entry matches, FindStringExact gives
                    ' -1 and the combo is left with no selection.
                    cmb_coyear.SelectedIndex = cmb_coyear.FindStringExact(_AcYear.Split("-"c)(0))
                End If
            End With

        Catch ex As Exception
            Exceptions(ex.Message, "SetYear")
        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form for a new or an existing company and shows it modally. CompanyNature is
    ''' ByRef and receives sCoNature only after the dialog closes; the new path clears it first.
    ''' </summary>
    Public Sub ShowMeNow(ByVal ParantFrm As Form, ByVal UserID As Integer, ByVal SelectedYear As String, Optional ByVal CompanyID As Integer = 0, Optional ByRef CompanyNature As String = "")
        ''reset form object 
        LblProcess.Text = ""
        _UserID = UserID
        _AcYear = SelectedYear
        ' The second decimals entry is the default for every opening.
        cmb_decimals.SelectedIndex = 1
        btn_del.Enabled = False

        COMPANY_ID = CompanyID
        cmbMsmeType.SelectedIndex = 0

        ' Runs after _AcYear is set, since SetYear matches its selection against it.
        SetYear()

        If COMPANY_ID = 0 Then
            Me.Text = "Create New Company"
            ' A new company starts on the first, newest year and may change it.
            cmb_coyear.SelectedIndex = 0
            cmb_coyear.Enabled = True
            CompanyNature = ""
            btn_Addnew.Text = "Save [Ctrl+S]"
            LoadOtherInfo()
            ShowDialog(ParantFrm)
            CompanyNature = sCoNature
        Else
            ' An existing company's year is fixed, e.g. "2023-2024" shows "2023" and the combo is
            ' locked.
            cmb_coyear.Text = _AcYear.Substring(0, 4)
            cmb_coyear.Enabled = False
            ' E.g. "2023-2024" gives the prefix plus "garretra20232024".
            msDatabaseName = Services.GetDBPrefix & "garretra" & _AcYear.Replace("-", "")
            msDatabaseName = msDatabaseName.Trim
            ' Services and conn are both moved to the year database here, so later lookups and
            ' saves run against it rather than defaultsas.
            Services = New Fetch(msDatabaseName)
            conn.ChangeDatabase(msDatabaseName)
            LoadOtherInfo()
            ' If the company cannot be loaded, the form is closed without ever being shown, and
            ' CompanyNature is left unchanged.
            If LoadExistedCompany(COMPANY_ID) = True Then
                btn_Addnew.Text = "Update [Ctrl+S]"
                btn_del.Enabled = True
                ShowDialog(ParantFrm)
                CompanyNature = sCoNature
            Else
                Close()
            End If
        End If
    End Sub


End Class
