' Loads account master data from the MySQL connection into this form's browse grid, combo boxes,
' text boxes and two rate grids. GetExistedMasterData fetches one account, with its city, state
' and parent group, into the shared _dTble and shows a one-line summary of it. FillOfflineData
' later copies that same table into the edit controls after the user confirms, so it depends on
' GetExistedMasterData having run first. SetBrowseData binds the whole account list to the browse
' grid and styles its columns. LoadPackingRates and LoadDharaRates fill two FlexGrids from
' acmst_sub, each keeping the loaded account id in its group box Tag so a repeat call for the same
' account skips the query.
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common
Imports GARRETRA.Listers

Partial Public Class xtraMaster
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Created lazily on the first SetBrowseData call and then reused for every column header on
    ''' later calls, so only one bold 9-point font is ever built per form instance.
    ''' </summary>
    Private _headerFont As Font

    ''' <summary>
    ''' The id is concatenated straight into the SQL text. The rows end up in _dTble, which
    ''' FillOfflineData reads later.
    ''' </summary>
    Private Sub GetExistedMasterData(id As Int32)
        Dim querystring, stringbuilder As String
        querystring = ""
        stringbuilder = ""

        Try

            ' Emptying the table first means that if the query below throws, FillOfflineData finds
            ' no rows rather than data left over from an earlier account.
            _dTble.Reset()
            _dTble.Columns.Clear()
            _dTble.Rows.Clear()

            ' Left joins keep the account even when its city, state or parent group is missing.
            ' The ifnull fallbacks then supply the account's own city text, a single space for the
            ' state, and the account itself as its own group.
            querystring = "select " &
                          "accountmaster.acexiseno as gstin, " &
                          "accountmaster.acname as party, " &
                          "ifnull(pg.acname,accountmaster.acname) as partygrp, " &
                          "accountmaster.acflatno as add1, " &
                          "accountmaster.acstreetrd as add2, " &
                          "accountmaster.acothers as add3, " &
                          "accountmaster.district as partydisct, " &
                          "ifnull(citymaster.cityname,accountmaster.cityname) as partycity, " &
                          "upper(ifnull(statemaster.stname,space(1))) as partystate, " &
                          "accountmaster.acpin as patypin, " &
                          "accountmaster.acperson as partyperson, " &
                          "accountmaster.mobile as partymob, " &
                          "accountmaster.aadhaar as partyadhar, " &
                          "accountmaster.acphone as partyph, " &
                          "accountmaster.acemail as partyemail, " &
                          "accountmaster.acpan as partypan, " &
                          "ifnull(pg.trnasid,accountmaster.trnasid) as partygrpid, " &
                          "accountmaster.actan as partytan " &
                          "from accountmaster " &
                          "left join citymaster on (accountmaster.citycode=citymaster.trnasid) " &
                          "left join statemaster on (accountmaster.acstate=statemaster.trnasid) " &
                          "left join accountmaster pg on (accountmaster.acgrpid=pg.trnasid) " &
                          "where (accountmaster.trnasid=" & id & ");"

            _dTble = _COMN.GetData(querystring, _CONN, False)

            For Each dRow As DataRow In _dTble.Rows
                ' Builds a summary such as "PARTY A | CITY X | STATE Y". The city part is dropped
                ' when the city is blank, giving "PARTY A | STATE Y", but the state separator is
                ' always added.
                stringbuilder = dRow("party")
                If dRow("partycity").ToString.Trim.Length > 0 Then
                    stringbuilder &= " | " & dRow("partycity")
                End If
                stringbuilder &= " | " & dRow("partystate")
                ShowWebResponseText(stringbuilder, False)
            Next

        Catch ex As Exception
            XtraMessageBox.Show("[GetExistedMasterData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Delegates entirely to the shared helper, passing the edit mode, current code, group header
    ''' Tag, trimmed account name and code Tag, so the result depends on the form's current state at
    ''' call time.
    ''' </summary>
    Private Function GenerateAccountCode() As String
        Return _COMN.GenerateAccountCode(_EDITMODE, TXT_ACCODE.Text, LBL_ACGRP_HEAD.Tag, TXT_ACCOUNT.Text.Trim, 7, TXT_ACCODE.Tag, _CONN)
    End Function

    Private Sub SetBrowseData()
        Dim querystring As String
        querystring = ""

        Try
            Me.Cursor = Cursors.WaitCursor

            querystring = "select " &
                          "accountmaster.acexiseno as gstin, " &
                          "accountmaster.acname as party, " &
                          "ifnull(citymaster.cityname,accountmaster.cityname) as partycity, " &
                          "upper(ifnull(acgroupmaster.acgpname,'GROUP NOT FOUND')) as partyacgrp, " &
                          "accountmaster.acflatno as add1, " &
                          "accountmaster.acstreetrd as add2, " &
                          "accountmaster.acothers as add3, " &
                          "accountmaster.trnasid as id, " &
                          "accountmaster.acperson as legl_name, " &
                          "accountmaster.ac_tr_type " &
                          "from accountmaster " &
                          "left join citymaster on (accountmaster.citycode=citymaster.trnasid) " &
                          "left join acgroupmaster on (accountmaster.actypegrpid=acgroupmaster.trnasid) " &
                          "order by accountmaster.acname;"

            With GRD_CTRL
                ' Clearing DataSource before rebinding makes the grid drop its old column set, so
                ' ForceInitialize below rebuilds columns from the new table before they are
                ' styled.
                .DataSource = Nothing
                .DataSource = _COMN.GetData(querystring, _CONN, False)
                .ForceInitialize()
            End With

            With GRD_VIEW
                ' Focus goes to the auto-filter row on the party column, so typing straight away
                ' filters the list by account name.
                .FocusedRowHandle = GridControl.AutoFilterRowHandle
                .FocusedColumn = .Columns("party")

                For Each gcol As GridColumn In .Columns
                    If _headerFont Is Nothing Then _headerFont = New Font(Me.Font.FontFamily, 9, FontStyle.Bold, GraphicsUnit.Point)
                    gcol.AppearanceHeader.Font = _headerFont
                    gcol.AppearanceHeader.TextOptions.HAlignment = HorzAlignment.Center
                    Select Case gcol.FieldName.ToLower
                        Case "gstin"
                            gcol.Caption = "GSTIN"
                            gcol.Width = 120
                        Case "party"
                            gcol.Caption = "ACCOUNT"
                            gcol.Width = 270
                        Case "add1"
                            gcol.Caption = "BUILDING"
                            gcol.Width = 160
                        Case "add2"
                            gcol.Caption = "STREET"
                            gcol.Width = 160
                        Case "add3"
                            gcol.Caption = "LOCATION"
                            gcol.Width = 160
                        Case "partycity"
                            gcol.Width = 140
                            gcol.Caption = "CITY"
                        Case "partyacgrp"
                            gcol.Caption = "A/C GROUP"
                            gcol.Width = 140
                        ' Columns such as id, legl_name and ac_tr_type stay in the bound data but
                        ' are hidden from view.
                        Case Else
                            gcol.Visible = False
                    End Select
                Next
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetBrowseData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs even when the query or binding fails, so the wait cursor is never left showing.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing unless the user answers Yes. With an empty _dTble no control changes. If the
    ''' table held several rows, the last row's values would be the ones left in the controls.
    ''' </summary>
    Private Sub FillOfflineData()
        Try
            If XtraMessageBox.Show("Are you sure you want to fill-up with offline data?",
                                    My.Application.Info.Title,
                                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then

                For Each dRow As DataRow In _dTble.Rows
                    TXT_GSTIN.Text = dRow("gstin").ToString
                    TXT_ACCOUNT.Text = dRow("party")
                    TXT_PARTYGRP.Text = dRow("partygrp")
                    ' Val turns the group id into a number. The join's ifnull means an account
                    ' with no parent group gets its own id here.
                    TXT_PARTYGRP.Tag = Val(dRow("partygrpid"))
                    CMB_BUILDG.Text = dRow("add1").ToString.Trim
                    CMB_STREET.Text = dRow("add2").ToString.Trim
                    CMB_LOCA.Text = dRow("add3").ToString.Trim
                    CMB_DISTRCT.Text = dRow("partydisct").ToString.Trim
                    CMB_CITY.Text = dRow("partycity").ToString.Trim
                    TXT_PINCD.Text = dRow("patypin").ToString.Trim
                    TXT_OWNER.Text = dRow("partyperson").ToString.Trim
                    CMB_STATE.Text = dRow("partystate").ToString.Trim
                    TXT_MOBILE.Text = dRow("partymob").ToString.Trim
                    TXT_PHONE.Text = dRow("partyph").ToString.Trim
                    TXT_ADHAR.Text = dRow("partyadhar").ToString.Trim
                    TXT_EMAIL.Text = dRow("partyemail").ToString.Trim
                    ' An existing PAN is kept as stored; only a blank PAN is derived from the
                    ' GSTIN.
                    TXT_PAN.Text = ExtractPANFromGSTIN(dRow("gstin").ToString, dRow("partypan").ToString)
                    TXT_TAN.Text = dRow("partytan").ToString.Trim
                    ' The close button is relabelled only when at least one row has been copied
                    ' into the form.
                    BTN_CLOSE.Text = "Cancel [F9]"
                Next
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[FillOfflineData]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The stored PAN wins, returned as-is and untrimmed. Otherwise a trimmed 15-character GSTIN
    ''' yields characters 3 to 12; for example, "27ABCDE1234F1Z5" gives "ABCDE1234F". Any other
    ''' length returns an empty string.
    ''' </summary>
    Private Function ExtractPANFromGSTIN(gstin As String, pan As String) As String
        ExtractPANFromGSTIN = ""

        Try
            If pan.Trim.Length > 0 Then
                ExtractPANFromGSTIN = pan
            ElseIf gstin.Trim.Length = 15 Then
                ExtractPANFromGSTIN = gstin.Trim.Substring(2, 10)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[ExtractPANFromGSTIN]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Each group-by query returns the distinct existing values of one column in sorted order, so
    ''' each combo offers the values already used on accounts. A failure in one query stops the
    ''' combos after it from being filled.
    ''' </summary>
    Private Sub LoadDistinctColumnList()
        Dim stringbuilder As String
        stringbuilder = ""

        Try
            stringbuilder = "select district from accountmaster group by district order by district;"
            _CTRLBIND.FillComboBoxEdit(_COMN.GetData(stringbuilder, _CONN, False), CMB_DISTRCT, "district", False)

            stringbuilder = "select doc_by from accountmaster group by doc_by order by doc_by;"
            _CTRLBIND.FillComboBoxEdit(_COMN.GetData(stringbuilder, _CONN, False), CMB_DOC_BY, "doc_by", False)

            stringbuilder = "select courier from accountmaster group by courier order by courier;"
            _CTRLBIND.FillComboBoxEdit(_COMN.GetData(stringbuilder, _CONN, False), CMB_COURIER, "courier", False)

        Catch ex As Exception
            XtraMessageBox.Show("[LoadDistinctColumnList]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Skips the query when GBOX_PCK_PERC.Tag already holds this account id, so repeated calls for
    ''' the same account keep whatever the user has changed in the grid.
    ''' </summary>
    Private Sub LoadPackingRates(accountMasterid As Int32)
        Dim querystring As String
        querystring = ""

        Dim packingrates As DataTable
        packingrates = New DataTable

        Dim rowindex As Int32
        rowindex = 0

        Try

            ' Tag is an Object, so this comparison is late-bound against the integer id.
            If GBOX_PCK_PERC.Tag <> accountMasterid Then
                querystring = "select pdefa,prate from acmst_sub where acid=" & accountMasterid & ";"

                packingrates = _COMN.GetData(querystring, _CONN, False)

                With FLX_PCK_PERC
                    .BeginUpdate()
                    Try

                    ' Clears cell contents from row 1 (below the header row) and from the sel
                    ' column to the last column, so rates from a previous account cannot linger in
                    ' rows the new account does not fill.
                    .Clear(C1.Win.C1FlexGrid.ClearFlags.Content, 1, _grdcolsubs.sel, .Rows.Count - 1, .Cols.Count - 1)

                    ' Only positive rates take a row, and rowindex advances only for those. Stored
                    ' rates 5, 0 and 8 therefore land in grid rows 1 and 2 with no gap. More
                    ' positive rates than the grid has rows makes the Item assignment throw.
                    For Each dRow As DataRow In packingrates.Rows
                        If Val(dRow("prate")) > 0 Then
                            rowindex += 1
                            .Item(rowindex, _grdcolsubs.rate) = Val(dRow("prate"))

                            ' A pdefa of exactly 1 checks the row's sel cell; any other value
                            ' leaves it unchecked.
                            If Val(dRow("pdefa")) = 1 Then
                                .SetCellCheck(rowindex, _grdcolsubs.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                            Else
                                .SetCellCheck(rowindex, _grdcolsubs.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            End If
                        End If
                    Next

                    ' The Tag is set only after every row is written. After an exception it keeps
                    ' the old id, so the next call for this account queries again.
                    GBOX_PCK_PERC.Tag = accountMasterid
                    Finally
                        ' EndUpdate runs in Finally so the grid resumes redrawing even when
                        ' filling fails partway.
                        .EndUpdate()
                    End Try
                End With
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[LoadPackingRates]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(packingrates) = False Then packingrates.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as LoadPackingRates, but reads the ddefa and drate columns of the same
    ''' acmst_sub rows into FLX_DHARA and caches the account id in GBOX_DHARA.Tag.
    ''' </summary>
    Private Sub LoadDharaRates(accountMasterid As Int32)
        Dim querystring As String
        querystring = ""

        Dim dhararates As DataTable
        dhararates = New DataTable

        Dim rowindex As Int32
        rowindex = 0

        Try

            If GBOX_DHARA.Tag <> accountMasterid Then
                querystring = "select ddefa,drate from acmst_sub where acid=" & accountMasterid & ";"

                dhararates = _COMN.GetData(querystring, _CONN, False)

                With FLX_DHARA
                    .BeginUpdate()
                    Try

                    .Clear(C1.Win.C1FlexGrid.ClearFlags.Content, 1, _grdcolsubs.sel, .Rows.Count - 1, .Cols.Count - 1)

                    For Each dRow As DataRow In dhararates.Rows
                        ' As with packing rates, zero or negative drate values are skipped and the
                        ' remaining rates are packed into consecutive rows starting at 1.
                        If Val(dRow("drate")) > 0 Then
                            rowindex += 1
                            .Item(rowindex, _grdcolsubs.rate) = Val(dRow("drate"))

                            If Val(dRow("ddefa")) = 1 Then
                                .SetCellCheck(rowindex, _grdcolsubs.sel, C1.Win.C1FlexGrid.CheckEnum.Checked)
                            Else
                                .SetCellCheck(rowindex, _grdcolsubs.sel, C1.Win.C1FlexGrid.CheckEnum.Unchecked)
                            End If
                        End If
                    Next

                    ' Updated only after a complete fill, so a failed load for this account is
                    ' retried on the next call.
                    GBOX_DHARA.Tag = accountMasterid
                    Finally
                        .EndUpdate()
                    End Try
                End With
            End If

        Catch ex As Exception
            XtraMessageBox.Show("[LoadDharaRates]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dhararates) = False Then dhararates.Dispose()
        End Try
    End Sub

End Class
