' Ledger form helpers that build parameterised MySQL queries for account groups, opening balances
' and party lists, and pass the results on through control Tags or data tables.
' AddInListParameters turns a comma-separated id string into bound parameters for the IN lists
' that the other queries use. GetPartyGroups and GetAccountGroups each put a comma-separated
' account id list in cmb_acc.Tag. GetOpeningBalance appends summed balances before the entered
' start date to DTBLE_OPENING. GetUniqueIDs returns one summary row per party that has movement.
' Query errors are caught and reported through Exceptions.
Imports MySql.Data.MySqlClient

Partial Public Class ledgerform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows a warning box with the failing routine's label and the exception text; callers use it
    ''' instead of rethrowing, so work continues after it.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbNewLine & _
                        "Please contact the Software Vendor to inform about this exception." & vbNewLine & _
                        "Sorry for the inconvenience." & vbNewLine & vbNewLine & _
                        "Exception Description: [ " & ErrGeneratedIN & " ]" & vbNewLine & _
                        ErrMsg, My.Application.Info.Title, _
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Sub
    Private Function AddInListParameters(ByVal cmd As MySqlCommand, ByVal prefix As String, ByVal values As String) As String
        Dim _NAMES As New List(Of String)
        If values IsNot Nothing Then
            For Each _VALUE As String In values.Split(","c)
                Dim _ITEM As String = _VALUE.Trim(" "c, "'"c)
                If _ITEM.Length > 0 Then
                    ' The running count keeps names unique within one prefix, so callers give each
                    ' list a different prefix ("ac", "co") on the same command.
                    Dim _NAME As String = "@" & prefix & _NAMES.Count
                    cmd.Parameters.AddWithValue(_NAME, _ITEM)
                    _NAMES.Add(_NAME)
                End If
            Next
        End If
        Return String.Join(",", _NAMES)
    End Function
    Private Sub GetPartyGroups(ByVal acids As String)
        Dim _QRY As String = ""
        Dim _TABLE As New DataTable
        Dim _COMM_ACIDS As String = ""
        Try
            Using sda As New MySqlDataAdapter("", CONN)
                ' The self-join on AcGrpID returns every account in the same group as each given
                ' account, so an id can repeat when two given accounts share a group.
                _QRY = "SELECT GROUPS.TrnasID AS GRP_ID " & _
                       "FROM `accountmaster` " & _
                       "INNER JOIN `accountmaster` GROUPS ON (`accountmaster`.AcGrpID = GROUPS.AcGrpID) " & _
                       IIf(acids.Trim.Length = 0, "", "WHERE (`accountmaster`.TrnasID IN (" & AddInListParameters(sda.SelectCommand, "ac", acids) & "))") & ";"
                sda.SelectCommand.CommandText = _QRY

                sda.Fill(_TABLE)

                If _TABLE.Rows.Count > 0 Then
                    For Each _ROW As DataRow In _TABLE.Rows
                        _COMM_ACIDS = _COMM_ACIDS & _ROW("GRP_ID").ToString & ","
                    Next
                    ' This drops the trailing comma, so "5,9," becomes "5,9".
                    If _COMM_ACIDS.Contains(",") Then
                        _COMM_ACIDS = Mid(_COMM_ACIDS, 1, _COMM_ACIDS.Length - 1)
                    End If
                    cmb_acc.Tag = _COMM_ACIDS
                Else
                    ' If no group members are found, the ids that were passed in are kept as the
                    ' filter.
                    cmb_acc.Tag = acids
                End If

            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "GetPartyGroups")

        Finally
            _TABLE.Dispose()

        End Try

    End Sub
    ''' <summary>
    ''' Collects every account whose AcTypeGrpID equals the id in cmbACGroup.Tag, for later
    ''' filtering through cmb_acc.Tag.
    ''' </summary>
    Private Sub GetAccountGroups()
        Dim _QRY As String = ""
        Dim _TABLE As New DataTable
        Dim _COMM_ACIDS As String = ""
        Try
            _QRY = "select accountmaster.`TrnasID` from accountmaster where accountmaster.`AcTypeGrpID`=@grp;"

            Using sda As New MySqlDataAdapter(_QRY, CONN)
                sda.SelectCommand.Parameters.AddWithValue("@grp", cmbACGroup.Tag)
                sda.Fill(_TABLE)

                If _TABLE.Rows.Count > 0 Then
                    For Each _ROW As DataRow In _TABLE.Rows
                        _COMM_ACIDS = _COMM_ACIDS & _ROW("TrnasID").ToString & ","
                    Next
                    If _COMM_ACIDS.Contains(",") Then
                        _COMM_ACIDS = Mid(_COMM_ACIDS, 1, _COMM_ACIDS.Length - 1)
                    End If
                    cmb_acc.Tag = _COMM_ACIDS
                Else
                    ' A group with no accounts gives the id 0, which no account has, so no ledger
                    ' loads (an empty Tag would load every account).
                    cmb_acc.Tag = "0"
                End If

            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "GetAccountGroups")

        Finally
            _TABLE.Dispose()

        End Try

    End Sub
    Private Sub GetOpeningBalance(ByVal acids As String, ByVal pcompanyids As String)
        Dim _QRY As String = ""
        Dim _TO_DATE As Date
        Dim _DATE_DIFF As Integer
        Dim _ACCONT_RANGE As Integer
        Dim _TALLY_CLAUSE As String = ""
        Dim _CONSI_CO_OPE As Boolean = False
        ' This runs outside the Try block, so a failure while reading the period start is not
        ' reported through Exceptions.
        FROM_DATE = validator.GetCompanyPediodStart(COMPANY_ID, CONN, 0, "")

        Dim _START_DATE As Date = FROM_DATE

        Try

            Using _getoption As New GARRETRA.Options.GetOption(PERM_COID, PERM_ACYEAR, Me.CONN, "defaultsas")
                ' When the option is "1", the GROUP BY below gives one opening row per company and
                ' account; otherwise each account's companies are merged into one row.
                _CONSI_CO_OPE = IIf(_getoption.CO_LDGR_COM_OPE_MERGE = "1", True, False)
            End Using

            'consider tallied or pending records 

            Select Case LEDGER_TYPE
                ' Any other LEDGER_TYPE adds no filter, so every record counts.
                Case LedgerTypeEnum.Tallied
                    _TALLY_CLAUSE = " AND (GARRETRA.Tallied='1') "
                Case LedgerTypeEnum.Pending
                    _TALLY_CLAUSE = " AND (GARRETRA.Tallied='0') "
                Case LedgerTypeEnum.Fixed
                    _TALLY_CLAUSE = " AND (GARRETRA.PartyStatus='1') "
            End Select

            ' If the entered start date is on or before the period start, no earlier days exist.
            ' The range is then only the period start itself, and RefAcTrnasID must equal -1.
            ' Otherwise the range runs from the period start to the day before the entered date.
            ' For example, a period start of 1 April and an entered date of 15 April sum the
            ' entries from 1 to 14 April, with RefAcTrnasID from -1 to 50000000.
            If _START_DATE >= DateTime.Parse(mtxt_frmdt.Text) Then
                _DATE_DIFF = -1
                _ACCONT_RANGE = -1
                _TO_DATE = _START_DATE
            Else
                _DATE_DIFF = -1
                _ACCONT_RANGE = 50000000
                _TO_DATE = DateAdd(DateInterval.Day, -1, DateTime.Parse(mtxt_frmdt.Text))
            End If

            Using sda As New MySqlDataAdapter("", CONN)
                ' The opening balance is debits minus credits. For example, Dr 5000 and Cr 3000
                ' give 2000. The dates are written into the SQL as yyyy/MM/dd literals, and the
                ' ids are bound through parameters.
                _QRY = "SELECT (ifnull(sum(garretra.DrAmount),0)-ifnull(sum(garretra.CrAmount),0)) AS OP_BAL," & _
                                "garretra.slips as SLIP, " & _
                                "IFNULL(accountmaster.`TrnasID`,0) AS PARTY_ID, " & _
                                "IFNULL(companymaster.CoShtName,'') AS CONAME," & _
                                "IFNULL(companymaster.CoName,'') AS COM_NAME," & _
                                "IFNULL(GARRETRA.CompanyID,0) AS CO_ID,garretra.Tallied as TICK, garretra.TrnasID AS GARRETRA_TRAND_ID,GARRETRA.BillID AS BILL_ID," & _
                                " 0 AS DAYS,0 AS ALCODE,garretra.RefAcTrnasID AS REF_ID,IFNULL(PGRP.AcName,'PARTY GROUP NOT FOUND') AS PARTY_GROUP,ACCOUNTMASTER.AADHAAR,garretra.accheck, garretra.partystatus as fixed " & _
                                "FROM GARRETRA " & _
                                "LEFT OUTER JOIN accountmaster ON (garretra.AcTrnasID = accountmaster.TrnasID) " & _
                                "LEFT JOIN accountmaster PGRP ON (accountmaster.AcGrpID = PGRP.TrnasID) " & _
                                "LEFT OUTER JOIN companymaster ON (GARRETRA.CompanyID = companymaster.TrnasID) " & _
                                "WHERE " & IIf(acids.Trim.Length = 0, "", "(garretra.AcTrnasID IN (" & AddInListParameters(sda.SelectCommand, "ac", acids) & ")) AND ") & _
                                " (garretra.CompanyID IN (" & AddInListParameters(sda.SelectCommand, "co", pcompanyids) & ")) and (companymaster.visible=1) AND (garretra.AcDate BETWEEN '" & _START_DATE.ToString("yyyy/MM/dd") & "' AND '" & _TO_DATE.ToString("yyyy/MM/dd") & "') AND " & _
                                "(garretra.RefAcTrnasID BETWEEN " & _DATE_DIFF & " AND " & _ACCONT_RANGE & ")" & _TALLY_CLAUSE & " GROUP BY " & IIf(_CONSI_CO_OPE = True, "garretra.CompanyID,garretra.AcTrnasID", "garretra.AcTrnasID") & " ORDER BY PARTY_ID;"
                sda.SelectCommand.CommandText = _QRY

                ' Fill adds rows to DTBLE_OPENING and does not clear it here, so rows from earlier
                ' calls remain unless they are cleared elsewhere.
                sda.Fill(DTBLE_OPENING)
            End Using
        Catch ex As Exception
            Exceptions(ex.Message, "GetOpeningBalance : Construction 1")
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Returns one row per party with contact details, broker and Dr−Cr balance, filtered by
    ''' company, by optional account ids and by optional tallied flag. On an error the table is
    ''' returned empty or partly filled.
    ''' </summary>
    Private Function GetUniqueIDs(ByVal acids As String, ByVal pcompanyids As String, ByVal tallied As String) As DataTable
        Dim _TABLE As New DataTable
        Dim _QRY As String = ""

        Try

            Using sda As New MySqlDataAdapter("", CONN)
                ' HAVING tests Dr+Cr rather than the balance, so an account with Dr 500 and Cr 500
                ' stays in the list with a balance of 0. Only accounts with no amounts at all are
                ' dropped.
                _QRY = "Select DISTINCT " & _
                               "IFNULL(companymaster.CoShtName,'') AS CONAME," & _
                               "IFNULL(companymaster.CoName,'') AS COM_NAME," & _
                               "IFNULL(MASTER_AC.`TrnasID`,0) AS PARTY_ID," & _
                               "IFNULL(MASTER_AC.AcName,'ACCOUNT NOT FOUND') AS PARTY_NAME, " & _
                               "TRIM(IFNULL(MASTER_AC.`AcPAN`,SPACE(1))) AS PARTY_PAN, " & _
                               "CONCAT(TRIM(IFNULL(MASTER_AC.`AcPhone`,SPACE(1))),' ',TRIM(IFNULL(MASTER_AC.`mobile`,SPACE(1)))) AS PARTY_PH, " & _
                               "TRIM(IFNULL(MASTER_AC.`remark`,SPACE(1))) AS PARTY_REM, " & _
                               "TRIM(IFNULL(BROKER_AC.`AcName`,SPACE(1))) AS PARTY_BROKER, " & _
                               "TRIM(CONCAT(IFNULL(MASTER_AC.AcFlatNo,SPACE(1)),' ',IFNULL(MASTER_AC.`AcStreetRd`,SPACE(1)),' ',IFNULL(MASTER_AC.`AcOthers`,SPACE(1)),' ',IFNULL(MASTER_AC.CITYNAME,SPACE(1)))) AS PARTY_ADDRESS, " & _
                               "(IFNULL(SUM(GARRETRA.DrAmount),0)-IFNULL(SUM(GARRETRA.CrAmount),0)) AS BALANCE,MASTER_AC.AADHAAR,garretra.accheck,garretra.partystatus as fixed " & _
                               "FROM garretra " & _
                               "LEFT JOIN companymaster ON (GARRETRA.CompanyID = companymaster.TrnasID) " & _
                               "LEFT JOIN accountmaster MASTER_AC ON (GARRETRA.`AcTrnasID` = MASTER_AC.TrnasID) " & _
                               "LEFT JOIN accountmaster BROKER_AC ON (MASTER_AC.`AcBrokerCode` = BROKER_AC.TrnasID) " & _
                               "LEFT JOIN acgroupmaster ON (acgroupmaster.`TrnasID` = MASTER_AC.`AcTypeGrpID`) " & _
                               "WHERE " & IIf(tallied.Trim.Length = 0, "", "(garretra.tallied=@tallied) and ") & _
                               " (garretra.CompanyID IN (" & AddInListParameters(sda.SelectCommand, "co", pcompanyids) & ")) " & IIf(acids.Trim.Length = 0, "", "AND (GARRETRA.`AcTrnasID` IN (" & AddInListParameters(sda.SelectCommand, "ac", acids) & "))") & _
                               "GROUP BY PARTY_ID HAVING ((SUM(GARRETRA.DrAmount)+SUM(GARRETRA.CrAmount))<>0) " & _
                               "ORDER BY acgroupmaster.`AcGpType`,acgroupmaster.`schedule`,PARTY_NAME;"
                ' The @tallied parameter is bound only when its clause was added above; the order
                ' of binding does not matter for named parameters.
                If tallied.Trim.Length > 0 Then
                    sda.SelectCommand.Parameters.AddWithValue("@tallied", tallied)
                End If
                sda.SelectCommand.CommandText = _QRY

                sda.Fill(_TABLE)
            End Using

        Catch ex As Exception
            Exceptions(ex.Message, "GetUniqueIDs")

        End Try

        Return _TABLE

    End Function

End Class
