' Provides a keypress-driven account picker for DevExpress text editors, plus a helper that
' expands a company ID into a list of related company IDs. SelectAccount is meant to run from an
' editor's KeyPress handler. For letters, digits, space, backspace or Enter it calls
' acLister.xShow, seeded from the key or the editor text. It then copies the first returned row
' into the supplied controls. The editor's Tag holds the selected account ID, and a positive Tag
' makes the method send TAB so focus moves on. GetGroupCompanyIds queries companymaster through
' the given MySQL connection and returns a comma-separated ID string.
Imports System.Windows.Forms
Imports GARRETRA
Imports DevExpress.XtraEditors

Public Class manageAccountLister
    ''' <summary>
    ''' Every optional control may be Nothing and is then skipped. The method reads only the first
    ''' row of the table that xShow returns and treats a Nothing result as no selection.
    ''' </summary>
    Public Sub SelectAccount(ByVal e As System.Windows.Forms.KeyPressEventArgs, ByVal ParantFrm As Form, _
                             ByVal AccountType As Common.Enumerations.ACCOUNTTYPES, _
                             ByVal TextEditor As DevExpress.XtraEditors.TextEdit, _
                             ByVal Key As Char, ByVal SkipAccountID As Integer, ByVal CompanyID As Integer, _
                             ByVal mySQLConn As MySql.Data.MySqlClient.MySqlConnection, ByVal BROKER_TEXTEDIT As TextEdit, _
                             ByVal TRANSPORT_CMBO As ComboBoxEdit, ByVal DESTINATION_CMBO As ComboBoxEdit, _
                             ByVal HASTE_CMBO As ComboBoxEdit, ByRef TDS_PERC As Double, Optional ByVal ShowAddNew As Boolean = False, _
                             Optional ByVal AllowBlank As Boolean = False, Optional ByVal EditMode As Boolean = False, _
                             Optional ByVal TEXTBOX_FOR_CITY As TextEdit = Nothing, Optional ByVal TEXTBOX_FOR_BROKER_CITY As TextEdit = Nothing)
        ' The search is seeded with the typed character in its original case; only the Select
        ' value below is uppercased.
        Dim str As String = Key
        Try


            ' Marking every key handled keeps it out of the editor, so the text changes only
            ' through the lister result. Keys outside the listed cases therefore do nothing at
            ' all.
            e.Handled = True
            ' Uppercasing folds lowercase letters into 65–90, so pressing "k" (107) matches the
            ' first case as 75.
            Select Case Asc(Key.ToString.ToUpper)
                ' Letters A–Z, codes 96–105 and digits 0–9 start a search from the single key just
                ' pressed.
                Case 65 To 90, 96 To 105, 48 To 57
                    Dim ac As New acLister(mySQLConn)
                    Dim dtable As DataTable = ac.xShow(ParantFrm, str, AccountType, SkipAccountID, CompanyID, ShowAddNew, 0, "")
                    ' A Nothing result leaves every control as it was, Tag included, so TAB is
                    ' sent only if an ID was already stored.
                    If Not IsNothing(dtable) Then
                        ' PARTY, P_ID and P_CITY from the first row are copied whether or not
                        ' EditMode is set.
                        TextEditor.Text = dtable.Rows(0).Item("PARTY").ToString
                        TextEditor.Tag = dtable.Rows(0).Item("P_ID")
                        If Not IsNothing(TEXTBOX_FOR_CITY) Then TEXTBOX_FOR_CITY.Text = dtable.Rows(0).Item("P_CITY").ToString
                        ' In edit mode the broker, broker city, transport, haste and destination
                        ' controls keep their current values, and only party name, ID and city are
                        ' refreshed.
                        If Not EditMode Then
                            If Not IsNothing(BROKER_TEXTEDIT) Then BROKER_TEXTEDIT.Text = dtable.Rows(0).Item("P_BROKER_CODE").ToString
                            ' The broker Tag stores Val of P_BROK_ID, so a null or non-numeric ID
                            ' becomes 0.
                            If Not IsNothing(BROKER_TEXTEDIT) Then BROKER_TEXTEDIT.Tag = Val(dtable.Rows(0).Item("P_BROK_ID").ToString)
                            If Not IsNothing(TEXTBOX_FOR_BROKER_CITY) Then TEXTBOX_FOR_BROKER_CITY.Text = dtable.Rows(0).Item("P_BROK_CITY").ToString
                            If Not IsNothing(TRANSPORT_CMBO) Then TRANSPORT_CMBO.Text = dtable.Rows(0).Item("P_TRANSPORT").ToString
                            If Not IsNothing(HASTE_CMBO) Then HASTE_CMBO.Text = dtable.Rows(0).Item("P_HASTE").ToString
                            ' The destination combo takes the party's own city from P_CITY, not a
                            ' separate column.
                            If Not IsNothing(DESTINATION_CMBO) Then DESTINATION_CMBO.Text = dtable.Rows(0).Item("P_CITY").ToString
                        End If
                    End If
                    ac.Dispose()
                    ' Val treats a Tag of Nothing or 0 as no selection, so focus stays in the
                    ' editor for another attempt.
                    If Val(TextEditor.Tag) > 0 Then SendKeys.Send("{TAB}")
                ' Space (32) and backspace (8) reopen the lister seeded with the editor's current
                ' text instead of the key. Whitespace-only text becomes an empty search.
                Case 32, 8
                    Dim ac As New acLister(mySQLConn)
                    If TextEditor.Text.Trim.Length > 0 Then
                        str = TextEditor.Text
                    Else
                        str = ""
                    End If
                    Dim dtable As DataTable = ac.xShow(ParantFrm, str, AccountType, SkipAccountID, CompanyID, ShowAddNew, 0, "")
                    If Not IsNothing(dtable) Then
                        TextEditor.Text = dtable.Rows(0).Item("PARTY").ToString
                        TextEditor.Tag = dtable.Rows(0).Item("P_ID")
                        If Not IsNothing(TEXTBOX_FOR_CITY) Then TEXTBOX_FOR_CITY.Text = dtable.Rows(0).Item("P_CITY").ToString
                        If Not EditMode Then
                            If Not IsNothing(BROKER_TEXTEDIT) Then BROKER_TEXTEDIT.Text = dtable.Rows(0).Item("P_BROKER_CODE").ToString
                            If Not IsNothing(BROKER_TEXTEDIT) Then BROKER_TEXTEDIT.Tag = Val(dtable.Rows(0).Item("P_BROK_ID").ToString)
                            If Not IsNothing(TEXTBOX_FOR_BROKER_CITY) Then TEXTBOX_FOR_BROKER_CITY.Text = dtable.Rows(0).Item("P_BROK_CITY").ToString
                            If Not IsNothing(TRANSPORT_CMBO) Then TRANSPORT_CMBO.Text = dtable.Rows(0).Item("P_TRANSPORT").ToString
                            If Not IsNothing(HASTE_CMBO) Then HASTE_CMBO.Text = dtable.Rows(0).Item("P_HASTE").ToString
                            If Not IsNothing(DESTINATION_CMBO) Then DESTINATION_CMBO.Text = dtable.Rows(0).Item("P_CITY").ToString
                        End If
                    End If
                    ac.Dispose()
                    If Val(TextEditor.Tag) > 0 Then SendKeys.Send("{TAB}")

                ' Keys.Enter is 13, the same as Asc of the carriage-return character a KeyPress
                ' delivers for Enter.
                Case Keys.Enter
                    ' A Tag of 0 means no account is chosen yet. With AllowBlank the field is
                    ' accepted as ID 0 and focus moves on; otherwise the lister opens with the
                    ' trimmed text.
                    If Val(TextEditor.Tag) = 0 Then
                        If AllowBlank Then
                            TextEditor.Tag = 0
                            SendKeys.Send("{TAB}")
                        Else
                            Dim ac As New acLister(mySQLConn)
                            Dim dtable As DataTable = ac.xShow(ParantFrm, TextEditor.Text.Trim, AccountType, SkipAccountID, CompanyID, ShowAddNew, 0, "")
                            If Not IsNothing(dtable) Then
                                TextEditor.Text = dtable.Rows(0).Item("PARTY").ToString
                                TextEditor.Tag = dtable.Rows(0).Item("P_ID")
                                If Not IsNothing(TEXTBOX_FOR_CITY) Then TEXTBOX_FOR_CITY.Text = dtable.Rows(0).Item("P_CITY").ToString
                                If Not EditMode Then
                                    If Not IsNothing(BROKER_TEXTEDIT) Then BROKER_TEXTEDIT.Text = dtable.Rows(0).Item("P_BROKER_CODE").ToString
                                    If Not IsNothing(BROKER_TEXTEDIT) Then BROKER_TEXTEDIT.Tag = Val(dtable.Rows(0).Item("P_BROK_ID").ToString)
                                    If Not IsNothing(TEXTBOX_FOR_BROKER_CITY) Then TEXTBOX_FOR_BROKER_CITY.Text = dtable.Rows(0).Item("P_BROK_CITY").ToString
                                    If Not IsNothing(TRANSPORT_CMBO) Then TRANSPORT_CMBO.Text = dtable.Rows(0).Item("P_TRANSPORT").ToString
                                    If Not IsNothing(HASTE_CMBO) Then HASTE_CMBO.Text = dtable.Rows(0).Item("P_HASTE").ToString
                                    If Not IsNothing(DESTINATION_CMBO) Then DESTINATION_CMBO.Text = dtable.Rows(0).Item("P_CITY").ToString
                                End If
                            End If
                            ac.Dispose()
                            If Val(TextEditor.Tag) > 0 Then SendKeys.Send("{TAB}")
                        End If
                    Else
                        ' With an ID already stored, non-empty text is accepted as it stands. If
                        ' the text was cleared, AllowBlank resets the ID to 0; otherwise the
                        ' lister opens with an empty search.
                        If TextEditor.Text.Trim.Length > 0 Then
                            SendKeys.Send("{TAB}")
                        Else
                            If AllowBlank Then
                                TextEditor.Tag = 0
                                SendKeys.Send("{TAB}")
                            Else
                                Dim ac As New acLister(mySQLConn)
                                Dim dtable As DataTable = ac.xShow(ParantFrm, TextEditor.Text.Trim, AccountType, SkipAccountID, CompanyID, ShowAddNew, 0, "")
                                If Not IsNothing(dtable) Then
                                    TextEditor.Text = dtable.Rows(0).Item("PARTY").ToString
                                    TextEditor.Tag = dtable.Rows(0).Item("P_ID")
                                    If Not IsNothing(TEXTBOX_FOR_CITY) Then TEXTBOX_FOR_CITY.Text = dtable.Rows(0).Item("P_CITY").ToString
                                    If Not EditMode Then
                                        If Not IsNothing(BROKER_TEXTEDIT) Then BROKER_TEXTEDIT.Text = dtable.Rows(0).Item("P_BROKER_CODE").ToString
                                        If Not IsNothing(BROKER_TEXTEDIT) Then BROKER_TEXTEDIT.Tag = Val(dtable.Rows(0).Item("P_BROK_ID").ToString)
                                        If Not IsNothing(TEXTBOX_FOR_BROKER_CITY) Then TEXTBOX_FOR_BROKER_CITY.Text = dtable.Rows(0).Item("P_BROK_CITY").ToString
                                        If Not IsNothing(TRANSPORT_CMBO) Then TRANSPORT_CMBO.Text = dtable.Rows(0).Item("P_TRANSPORT").ToString
                                        If Not IsNothing(HASTE_CMBO) Then HASTE_CMBO.Text = dtable.Rows(0).Item("P_HASTE").ToString
                                        If Not IsNothing(DESTINATION_CMBO) Then DESTINATION_CMBO.Text = dtable.Rows(0).Item("P_CITY").ToString
                                    End If
                                End If
                                ac.Dispose()
                                If Val(TextEditor.Tag) > 0 Then SendKeys.Send("{TAB}")
                            End If
                        End If
                    End If
            End Select
        Catch ex As Exception
            ' Errors from the lister or from reading the row's columns are shown in a DevExpress
            ' message box prefixed with a fixed tag, and the key stays handled.
            XtraMessageBox.Show("[ShowAccountLister]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Results from companymaster are joined into one comma-separated string, with coid alone as
    ''' the fallback when no row matches.
    ''' </summary>
    Private Function GetGroupCompanyIds(ByVal coid As Integer, ByVal mysqlConn As MySql.Data.MySqlClient.MySqlConnection) As String
        GetGroupCompanyIds = ""
        Dim sqlString As String = ""

        Using mstTable As New DataTable
            Try
                ' The Integer coid is concatenated into the SQL text. Grouping by both columns
                ' removes duplicate (TrnasID, MasterCoID) pairs.
                sqlString = "select TrnasID,MasterCoID from companymaster where (TrnasID=" & coid & ") group by TrnasID,MasterCoID;"
                Using mstAdp As New MySql.Data.MySqlClient.MySqlDataAdapter(sqlString, mysqlConn)
                    ' The command timeout reuses the connection's timeout value.
                    mstAdp.SelectCommand.CommandTimeout = mysqlConn.ConnectionTimeout
                    mstAdp.Fill(mstTable)
                End Using
                For Each r As DataRow In mstTable.Rows
                    ' Each row adds both of its IDs followed by a comma. For example, coid 5 with
                    ' rows (5,2) and (5,3) builds "5,2,5,3,".
                    GetGroupCompanyIds = GetGroupCompanyIds & r.Item("TrnasID") & "," & r.Item("MasterCoID") & ","
                Next
                ' Any row yields non-empty text. Mid then keeps every character but the last,
                ' turning "5,2,5,3," into "5,2,5,3".
                If GetGroupCompanyIds.Trim.Length > 0 Then
                    GetGroupCompanyIds = Mid(GetGroupCompanyIds, 1, GetGroupCompanyIds.Length - 1)
                Else
                    ' With no matching row the result is coid on its own, for example "5".
                    GetGroupCompanyIds = coid
                End If
            Catch ex As Exception
                ' On failure the message is shown and the function returns whatever text was built
                ' so far, which is empty if the query itself threw.
                MessageBox.Show(ex.Message, My.Application.Info.Title & " - GetGroupCompanyIds", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End Using
    End Function
End Class
