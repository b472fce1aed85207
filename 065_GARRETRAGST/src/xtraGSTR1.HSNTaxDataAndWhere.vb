' Builds SQL filter fragments for each report sheet name and fills one row of HSN tax totals in an
' Excel sheet. ArrangeHSNTaxData gets its filter from GetWhere with HSNArrangeCall set to True, so
' the fragment leaves out its combined menu-type clause. Each of its three queries then adds its
' own range, and the row receives the first range's totals minus the other two. GetWhere reads the
' company, its period and the chosen months from form controls and the database. Every fragment
' from GetWhere and GetHaving opens with "and" or "having", so it can follow a "where (1=1)" or a
' GROUP BY clause.
Imports GARRETRA.Common
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Partial Public Class xtraGSTR1
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Writes one HSN code's net amounts into row iStartRow, in columns 4 and 6 to 10; column 5 is
    ''' not touched. xlsheetname selects the GetWhere filter. Any exception is shown in a message
    ''' box and swallowed, and because all cell writes come last, a failed query leaves the row
    ''' unwritten.
    ''' </summary>
    Private Sub ArrangeHSNTaxData(xlSheet As C1.C1Excel.XLSheet, iStartRow As Integer, xlsheetname As String, HSNCode As String)
        ' MonthValue 0 makes GetWhere take the months from CMB_MONTHS. HSNArrangeCall True drops
        ' the sheet's own menu-type OR clause, because each query below adds a narrower range;
        ' that clause would otherwise be ANDed with each range.
        Dim rqst As String = GetWhere(xlsheetname, True, 0)
        Dim sql As String = ""
        Dim dt_taxrecord As New DataTable
        ' A Nothing code becomes an empty string before escaping, so the filter becomes hsncode=''
        ' instead of failing on concatenation.
        Dim safeHSNCode As String = MySqlHelper.EscapeString(If(HSNCode, ""))
        Try
            ' Each total starts at zero, so a query that returns no rows adds nothing to the
            ' subtraction at the end.
            Dim S1_TOTVAL As Double = 0
            Dim S1_TAXABLEVALUE As Double = 0
            Dim S1_IGST As Double = 0
            Dim S1_CGST As Double = 0
            Dim S1_SGST As Double = 0
            Dim S1_CESS As Double = 0
            Dim S7_YNN_TOTVAL As Double = 0
            Dim S7_YNN_TAXABLEVALUE As Double = 0
            Dim S7_YNN_IGST As Double = 0
            Dim S7_YNN_CGST As Double = 0
            Dim S7_YNN_SGST As Double = 0
            Dim S7_YNN_CESS As Double = 0
            Dim S9_YNN_TOTVAL As Double = 0
            Dim S9_YNN_TAXABLEVALUE As Double = 0
            Dim S9_YNN_IGST As Double = 0
            Dim S9_YNN_CGST As Double = 0
            Dim S9_YNN_SGST As Double = 0
            Dim S9_YNN_CESS As Double = 0

            'sales
            sql = "select btrans.hsncode,round(sum(btrans.ACC_VALUE)+ifnull(sum(btrans.IGST_AMT),0)+ifnull(sum(btrans.CGST_AMT),0)+ifnull(sum(btrans.SGST_AMT),0)+ifnull(sum(btrans.GST_CESS),0),0) AS TOTVAL," &
                    "ifnull(sum(btrans.ACC_VALUE),0) AS TAXBLEVAL,ifnull(sum(btrans.IGST_AMT),0) as IGST,ifnull(sum(btrans.CGST_AMT),0) as CGST,ifnull(sum(btrans.SGST_AMT),0) as SGST,ifnull(sum(btrans.GST_CESS),0) AS CESS " &
                    "from billmaster left join btrans on (billmaster.TrnasID=btrans.BILLTRANSID) left join menumaster on (billmaster.menutype=menumaster.menutype) left join accountmaster party on (party.TrnasID=billmaster.AcTrnasID) where (1=1) " & rqst &
                    " and ((billmaster.MenuType between 201 and 299) or ((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='1'))) and (btrans.hsncode='" & safeHSNCode & "') group by btrans.HSNCODE;"
            ' The query filters on one hsncode and groups by hsncode, so it returns at most one
            ' row, and only row 0 is read. TOTVAL is the rounded sum of taxable value plus IGST,
            ' CGST, SGST and cess.
            dt_taxrecord = _COMON.GetData(sql, _CONN, False)
            If dt_taxrecord.Rows.Count > 0 Then
                ' Val converts each value through its text form into a Double, for example 1180.00
                ' becomes 1180.
                S1_TOTVAL = Val(dt_taxrecord.Rows(0).Item("TOTVAL"))
                S1_TAXABLEVALUE = Val(dt_taxrecord.Rows(0).Item("TAXBLEVAL"))
                S1_IGST = Val(dt_taxrecord.Rows(0).Item("IGST"))
                S1_CGST = Val(dt_taxrecord.Rows(0).Item("CGST"))
                S1_SGST = Val(dt_taxrecord.Rows(0).Item("SGST"))
                S1_CESS = Val(dt_taxrecord.Rows(0).Item("CESS"))
            End If
            ' Reset clears the table's rows and columns. The next GetData call then assigns a new
            ' table to the same variable.
            dt_taxrecord.Reset()

            ' Unlike the sales query, this one takes every bill in the 701–799 range and does not
            ' check menumaster.sw_gstr1.
            sql = "select btrans.hsncode,round(sum(btrans.ACC_VALUE)+ifnull(sum(btrans.IGST_AMT),0)+ifnull(sum(btrans.CGST_AMT),0)+ifnull(sum(btrans.SGST_AMT),0)+ifnull(sum(btrans.GST_CESS),0),0) AS TOTVAL," &
                    "ifnull(sum(btrans.ACC_VALUE),0) AS TAXBLEVAL,ifnull(sum(btrans.IGST_AMT),0) as IGST,ifnull(sum(btrans.CGST_AMT),0) as CGST,ifnull(sum(btrans.SGST_AMT),0) as SGST,ifnull(sum(btrans.GST_CESS),0) AS CESS " &
                    "from billmaster left join btrans on (billmaster.TrnasID=btrans.BILLTRANSID) left join menumaster on (billmaster.menutype=menumaster.menutype) left join accountmaster party on (party.TrnasID=billmaster.AcTrnasID) where (1=1) " & rqst &
                    " and (billmaster.MenuType between 701 and 799) and (btrans.hsncode='" & safeHSNCode & "') group by btrans.HSNCODE;"
            dt_taxrecord = _COMON.GetData(sql, _CONN, False)
            If dt_taxrecord.Rows.Count > 0 Then
                S7_YNN_TOTVAL = Val(dt_taxrecord.Rows(0).Item("TOTVAL"))
                S7_YNN_TAXABLEVALUE = Val(dt_taxrecord.Rows(0).Item("TAXBLEVAL"))
                S7_YNN_IGST = Val(dt_taxrecord.Rows(0).Item("IGST"))
                S7_YNN_CGST = Val(dt_taxrecord.Rows(0).Item("CGST"))
                S7_YNN_SGST = Val(dt_taxrecord.Rows(0).Item("SGST"))
                S7_YNN_CESS = Val(dt_taxrecord.Rows(0).Item("CESS"))
            End If
            dt_taxrecord.Reset()


            'dnote
            sql = "select btrans.hsncode,round(sum(btrans.ACC_VALUE)+ifnull(sum(btrans.IGST_AMT),0)+ifnull(sum(btrans.CGST_AMT),0)+ifnull(sum(btrans.SGST_AMT),0)+ifnull(sum(btrans.GST_CESS),0),0) AS TOTVAL," &
                    "ifnull(sum(btrans.ACC_VALUE),0) AS TAXBLEVAL,ifnull(sum(btrans.IGST_AMT),0) as IGST,ifnull(sum(btrans.CGST_AMT),0) as CGST,ifnull(sum(btrans.SGST_AMT),0) as SGST,ifnull(sum(btrans.GST_CESS),0) AS CESS " &
                    "from billmaster left join btrans on (billmaster.TrnasID=btrans.BILLTRANSID) left join menumaster on (billmaster.menutype=menumaster.menutype) left join accountmaster party on (party.TrnasID=billmaster.AcTrnasID) where (1=1) " & rqst &
                    " and ((billmaster.MenuType between 901 and 999) and (menumaster.sw_gstr1='1')) and (btrans.hsncode='" & safeHSNCode & "') group by btrans.HSNCODE;"
            dt_taxrecord = _COMON.GetData(sql, _CONN, False)
            If dt_taxrecord.Rows.Count > 0 Then
                S9_YNN_TOTVAL = Val(dt_taxrecord.Rows(0).Item("TOTVAL"))
                S9_YNN_TAXABLEVALUE = Val(dt_taxrecord.Rows(0).Item("TAXBLEVAL"))
                S9_YNN_IGST = Val(dt_taxrecord.Rows(0).Item("IGST"))
                S9_YNN_CGST = Val(dt_taxrecord.Rows(0).Item("CGST"))
                S9_YNN_SGST = Val(dt_taxrecord.Rows(0).Item("SGST"))
                S9_YNN_CESS = Val(dt_taxrecord.Rows(0).Item("CESS"))
            End If

            ' Each column is the sales total minus the 701–799 and 901–999 totals. For example,
            ' TOTVAL values of 1180, 118 and 59 give 1180 − (118 + 59) = 1003. A code found only
            ' in the deduction ranges gives a negative value.
            xlSheet(iStartRow, 4).SetValue(S1_TOTVAL - (S7_YNN_TOTVAL + S9_YNN_TOTVAL), xlStyleDouble)
            xlSheet(iStartRow, 6).SetValue(S1_TAXABLEVALUE - (S7_YNN_TAXABLEVALUE + S9_YNN_TAXABLEVALUE), xlStyleDouble)
            xlSheet(iStartRow, 7).SetValue(S1_IGST - (S7_YNN_IGST + S9_YNN_IGST), xlStyleDouble)
            xlSheet(iStartRow, 8).SetValue(S1_CGST - (S7_YNN_CGST + S9_YNN_CGST), xlStyleDouble)
            xlSheet(iStartRow, 9).SetValue(S1_SGST - (S7_YNN_SGST + S9_YNN_SGST), xlStyleDouble)
            xlSheet(iStartRow, 10).SetValue(S1_CESS - (S7_YNN_CESS + S9_YNN_CESS), xlStyleDouble)
        Catch ex As Exception
            XtraMessageBox.Show("[ArrangeHSNTaxData]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Only the table held last is disposed here; the earlier ones were only reset.
            If IsNothing(dt_taxrecord) = False Then dt_taxrecord.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns an AND-chained WHERE fragment for the given sheet name, or an empty string for an
    ''' unknown name. Each fragment names tables such as billmaster, accountmaster, party, co_state,
    ''' statemaster, menumaster, btrans or addless_master, so the query it is appended to must join
    ''' tables under those names. The lookups before Try are not caught here, so their failures
    ''' reach the caller.
    ''' </summary>
    Private Function GetWhere(sheetname As String, Optional HSNArrangeCall As Boolean = False, Optional MonthValue As Integer = 0) As String
        Dim xret As String = ""
        Dim _CO As Integer = _COMON.GetCompanyID(CMB_COMPANY.Text, _CONN, "")
        Dim datestart As Date = _VALIDATOR.GetCompanyPediodStart(_CO, _CONN, 0, "")
        Dim dateend As Date = _VALIDATOR.GetCompanyPediodEnd(_CO, _CONN, 0, "")
        Dim partystate As String = _COMON.GetStateCode(_CO, Common.comfunc.STATECODEENUM.COMPANY, _CONN)
        Try

            ' The match ignores case. Names such as "B2B,SEZ,DE" and "HSN(B2B)" are matched as
            ' literal strings, commas and parentheses included.
            Select Case sheetname.ToUpper
                Case "B2B,SEZ,DE"
                    ' The company id is an Integer, so it goes into the IN list as a bare number.
                    xret &= " and (billmaster.coid in (" & _CO & ")) "
                    ' With MonthValue 0, CMB_MONTHS.EditValue is placed into the IN list as it
                    ' stands, for example "4,5,6". Otherwise only that one month is used. The
                    ' period range on the next lines keeps a month number from matching the same
                    ' month in other years.
                    If MonthValue = 0 Then
                        xret &= " and (month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ")) "
                    Else
                        xret &= " and (month(billmaster.billdate) in (" & MonthValue & ")) "
                    End If

                    xret &= " and (billmaster.billdate between '" & datestart.ToString("yyyy/MM/dd") & "' and '" & dateend.ToString("yyyy/MM/dd") & "') "
                    xret &= " and (billmaster.MenuType between 201 and 299) "
                    ' This line, together with the Export% check in the EXP case, splits the
                    ' 201–299 bills between the two sheets by inv_type prefix.
                    xret &= " and (billmaster.inv_type not like 'Export%') "
                    ' A trimmed acexiseno of exactly 15 characters puts the party here; B2CL,
                    ' B2CS, CDNUR and EXP take the non-15 lengths.
                    xret &= " and (length(trim(accountmaster.acexiseno))=15) "
                    xret &= " and (billmaster.taxble_amt>0) "
                Case "B2CL"
                    xret &= " and (billmaster.coid in (" & _CO & ")) "
                    If MonthValue = 0 Then
                        xret &= " and (month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ")) "
                    Else
                        xret &= " and (month(billmaster.billdate) in (" & MonthValue & ")) "
                    End If

                    xret &= " and (billmaster.billdate between '" & datestart.ToString("yyyy/MM/dd") & "' and '" & dateend.ToString("yyyy/MM/dd") & "') "
                    xret &= " and (billmaster.menutype between 201 and 299) "
                    xret &= " and (billmaster.inv_type like 'Regular%') "
                    xret &= " and (length(trim(accountmaster.acexiseno))<>15) "
                    ' The comparison needs co_state and statemaster to be joined by the calling
                    ' query.
                    xret &= " and (co_state.st_code<>statemaster.st_code) "
                    xret &= " and (billmaster.taxble_amt>0) "
                    ' The comparison is strict, so an inter-state bill of exactly 250000 fails it
                    ' and matches the B2CS condition instead.
                    xret &= " and (billmaster.netamount>250000) "

                Case "B2CS"
                    xret &= " and (billmaster.coid in (" & _CO & ")) "
                    If MonthValue = 0 Then
                        xret &= " and (month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ")) "
                    Else
                        xret &= " and (month(billmaster.billdate) in (" & MonthValue & ")) "
                    End If
                    xret &= " and (billmaster.billdate between '" & datestart.ToString("yyyy/MM/dd") & "' and '" & dateend.ToString("yyyy/MM/dd") & "') "
                    xret &= " and ((billmaster.menutype between 201 and 299) or (billmaster.MenuType between 701 and 799) "
                    xret &= " or ((billmaster.MenuType between 901 and 999) and (menumaster.sw_gstr1='1')) or ((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='1')))"
                    xret &= " and (length(trim(accountmaster.acexiseno))<>15) "
                    ' Inter-state bills pass only if their netamount is at most 250000; same-state
                    ' bills pass at any positive amount. For example, an inter-state bill of
                    ' 300000 is left out here and meets the B2CL limit, while a same-state bill of
                    ' 300000 stays.
                    xret &= " and (case when co_state.st_code<>statemaster.st_code then billmaster.netamount<=250000 else billmaster.netamount>0 end) "
                    xret &= " and (billmaster.taxble_amt>0) "

                    ' in state check all
                    ' interstate less than equal 2.5 lacs

                Case "CDNR"

                    xret &= " and (billmaster.coid In (" & _CO & ")) "
                    If MonthValue = 0 Then
                        xret &= " and (month(billmaster.billdate) In (" & CMB_MONTHS.EditValue & ")) "
                    Else
                        xret &= " and (month(billmaster.billdate) In (" & MonthValue & ")) "
                    End If
                    xret &= " and (billmaster.billdate between '" & datestart.ToString("yyyy/MM/dd") & "' and '" & dateend.ToString("yyyy/MM/dd") & "') "

                    ' Bills in 701–799 count without a check, while 801–899 and 901–999 count only
                    ' when menumaster.sw_gstr1 is '1'. CDNUR uses the same ranges.
                    xret &= " and ((billmaster.MenuType between 701 and 799) or ((billmaster.MenuType between 901 and 999) and (menumaster.sw_gstr1='1')) or ((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='1')))"
                    xret &= " and (length(trim(accountmaster.acexiseno))=15) "
                    xret &= " and (billmaster.taxble_amt>0) "
                Case "CDNUR"
                    xret &= " and (billmaster.coid in (" & _CO & ")) "
                    If MonthValue = 0 Then
                        xret &= " and (month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ")) "
                    Else
                        xret &= " and (month(billmaster.billdate) in (" & MonthValue & ")) "
                    End If
                    xret &= " and (billmaster.billdate between '" & datestart.ToString("yyyy/MM/dd") & "' and '" & dateend.ToString("yyyy/MM/dd") & "') "
                    xret &= " and ((billmaster.MenuType between 701 and 799) or ((billmaster.MenuType between 901 and 999) and (menumaster.sw_gstr1='1')) or ((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='1')))"
                    ' These conditions follow B2CL (non-15 length, different state, netamount
                    ' above 250000), applied to the note ranges.
                    xret &= " and (length(trim(accountmaster.acexiseno))<>15) "
                    xret &= " and (co_state.st_code<>statemaster.st_code) "
                    xret &= " and (billmaster.taxble_amt>0) "
                    xret &= " and (billmaster.netamount>250000) "
                Case "EXP"
                    xret &= " and (billmaster.coid in (" & _CO & ")) "
                    If MonthValue = 0 Then
                        xret &= " and (month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ")) "
                    Else
                        xret &= " and (month(billmaster.billdate) in (" & MonthValue & ")) "
                    End If

                    xret &= " and (billmaster.billdate between '" & datestart.ToString("yyyy/MM/dd") & "' and '" & dateend.ToString("yyyy/MM/dd") & "') "
                    xret &= " and (billmaster.MenuType between 201 and 299) "
                    xret &= " and (billmaster.inv_type like 'Export%') "
                    xret &= " and (length(trim(accountmaster.acexiseno))<>15) "
                    xret &= " and (billmaster.taxble_amt>0) "
                Case "EXEMP"
                    xret &= " and (billmaster.coid in (" & _CO & ")) "
                    If MonthValue = 0 Then
                        xret &= " and (month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ")) "
                    Else
                        xret &= " and (month(billmaster.billdate) in (" & MonthValue & ")) "
                    End If

                    xret &= " and (billmaster.billdate between '" & datestart.ToString("yyyy/MM/dd") & "' and '" & dateend.ToString("yyyy/MM/dd") & "') "
                    xret &= " and (billmaster.menutype between 201 and 299) "
                    ' Exempt rows are the 201–299 bills with zero taxable amount whose menu type
                    ' has sw_gstr1 set to '0'.
                    xret &= " and (billmaster.taxble_amt = 0) "
                    xret &= " and (menumaster.sw_gstr1='0') "
                Case "HSN(B2B)"
                    xret &= " and (billmaster.coid in (" & _CO & ")) "
                    If MonthValue = 0 Then
                        xret &= " and (month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ")) "
                    Else
                        xret &= " and (month(billmaster.billdate) in (" & MonthValue & ")) "
                    End If
                    xret &= "and (billmaster.billdate between '" & datestart.ToString("yyyy/MM/dd") & "' and '" & dateend.ToString("yyyy/MM/dd") & "') "
                    ' ArrangeHSNTaxData passes True and supplies its own range per query; other
                    ' callers get the combined OR of all four ranges.
                    If HSNArrangeCall = False Then
                        xret &= "and ((billmaster.MenuType between 201 and 299) or (billmaster.MenuType between 701 and 799) or ((billmaster.MenuType between 901 and 999) and (menumaster.sw_gstr1='1')) or ((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='1'))) "
                    End If
                    ' The checks use <> 0 rather than > 0, so lines and bills with negative values
                    ' are also included.
                    xret &= "and (btrans.acc_value<>0) and (billmaster.taxble_amt<>0) "
                    ' Uses the alias party, which matches the join in ArrangeHSNTaxData, unlike
                    ' the accountmaster name used by the earlier cases.
                    xret &= "and (length(trim(party.acexiseno))=15) "
                Case "HSN(B2C)"
                    xret &= " and (billmaster.coid in (" & _CO & ")) "
                    If MonthValue = 0 Then
                        xret &= " and (month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ")) "
                    Else
                        xret &= " and (month(billmaster.billdate) in (" & MonthValue & ")) "
                    End If
                    xret &= "and (billmaster.billdate between '" & datestart.ToString("yyyy/MM/dd") & "' and '" & dateend.ToString("yyyy/MM/dd") & "') "
                    If HSNArrangeCall = False Then
                        xret &= "and ((billmaster.MenuType between 201 and 299) or (billmaster.MenuType between 701 and 799) or ((billmaster.MenuType between 901 and 999) and (menumaster.sw_gstr1='1')) or ((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='1'))) "
                    End If
                    xret &= "and (btrans.acc_value<>0) and (billmaster.taxble_amt<>0) "
                    ' HSN(B2C) tests for fewer than 15 characters, while HSN(B2B) tests for
                    ' exactly 15. A trimmed number longer than 15 characters matches neither HSN
                    ' sheet.
                    xret &= "and (length(trim(party.acexiseno))<15) "
                Case "DOCS"
                    xret &= " and (billmaster.coid in (" & _CO & ")) "
                    ' DOCS ignores MonthValue and always reads the months from CMB_MONTHS.
                    xret &= " and (month(billmaster.billdate) in (" & CMB_MONTHS.EditValue & ")) "
                    xret &= " and (billmaster.billdate between '" & datestart.ToString("yyyy/MM/dd") & "' and '" & dateend.ToString("yyyy/MM/dd") & "') "
                    xret &= "and ((billmaster.MenuType between 201 and 299) or (billmaster.MenuType between 701 and 799) or ((billmaster.MenuType between 901 and 999) and (menumaster.sw_gstr1='1')) or ((billmaster.MenuType between 801 and 899) and (menumaster.sw_gstr1='1'))) "
                    ' Filters on addless_master.albehavior ending in "gst", so the calling query
                    ' must join addless_master.
                    xret &= " and (addless_master.albehavior like '%gst') "
            End Select
        Catch ex As Exception
            ' On an exception, the fragment built up to that point is still returned.
            XtraMessageBox.Show("[GetWhere]" & ControlChars.NewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Return xret
    End Function

    ''' <summary>
    ''' Returns a HAVING clause only for B2CL and B2CS. It filters on b2cl_filter or b2cs_filter,
    ''' which must be column aliases in the SELECT list of the query it is appended to. Every other
    ''' name gives an empty string.
    ''' </summary>
    Private Function GetHaving(sheetname As String) As String
        Dim xret As String = ""
        Try

            Select Case sheetname.ToUpper
                ' The empty cases leave xret empty, so these names act the same as an unmatched
                ' name.
                Case "B2B,SEZ,DE"
                Case "B2CL"
                    xret &= " having (b2cl_filter='1') "

                Case "B2CS"
                    xret &= " having (b2cs_filter='1') "

                Case "CDNR"
                Case "CDNUR"
                Case "EXP"
                Case "AT"
                Case "ATADJ"
                Case "EXEMP"
                Case "HSN(B2B)"
                Case "HSN(B2C)"
                Case "DOCS"
            End Select
        Catch ex As Exception
            XtraMessageBox.Show("[GetHaving]" + ControlChars.NewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On failure, xret is reset so the caller appends nothing.
            xret = ""
        End Try

        Return xret
    End Function

End Class
