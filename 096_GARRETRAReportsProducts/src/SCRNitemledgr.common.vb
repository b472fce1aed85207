' Builds the pieces of the item ledger SQL query from the form's filter controls, returning each
' piece as a string. GetWHERE always starts from the date range and appends account, company and
' menu filters with AND. GetGROUPBY returns a fixed grouping, GetORDERBY adds up to two
' user-chosen grouping columns after date and voucher, and GetHAVING turns the condition field,
' operator and value into a HAVING clause. Each builder shows its exception in a message box and
' returns a blank or empty string instead of throwing, so a bad input drops that clause rather
' than stopping the report.
Partial Public Class itemledgrform

#Region "Variables"


    Private Function GetWHERE() As String

        ' Both dates are parsed with Date.Parse and rewritten as yyyy/MM/dd, so the SQL text does
        ' not depend on how the user typed them; an unparsable date throws and lands in the Catch
        ' below. VB names ignore case, so myWHERECLAUSE further down is this same variable.
        Dim myWHEREClause As String = " WHERE (TR_TBLE.TR_DATE BETWEEN '" & Date.Parse(txt_frm_dt.Text).ToString("yyyy/MM/dd") & "' AND '" & Date.Parse(txt_to_dt.Text).ToString("yyyy/MM/dd") & "') "


        Dim myWHERECOMP As String = ""
        Dim myWHEREACCOUNT As String = ""
        Dim myWHEREITEMTYPES As String = ""
        Dim myWHEREMENU As String = ""
        Dim myWHERECONDITONS As String = ""


        Try

            ' Only one account-style filter can apply, chosen by the combo caption; an unlisted
            ' caption adds no account filter.
            Select Case cmb_account.Text.ToUpper
                Case "ACCOUNT", "A/C WITH ADD"
                    ' Val gives 0 for empty or non-numeric input, so no selection means no filter;
                    ' for example, an EditValue of 15 gives " (TR_TBLE.ACID=15) ".
                    If Val(txt_account.EditValue) > 0 Then
                        myWHEREACCOUNT = " (TR_TBLE.ACID=" & txt_account.EditValue & ") "
                    End If
                Case "PARTY GROUP"
                    If Val(txt_account.EditValue) > 0 Then
                        myWHEREACCOUNT = " (PARTY_GRP.TrnasID=" & Val(txt_account.EditValue) & ") "
                    End If
                Case "BROKER", "BROKER WITH ADD"
                    If Val(txt_account.EditValue) > 0 Then
                        myWHEREACCOUNT = " (TR_TBLE.BRID=" & Val(txt_account.EditValue) & ") "
                    End If
                Case "ITEM"
                    If Val(txt_account.EditValue) > 0 Then
                        myWHEREACCOUNT = " (TR_TBLE.ITEM_ID=" & txt_account.EditValue & ") "
                    End If
                Case "ITEM GROUP"
                    If txt_account.Text.Trim.Length > 0 Then
                        ' Item groups match on the typed text rather than an id, escaped for
                        ' MySQL; with no wildcard in the text, LIKE acts as an exact match.
                        myWHEREACCOUNT = " (GRPNAME LIKE '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_account.Text) & "') "
                    End If
            End Select

            If cmb_comp.Text.Trim.Length > 0 Then
                ' EditValue is placed inside IN (...), so a selection of companies 1 and 3 yields
                ' "(TR_TBLE.CO_ID in (1,3))".
                myWHERECOMP = " (TR_TBLE.CO_ID in (" & cmb_comp.EditValue & ")) "
            End If


            If txt_menu.Text.Trim.Length > 0 Then
                myWHEREMENU = " (TR_TBLE.MENU_TYPE in (" & txt_menu.EditValue & ")) "
            End If

            '
            '   COMBINE ALL CRITERIA
            '
            If myWHEREACCOUNT.Trim.Length > 0 Then
                ' Each non-empty piece is joined with AND, so every filter must hold together with
                ' the date range.
                myWHERECLAUSE = myWHERECLAUSE & " AND " & myWHEREACCOUNT
            End If

            If myWHERECOMP.Trim.Length > 0 Then
                myWHERECLAUSE = myWHERECLAUSE & " AND " & myWHERECOMP
            End If


            If myWHEREMENU.Trim.Length > 0 Then
                myWHERECLAUSE = myWHERECLAUSE & " AND " & myWHEREMENU
            End If
            If myWHERECONDITONS.Trim.Length > 0 Then
                myWHERECLAUSE = myWHERECLAUSE & " AND " & myWHERECONDITONS
            End If


        Catch ex As Exception
            ' A single space, not the date range, is returned on failure, so the query then runs
            ' with no WHERE filter at all.
            myWHERECLAUSE = " "
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetWHERE", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return myWHERECLAUSE

    End Function


#End Region


