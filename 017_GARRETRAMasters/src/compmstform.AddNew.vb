' Creates or updates a company record in a per-year MySQL database and registers it in the shared
' defaults database. LoadOtherInfo fills the company type, nature, city and state lists from the
' defaults database, and the state list's change handler keeps _StateKode in step with the shown
' state. The Add/Save button runs the field validators and the period check. It then makes sure
' the year database exists, creating it and loading its tables through an external batch script.
' After that it saves city, company type and company details there and records the company in
' existedcompanyinfo. The shared connection conn is switched between databases throughout, so each
' step depends on where the previous one left it.
Imports MySql.Data.MySqlClient, System.Windows.Forms
Partial Public Class compmstform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works against the defaults database and switches conn back to msDatabaseName in Finally,
    ''' even after an error. Each list is cleared and refilled between BeginUpdate and EndUpdate.
    ''' Because Sorted is True, SelectedIndex = 0 picks the alphabetically first entry, not the
    ''' first row returned.
    ''' </summary>
    Private Sub LoadOtherInfo()
        Dim dtRow As DataRow
        Try
            conn.ChangeDatabase(Services.GetDBPrefix & "defaultsas")
            ' The type table is kept in dTbleCoType so GetCoType can look names up later without
            ' another query. Columns 1, 0 and 2 of each row go to ItemData1 as text, integer and
            ' text.
            dTbleCoType = Services.GetCompanyTypeMaster(conn).Tables(0)

            With cmb_CoType
                .Sorted = True
                .BeginUpdate()
                .Items.Clear()
                For Each dtRow In dTbleCoType.Rows
                    ' CStr and CInt throw on a DBNull cell, which jumps to the Catch and leaves
                    ' the remaining lists unfilled.
                    .Items.Add(New ItemData1(CStr(dtRow(1)), CInt(dtRow(0)), CStr(dtRow(2))))
                Next
                .EndUpdate()
                If .Items.Count > 0 Then
                    .SelectedIndex = 0
                End If
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteSource = AutoCompleteSource.ListItems
            End With

            With cmb_CoNature
                .Sorted = True
                .BeginUpdate()
                .Items.Clear()


                For Each dtRow In Services.GetBusinessNature(conn).Tables(0).Rows
                    ' Only natures whose parvalue reads "true" in any letter case are listed, and
                    ' they are added as plain description strings.
                    If dtRow("parvalue").ToString.ToUpper = "TRUE" Then
                        .Items.Add(dtRow("pardesc"))
                    End If
                Next
                .EndUpdate()
                ' The Add button is enabled only when at least one nature is listed, since saving
                ' looks up the nature code from cmb_CoNature.Text.
                If .Items.Count > 0 Then
                    btn_Addnew.Enabled = True
                    .SelectedIndex = 0

                Else
                    btn_Addnew.Enabled = False
                End If
            End With

            With cmb_City
                .Sorted = True
                .BeginUpdate()
                .Items.Clear()
                For Each dtRow In Services.GetCityMaster(conn).Tables(0).Rows
                    ' Rows with an empty city name are skipped, so blank entries never appear in
                    ' the list.
                    If dtRow(1).ToString.Length > 0 Then
                        .Items.Add(dtRow(1))
                    End If
                Next
                .EndUpdate()
                If .Items.Count > 0 Then
                    .SelectedIndex = 0
                End If
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteSource = AutoCompleteSource.ListItems
            End With


            With cmb_State
                .Sorted = True
                .BeginUpdate()
                .Items.Clear()
                For Each dtRow In Services.GetStateMaster(conn).Tables(0).Rows
                    .Items.Add(New ItemData3(CStr(dtRow(1)), CInt(dtRow(0))))
                Next
                .EndUpdate()
                If .Items.Count > 0 Then
                    ' The change handler stores the first state's key: the state shown is the one saved.
                    .SelectedIndex = 0
                End If
                .AutoCompleteMode = AutoCompleteMode.SuggestAppend
                .AutoCompleteSource = AutoCompleteSource.ListItems
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "LoadOtherInfo")
        Finally
            dtRow = Nothing
            ' Restoring the working database here matters because later steps and other handlers
            ' assume conn points at it.
            conn.ChangeDatabase(msDatabaseName)
        End Try
    End Sub

    ''' <summary>
    ''' Filters the cached dTbleCoType on its TrnasID column and returns the first match's
    ''' CoTypeName. For example, ptypeid 3 builds the filter "TrnasID=3". It returns "" when nothing
    ''' matches or the lookup throws.
    ''' </summary>
    Private Function GetCoType(ByVal ptypeid As Integer) As String
        Dim sGet As String = ""
        Dim ObjDataRow() As DataRow
        Try
            ObjDataRow = dTbleCoType.Select("TrnasID=" & ptypeid)
            If ObjDataRow.Length > 0 Then
                sGet = CStr(ObjDataRow(0)("CoTypeName"))
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetCoType")
        Finally
            ObjDataRow = Nothing
        End Try
        Return sGet
    End Function

    Private Sub cmb_City_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_City.GotFocus
        ' Selecting the whole text on focus lets typing replace the current city instead of
        ' appending to it.
        cmb_City.SelectAll()
    End Sub

    Private Sub cmb_State_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmb_State.SelectedIndexChanged
        ' Also runs when LoadOtherInfo sets SelectedIndex = 0. It casts the selected item to
        ' ItemData3 and keeps its Ky as the state code passed to SaveCompanyInfo.
        Dim itmData3 As ItemData3 = CType(Me.cmb_State.Items(Me.cmb_State.SelectedIndex), ItemData3)
        _StateKode = itmData3.Ky
    End Sub

    Private Sub btn_Addnew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_Addnew.Click
        ' The validators are called directly with no event args so ErrProvdr holds an error state
        ' for every field, even ones never focused. The chain below then reports only the first
        ' field in this order that has an error.
        txtCoName_Validating(txtCoName, Nothing)
        txtShop_Validating(txtShop, Nothing)
        txtRoadStret_Validating(txtRoadStret, Nothing)
        txtOthers_Validating(txtOthers, Nothing)
        cmb_City_Validating(cmb_City, Nothing)
        txtShtName_Validating(txtShtName, Nothing)
        txtTAN_Validating(txtTAN, Nothing)
        txtPAN_Validating(txtPAN, Nothing)
        txtAutPern_Validating(txtAutPern, Nothing)
        txtDesignation_Validating(txtDesignation, Nothing)
        txtPhone_Validating(txtPhone, Nothing)

        If ErrProvdr.GetError(txtCoName).ToString <> "" Then
            MessageBox.Show("Provide correct information before Save/Update.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf ErrProvdr.GetError(txtShop).ToString <> "" Then
            MessageBox.Show("Provide correct information before Save/Update.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf ErrProvdr.GetError(txtRoadStret).ToString <> "" Then
            MessageBox.Show("Provide correct information before Save/Update.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf ErrProvdr.GetError(txtOthers).ToString <> "" Then
            MessageBox.Show("Provide correct information before Save/Update.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf ErrProvdr.GetError(cmb_City).ToString <> "" Then
            MessageBox.Show("Provide correct information before Save/Update.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf ErrProvdr.GetError(txtShtName).ToString <> "" Then
            MessageBox.Show("Provide correct information before Save/Update.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf ErrProvdr.GetError(txtTAN).ToString <> "" OrElse ErrProvdr.GetError(txtPAN).ToString <> "" Then
            MessageBox.Show("Provide correct information before Save/Update.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf ErrProvdr.GetError(txtAutPern).ToString <> "" Then
            MessageBox.Show("Provide correct information before Save/Update.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf ErrProvdr.GetError(txtDesignation).ToString <> "" Then
            MessageBox.Show("Provide correct information before Save/Update.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf ErrProvdr.GetError(txtPhone).ToString <> "" Then
            MessageBox.Show("Provide correct information before Save/Update.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ' ValidatePeriod shows its own message and sets focus, so nothing more is needed here
            ' when it fails.
            If ValidatePeriod() = True Then
                Dim sSCoName As String
                ' The button stays disabled while Application.DoEvents pumps messages during the
                ' long work, so a second click cannot start another save. It is re-enabled at the
                ' end of this block.
                btn_Addnew.Enabled = False
                Cursor = Cursors.WaitCursor
                ' The button caption selects the mode: exactly "Save [Ctrl+S]" means create, and
                ' any other text means update.
                If btn_Addnew.Text = "Save [Ctrl+S]" Then
                    ' The year label is built from the chosen year, for example "2023" gives
                    ' "2023-2024" because Val("2023") + 1 is 2024.
                    sSCoName = Services.SearchCompany(txtCoName.Text, cmb_coyear.Text.ToString + "-" + (Val(cmb_coyear.Text) + 1).ToString, conn)
                    If sSCoName <> "" Then
                        Cursor = Cursors.Default
                        MessageBox.Show("Company already exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        txtCoName.Focus()
                    Else
                        LblProcess.Text = "Creating new Company. Please wait..."
                        Application.DoEvents()
                        ' msDatabaseName is overwritten with the year database name, or "" when
                        ' creation fails, and every later switch back uses it.
                        msDatabaseName = SearchAndCreateDatabase()
                        If msDatabaseName.Trim.Length > 0 Then
                            'Save after company database created
                            conn.ChangeDatabase(msDatabaseName)
                            Dim TCode As Integer
                            ' City and company type are saved first because their returned codes
                            ' feed SaveCompanyInfo.
                            TCode = SaveTownCityInfo(msDatabaseName)
                            Dim CoCode As Integer
                            CoCode = SaveCompanyType(msDatabaseName)


                            'GetCompanyNatureCode
                            Dim CoNature As Integer
                            CoNature = Services.GetCompanyNatureCode(cmb_CoNature.Text, conn)

                            Dim CoID As Integer
                            CoID = CInt(txtCoName.Tag)
                            CoID = SaveCompanyInfo(TCode, CoCode, CoNature, _StateKode, CoID)
                            ' SaveInDefaultDatabase leaves conn on the year database when it
                            ' finishes, which the code below relies on.
                            SaveInDefaultDatabase(msDatabaseName, CoID)

                            LblProcess.Text = ""
                            Application.DoEvents()

                            If CoID <> 0 Then
                                ' The new company's year is the one chosen here, as registered in existedcompanyinfo.
                                _AcYear = cmb_coyear.Text & "-" & (Val(cmb_coyear.Text) + 1).ToString
                                ' sCoNature packs nature, company name, year and an empty fourth
                                ' field separated by semicolons, for example
                                ' "nature;name;2023-2024;".
                                sCoNature = cmb_CoNature.Text & ";" & txtCoName.Text & ";" & _AcYear & ";" & ""
                                conn.ChangeDatabase(msDatabaseName)

                                MessageBox.Show("Company has been Saved succcessfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                conn.ChangeDatabase(Services.GetDBPrefix & "defaultsas")
                            End If
                            Cursor = Cursors.Default
                            ' The form closes even when CoID is 0, in which case no success
                            ' message is shown.
                            Me.Close()
                        Else
                            Cursor = Cursors.Default
                            MessageBox.Show("Could not create database.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Me.Close()
                        End If
                    End If
                Else
                    'UPDATE
                    LblProcess.Text = "Updating Company. Please wait..."
                    Application.DoEvents()
                    ' The update path also goes through SearchAndCreateDatabase, so a missing year
                    ' database is created before the update is saved.
                    Dim strDatabaseName = SearchAndCreateDatabase()
                    If strDatabaseName.Trim.Length > 0 Then
                        'Save after company database created
                        conn.ChangeDatabase(strDatabaseName)
                        _WebServices = New GARRETRA.License.WebServices(msDatabaseName)
                        Dim TCode As Integer
                        TCode = SaveTownCityInfo(strDatabaseName)
                        Dim CoCode As Integer
                        CoCode = SaveCompanyType(strDatabaseName)

                        Dim CoNature As Integer
                        CoNature = Services.GetCompanyNatureCode(cmb_CoNature.Text, conn)

                        Dim CoID As Integer
                        CoID = CInt(txtCoName.Tag)
                        CoID = SaveCompanyInfo(TCode, CoCode, CoNature, _StateKode, CoID)
                        SaveInDefaultDatabase(strDatabaseName, CoID)

                        LblProcess.Text = ""
                        Application.DoEvents()

                        If CoID <> 0 Then
                            ' The client register call is made only when this company holds the
                            ' lowest id in companymaster.
                            If IsThisFirstCompany(CoID) = True Then
                                _WebServices.UpdateClientRegister()
                            End If

                            MessageBox.Show("Company has been updated succcessfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ' The fourth field of sCoNature carries the form's Tag when one was
                            ' set, and is left empty otherwise.
                            If Me.Tag = "" Then
                                sCoNature = cmb_CoNature.Text & ";" & txtCoName.Text & ";" & _AcYear & ";" & ""
                            Else
                                sCoNature = cmb_CoNature.Text & ";" & txtCoName.Text & ";" & _AcYear & ";" & Me.Tag
                            End If
                        End If
                    Else
                        ' On failure the error is reported and the form still closes below.
                        Exceptions("Connection Failure. Could not Update the Company.", "UpdateCompany#" & strDatabaseName)
                    End If
                    Cursor = Cursors.Default
                    Me.Close()
                End If
                btn_Addnew.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the lowest trnasid in companymaster of the database conn currently points at and
    ''' compares it with coid. For example, with ids 1, 4 and 7, coid 1 gives True. An empty table
    ''' or any error gives False.
    ''' </summary>
    Private Function IsThisFirstCompany(ByVal coid As Integer) As Boolean
        Dim _ReturnValue As Boolean = False
        Dim strSQL As String = ""
        Dim dt As New DataTable
        Try
            strSQL = "select trnasid from companymaster order by trnasid limit 1;"
            dt = Services.ExecuteQuery(strSQL, conn).Tables(0)
            If dt.Rows.Count > 0 Then
                If Val(dt.Rows(0).Item("trnasid")) = coid Then
                    _ReturnValue = True
                End If
            End If
        Catch ex As Exception
            _ReturnValue = False
            Exceptions(ex.Message, "IsThisFirstCompany")
        Finally
            dt.Dispose()
        End Try
        Return _ReturnValue
    End Function

    Private Function ValidatePeriod() As Boolean
        Dim bReturnValue As Boolean = False
        Try
            ' IsDate uses the current culture, and the method only checks that each text parses as
            ' a date. It returns True without comparing the two dates.
            If IsDate(txt_frm_dt.Text) = False Then
                MessageBox.Show("Invalid period From date or date format.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_frm_dt.Focus()
            ElseIf IsDate(txt_to_dt.Text) = False Then
                MessageBox.Show("Invalid period To date or date format.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txt_to_dt.Focus()
            Else
                bReturnValue = True

            End If
        Catch ex As Exception
            bReturnValue = False
            Exceptions(ex.Message, "ValidatePeriod")
        End Try
        Return bReturnValue
    End Function

    Private Sub SaveInDefaultDatabase(ByVal DatabaseName As String, ByVal CoID As Integer)
        Dim bReturnValue As Boolean = False
        Dim pID As Integer = 0
        Dim dbPrefix As String = Services.GetDBPrefix
        Dim dbname As String = ""
        Try
            conn.ChangeDatabase(dbPrefix & "defaultsas")
            ' Registration happens only when txtShtName.Tag is 0, and Val also gives 0 for empty
            ' or non-numeric tags.
            If Val(txtShtName.Tag) = 0 Then
                ' Looks for an existing registration of the same year database and CoID, for
                ' example DatabaseNme='garretra20232024' for 2023. A match is deleted and its
                ' TrnasID is reused below, so the entry keeps its id.
                pID = Services.EntryExist("existedcompanyinfo", "DatabaseNme='garretra" & MySqlHelper.EscapeString(cmb_coyear.Text) & (Val(cmb_coyear.Text) + 1).ToString & "' AND CoID=" & CoID, conn, False)
                If pID > 0 Then
                    Services.ExecuteQuery("DELETE FROM existedcompanyinfo WHERE TrnasID=" & pID, True, conn)
                End If

                If dbPrefix.Trim.Length > 0 Then
                    ' Only a leading prefix is removed. So "<prefix>garretra20232024" is stored as
                    ' "garretra20232024", matching the unprefixed name searched for above.
                    dbname = DatabaseName.Trim
                    If dbname.StartsWith(dbPrefix.Trim, StringComparison.Ordinal) Then dbname = dbname.Substring(dbPrefix.Trim.Length).Trim
                Else
                    dbname = DatabaseName.Trim
                End If

                ' The insert goes through the Insert_ExistedCompanies stored procedure. Name and
                ' short name are stored upper-cased, and the year is stored in the "2023-2024"
                ' form.
                Using com As New MySqlCommand("Insert_ExistedCompanies", conn)
                    With com
                        .CommandType = CommandType.StoredProcedure
                        If pID > 0 Then
                            .Parameters.AddWithValue("pTrnasID", pID)  'Insert_ExistedCompanies
                        Else
                            ' Without an earlier entry, the id comes from Services.GetMaxNo over
                            ' existedcompanyinfo.TrnasID.
                            .Parameters.AddWithValue("pTrnasID", Services.GetMaxNo("existedcompanyinfo", "TrnasID", "", conn))  'Insert_ExistedCompanies
                        End If
                        .Parameters.AddWithValue("pCoName", IIf(IsDBNull(txtCoName.Text), "", txtCoName.Text.ToUpper))
                        .Parameters.AddWithValue("pCoShtName", IIf(IsDBNull(txtShtName.Text), "", txtShtName.Text.ToUpper))
                        .Parameters.AddWithValue("pCoID", CoID)
                        .Parameters.AddWithValue("pCoAYear", cmb_coyear.Text & "-" & (Val(cmb_coyear.Text) + 1).ToString)
                        .Parameters.AddWithValue("pDatabaseNme", dbname)
                        .Parameters.AddWithValue("pPANNo", txtPAN.Text)
                        .Parameters.AddWithValue("pCompanyNature", cmb_CoNature.Text)
                        .ExecuteNonQuery()
                        bReturnValue = True
                    End With
                End Using
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "SaveInDefaultDatabase")
        Finally
            ' conn always ends on the year database passed in, even after an error, because that
            ' is where the caller continues.
            conn.ChangeDatabase(DatabaseName)
        End Try

    End Sub

    ''' <summary>
    ''' Returns the year database name when it already exists or was just created, and "" otherwise.
    ''' Year text that is not plain digits returns "" at once, because NumberStyles.None rejects
    ''' signs, spaces and separators.
    ''' </summary>
    Private Function SearchAndCreateDatabase() As String
        Dim s_Dbname As String = ""
        Dim nYear As Integer
        If Not Integer.TryParse(cmb_coyear.Text, Globalization.NumberStyles.None, Globalization.CultureInfo.InvariantCulture, nYear) Then
            Return s_Dbname
        End If
        Dim api_manage As New sysmanage.APIImplements
        ' The path returned by GetShortPathName is used both to locate table.bat and the mysql
        ' client and to pass the table.sql path as an argument.
        Dim ProgramPath As String = api_manage.GetShortPathName(My.Application.Info.DirectoryPath, sysmanage.APIImplements.DirectoryPathLength.F_256)
        ' The year database is named prefix + "garretra" + year + next year, so 2023 gives
        ' "garretra20232024" after the prefix.
        Dim Dbname As String = Services.GetDBPrefix & "garretra" & cmb_coyear.Text & (Val(cmb_coyear.Text) + 1).ToString
        ' The lookup runs from information_schema, and conn is left there, so callers switch to
        ' the returned database themselves.
        conn.ChangeDatabase("information_schema")
        s_Dbname = Services.SearchDatabaseInSchema(Dbname, conn)
        If s_Dbname.Length = 0 Then
            ' Only a database not found in the schema is created, so an existing year database is
            ' reused untouched.
            If Services.CreateDatabase(Dbname) = True Then
                Application.DoEvents()
                ' The batch file receives the mysql client path, server, port, user, database name
                ' and table.sql path as one argument string.
                Dim str As String = ProgramPath & "\mysql\bin\mysql " & Services.GetServer & " " & Services.GetPort & " " & Services.GetUser & " " & Dbname & " " & ProgramPath & "\table.sql"
                Dim _Process As New Process()
                Dim _StartInfo As New ProcessStartInfo(ProgramPath & "\table.bat", str)
                Try
                    _StartInfo.UseShellExecute = False
                    ' The password reaches mysql through MYSQL_PWD, not the argument line.
                    _StartInfo.EnvironmentVariables("MYSQL_PWD") = Services.Password
                    _StartInfo.CreateNoWindow = True
                    _StartInfo.WindowStyle = ProcessWindowStyle.Hidden
                    _Process.StartInfo = _StartInfo
                    _Process.Start()
                    ' WaitForExit blocks until the table script finishes, and the name is then
                    ' returned whatever the process's exit code.
                    _Process.WaitForExit()
                    s_Dbname = Dbname
                Catch ex As System.ComponentModel.Win32Exception
                    ' Any failure to start the process returns "", but only file-not-found and
                    ' access-denied errors get a message.
                    s_Dbname = ""
                    If ex.NativeErrorCode = ERROR_FILE_NOT_FOUND Then
                        ' Display a message to the user.
                        Exceptions(ex.Message & vbCrLf & "Check the specified path.", "SearchAndCreateDatabase")
                    ElseIf ex.NativeErrorCode = ERROR_ACCESS_DENIED Then
                        ' Display a message to the user.
                        Exceptions(ex.Message & vbCrLf & "You do not have permission to acess specified file.", "SearchAndCreateDatabase")
                    End If
                Catch ex As Exception
                    s_Dbname = ""
                    Exceptions(ex.Message, "SearchAndCreateDatabase")
                Finally
                    _StartInfo = Nothing
                    _Process.Dispose()
                End Try
            Else
                ' If CreateDatabase reports failure, "" is returned and no script is run.
                s_Dbname = ""
            End If
        End If

        api_manage = Nothing
        Return s_Dbname
    End Function
End Class