#Region "ColGroup Functions"


    Private Function GetGROUPBY() As String

        ' Grouping is by bill, menu type and item, so rows sharing all three are merged into one.
        Dim myGROUPClause As String = " GROUP BY TR_TBLE.BILLID,TR_TBLE.MENU_TYPE,TR_TBLE.ITEM_ID "

        Dim myString As String = ""

        Try
            If chk_colmnsumm.Checked = True Then

            End If
        Catch ex As Exception
            ' An empty string drops the GROUP BY from the query when building fails.
            myGROUPClause = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetGROUPBY", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return myGROUPClause

    End Function

    Private Function GetColName(ByVal pCaption As String) As String
        Dim BOOL_RESULT As String = ""
        Try
            ' The caption-to-column mapping lives in _SETTINGS; on failure an empty name is
            ' returned, which GetORDERBY then skips.
            BOOL_RESULT = _SETTINGS.GetColumnName(pCaption)
        Catch ex As Exception
            BOOL_RESULT = ""
            MessageBox.Show("[GetColName]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return BOOL_RESULT
    End Function


    Private Function GetORDERBY() As String
        ' Date and voucher always sort first; the grouping columns only break ties after them.
        Dim mySHORTClause As String = " order by TR_TBLE.TR_DATE,TR_TBLE.VOUCHER "

        Dim myString As String = ""

        Try
            ' A caption of "NONE" in either grouping combo adds nothing; if both map to names A
            ' and B, the result ends ",A,B".
            If cmb_gp1.Text.ToUpper <> "NONE" Then
                myString = GetColName(cmb_gp1.Text)
                If myString.Trim.Length > 0 Then
                    mySHORTClause = mySHORTClause & "," & myString
                End If
            End If


            If cmb_gp2.Text.ToUpper <> "NONE" Then
                myString = GetColName(cmb_gp2.Text)
                If myString.Trim.Length > 0 Then
                    mySHORTClause = mySHORTClause & "," & myString
                End If
            End If

        Catch ex As Exception
            ' On error the whole ORDER BY is dropped, not only the failing grouping column.
            mySHORTClause = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetORDERBY", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
        Return mySHORTClause

    End Function

    Private Function GetHAVING() As String
        ' A single space is returned when the field or the value is blank, so no HAVING filter
        ' applies.
        Dim myHAVING As String = " "
        Try

            If cmb_con_fields.Text.Trim.Length > 0 Then
                If txt_condition.Text.Trim.Length > 0 Then

                    ' The first three letters of the column's data type decide numeric versus text
                    ' handling: "Double", "Int…" and "Decimal" go numeric, everything else is
                    ' quoted as text.
                    Select Case Mid(_SETTINGS.GetColumnDataType(cmb_con_fields.Text), 1, 3).ToUpper
                        Case "DOU", "INT", "DEC"
                            ' The value is parsed with the invariant culture, so "12.50" is
                            ' accepted and written back as 12.50; a non-numeric value throws and
                            ' the HAVING clause becomes empty.
                            Dim myNumber As String = Decimal.Parse(txt_condition.Text.Trim, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
                            ' For numbers, LIKE and NOT LIKE become = and <>, because a pattern
                            ' match makes no sense on a number.
                            If cmb_operator.Text.ToUpper = "LIKE" Then
                                myHAVING = " HAVING (" & cmb_con_fields.Text & "=" & myNumber & ") "
                            ElseIf cmb_operator.Text.ToUpper = "NOT LIKE" Then
                                myHAVING = " HAVING (" & cmb_con_fields.Text & "<>" & myNumber & ") "
                            Else
                                myHAVING = " HAVING (" & cmb_con_fields.Text & cmb_operator.Text & myNumber & ") "
                            End If

                        Case Else
                            If cmb_operator.Text.ToUpper = "LIKE" Then
                                ' A trailing % makes LIKE a prefix match: typing AB matches any
                                ' value starting with AB.
                                myHAVING = " HAVING (" & cmb_con_fields.Text & " LIKE '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_condition.Text) & "%') "
                            ElseIf cmb_operator.Text.ToUpper = "NOT LIKE" Then
                                myHAVING = " HAVING (" & cmb_con_fields.Text & " NOT LIKE '" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_condition.Text) & "%') "
                            Else
                                ' Any other operator text is placed as-is between the field name
                                ' and the quoted value.
                                myHAVING = " HAVING (" & cmb_con_fields.Text & cmb_operator.Text & "'" & MySql.Data.MySqlClient.MySqlHelper.EscapeString(txt_condition.Text) & "') "
                            End If


                    End Select

                End If
            End If


        Catch ex As Exception
            ' Unlike the blank-space default above, a failure returns an empty string.
            myHAVING = ""
            MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetHAVING", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try

        Return myHAVING

    End Function

#End Region



End Class
