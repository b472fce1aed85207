Imports System.IO
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

''' <summary>
''' Members of comfunc that the register, stock and payment reports of the printing parts (088,
''' 089, 090) call: the layout list of a report, the filter values a user leaves on a report
''' window, the condition boxes of the filter group, amounts in words and a few lookups.
''' </summary>
Partial Public Class comfunc

#Region "Report layouts and filters"

    ''' <summary>
    ''' Fills pCombo with the .repx layouts (names upper-cased, without extension) of the folder
    ''' pRepxPath (under the program folder when not rooted; created when missing), after a blank
    ''' first item. With pKeepSelection (after the designer saved a layout) the text the combo held
    ''' stays chosen; else pFormatFile is chosen when it is one of the layouts, and the blank item
    ''' when it is not. pExtraItems (a list of names) are added before the files; with
    ''' pSubFolders the layouts of sub folders are listed too. pDefaultIndex is chosen when
    ''' pFormatFile is blank and the list is that long.
    ''' </summary>
    Public Sub LoadLayouts(ByVal pCombo As ComboBoxEdit, ByVal pRepxPath As String, ByVal pFormatFile As String,
                           Optional ByVal pKeepSelection As Boolean = False, Optional ByVal pSubFolders As Boolean = False,
                           Optional ByVal pDefaultIndex As Integer = 0, Optional ByVal pExtraItems As Object = Nothing,
                           Optional ByVal pSorted As Boolean = False)
        Dim current As String = pCombo.Text
        Try
            Dim folder As String = If(pRepxPath, "").Trim
            If Not Path.IsPathRooted(folder.Replace("\", "/")) Then folder = Path.Combine(My.Application.Info.DirectoryPath, folder)
            folder = folder.Replace("\", Path.DirectorySeparatorChar)
            Dim names As New List(Of String)
            If pExtraItems IsNot Nothing AndAlso TypeOf pExtraItems Is IEnumerable AndAlso Not TypeOf pExtraItems Is String Then
                For Each o As Object In CType(pExtraItems, IEnumerable)
                    names.Add(Convert.ToString(o).ToUpper)
                Next
            End If
            Dim dir As New DirectoryInfo(folder)
            If dir.Exists Then
                Dim files As New List(Of String)
                For Each f As FileInfo In dir.GetFiles("*.repx", If(pSubFolders, SearchOption.AllDirectories, SearchOption.TopDirectoryOnly))
                    files.Add(Path.GetFileNameWithoutExtension(f.Name).ToUpper)
                Next
                If pSorted Then files.Sort()
                names.AddRange(files)
            ElseIf folder.Trim.Length > 0 Then
                dir.Create()
            End If
            With pCombo.Properties.Items
                .BeginUpdate()
                .Clear()
                .Add("")
                For Each n As String In names
                    If Not .Contains(n) Then .Add(n)
                Next
                .EndUpdate()
            End With
            Dim wanted As String = If(pKeepSelection, current, If(pFormatFile, "")).Trim.ToUpper
            If wanted.Length > 0 AndAlso pCombo.Properties.Items.Contains(wanted) Then
                pCombo.SelectedIndex = pCombo.Properties.Items.IndexOf(wanted)
            ElseIf wanted.Length = 0 AndAlso pDefaultIndex > 0 AndAlso pDefaultIndex < pCombo.Properties.Items.Count Then
                pCombo.SelectedIndex = pDefaultIndex
            Else
                pCombo.SelectedIndex = 0
            End If
        Catch ex As Exception
            ShowError("LoadLayouts", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The file that keeps the filter values a user left on a report window (pRepTag) for the
    ''' next time it opens: Reports\WinRepCtrl\&lt;database&gt;_&lt;tag&gt;_&lt;user&gt;.xml in the program folder.
    ''' </summary>
    Private Function WinRepCtrlFile(ByVal pRepTag As Integer, ByVal pUserID As Integer, ByVal mySqlConn As MySqlConnection) As String
        Dim db As String = If(mySqlConn Is Nothing, "", mySqlConn.Database)
        Return Path.Combine(My.Application.Info.DirectoryPath, "Reports", "WinRepCtrl", db & "_" & pRepTag & "_" & pUserID & ".xml")
    End Function

    Private Function AllControls(ByVal pParent As Control) As List(Of Control)
        Dim list As New List(Of Control)
        For Each c As Control In pParent.Controls
            list.Add(c)
            list.AddRange(AllControls(c))
        Next
        Return list
    End Function

    ''' <summary>
    ''' Saves the values of the editors on pLayout (text boxes, combos, checked combos, check
    ''' boxes, dates) for the report pRepTag and the user, with the chosen layout pLayoutName, so
    ''' that GetWinRepCtrlData puts them back when the window opens again. True when written;
    ''' an error is shown only with pShowMessage.
    ''' </summary>
    Public Function SetWinRepCtrlData(ByVal pLayout As Control, ByVal pRepTag As Integer, ByVal pLayoutName As String, ByVal pUserID As Integer,
                                      ByVal mySqlConn As MySqlConnection, Optional ByVal pShowMessage As Boolean = False) As Boolean
        Try
            Dim t As New DataTable("CTRL")
            t.Columns.Add("NAME", GetType(String))
            t.Columns.Add("VALUE", GetType(String))
            t.Rows.Add("#LAYOUT", If(pLayoutName, ""))
            For Each c As Control In AllControls(pLayout)
                If c.Name.Trim.Length = 0 Then Continue For
                Dim v As String = Nothing
                If TypeOf c Is CheckEdit Then
                    v = CType(c, CheckEdit).Checked.ToString
                ElseIf TypeOf c Is CheckedComboBoxEdit Then
                    v = Convert.ToString(CType(c, CheckedComboBoxEdit).EditValue)
                ElseIf TypeOf c Is BaseEdit Then
                    v = Convert.ToString(CType(c, BaseEdit).Text)
                ElseIf TypeOf c Is TextBoxBase Then
                    v = c.Text
                End If
                If v IsNot Nothing Then t.Rows.Add(c.Name, v)
            Next
            Dim file As String = WinRepCtrlFile(pRepTag, pUserID, mySqlConn)
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            t.WriteXml(file, XmlWriteMode.WriteSchema)
            Return True
        Catch ex As Exception
            If pShowMessage Then ShowError("SetWinRepCtrlData", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Puts back on pLayout the values SetWinRepCtrlData saved for the report pRepTag and the
    ''' user. Controls that are gone or values that no longer fit are left as they are; nothing
    ''' saved leaves every control as it is. pFormatFile is the report's format, whose layout
    ''' the saved layout name replaces only when it is still in the layout list.
    ''' </summary>
    Public Function GetWinRepCtrlData(ByVal pLayout As Control, ByVal pRepTag As Integer, ByVal pFormatFile As String,
                                      ByVal mySqlConn As MySqlConnection, ByVal pUserID As Integer) As Boolean
        Dim file As String = WinRepCtrlFile(pRepTag, pUserID, mySqlConn)
        If Not IO.File.Exists(file) Then Return False
        Try
            Dim t As New DataTable()
            t.ReadXml(file)
            Dim byName As New Dictionary(Of String, Control)(StringComparer.OrdinalIgnoreCase)
            For Each c As Control In AllControls(pLayout)
                If c.Name.Trim.Length > 0 AndAlso Not byName.ContainsKey(c.Name) Then byName.Add(c.Name, c)
            Next
            For Each r As DataRow In t.Rows
                Dim name As String = Convert.ToString(r("NAME"))
                Dim v As String = Convert.ToString(r("VALUE"))
                If Not byName.ContainsKey(name) Then Continue For
                Dim c As Control = byName(name)
                Try
                    If TypeOf c Is CheckEdit Then
                        CType(c, CheckEdit).Checked = (v = Boolean.TrueString)
                    ElseIf TypeOf c Is CheckedComboBoxEdit Then
                        CType(c, CheckedComboBoxEdit).SetEditValue(v)
                    ElseIf TypeOf c Is ComboBoxEdit Then
                        Dim cb As ComboBoxEdit = CType(c, ComboBoxEdit)
                        If cb.Properties.Items.Contains(v) Then cb.SelectedIndex = cb.Properties.Items.IndexOf(v)
                    ElseIf TypeOf c Is BaseEdit Then
                        If TypeOf c Is DateEdit Then
                            If IsDate(v) Then CType(c, BaseEdit).EditValue = Date.Parse(v)
                        Else
                            CType(c, BaseEdit).Text = v
                        End If
                    ElseIf TypeOf c Is TextBoxBase Then
                        c.Text = v
                    End If
                Catch
                    ' A value that no longer fits its control is skipped.
                End Try
            Next
            Return True
        Catch ex As Exception
            ShowError("GetWinRepCtrlData", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Expands (pShow) or collapses the filter group of a report window.
    ''' </summary>
    Public Sub ShowHideLayoutGrpHeader(ByVal pGroup As DevExpress.XtraLayout.LayoutControlGroup, ByVal pShow As Boolean)
        pGroup.Expanded = pShow
    End Sub

    ''' <summary>The condition kinds offered for a text column.</summary>
    Private Shared ReadOnly TextConditions As String() = {"CONTAINS", "COMPARE", "START WITH", "END WITH", "NOT CONTAINS", "NOT EQUALS"}
    ''' <summary>The comparisons offered for a number column.</summary>
    Private Shared ReadOnly NumberConditions As String() = {"=", ">", "<", ">=", "<=", "<>"}

    Private Shared Function ColumnKind(ByVal pColumn As String, ByVal pSchema As DataTable) As String
        If pSchema Is Nothing OrElse pColumn Is Nothing OrElse Not pSchema.Columns.Contains(pColumn) Then Return ""
        Select Case Type.GetTypeCode(pSchema.Columns(pColumn).DataType)
            Case TypeCode.String, TypeCode.Char, TypeCode.Object : Return "TEXT"
            Case TypeCode.DateTime : Return "DATE"
            Case TypeCode.Boolean : Return "NUMBER"
            Case Else : Return "NUMBER"
        End Select
    End Function

    ''' <summary>
    ''' Fills the condition kinds of one condition row for the column pColumn of pTable: text
    ''' columns get CONTAINS, COMPARE, START WITH, END WITH, NOT CONTAINS and NOT EQUALS, dates
    ''' DATE COMPARE, numbers the comparisons = &gt; &lt; &gt;= &lt;= &lt;&gt;. "NONE" (or an unknown
    ''' column) empties and disables the row's kind and text. The AND/OR box joining the two rows
    ''' is filled when empty.
    ''' </summary>
    Public Sub SetFilterOperators(ByVal pColumn As Object, ByVal pType As ComboBoxEdit, ByVal pOperator As ComboBoxEdit,
                                  ByVal pText As TextEdit, ByVal pTable As DataTable, Optional ByVal pShowMessage As Boolean = False)
        Try
            Dim kind As String = ColumnKind(Convert.ToString(pColumn), pTable)
            FillConditionKinds(pType, kind)
            pType.Enabled = (kind.Length > 0)
            pText.Enabled = (kind.Length > 0)
            If kind.Length = 0 Then pText.Text = ""
            If pOperator IsNot Nothing AndAlso pOperator.Properties.Items.Count = 0 Then
                pOperator.Properties.Items.AddRange(New Object() {"AND", "OR"})
                pOperator.SelectedIndex = 0
            End If
        Catch ex As Exception
            If pShowMessage Then ShowError("SetFilterOperators", ex)
        End Try
    End Sub

    Private Shared Sub FillConditionKinds(ByVal pCombo As ComboBoxEdit, ByVal pKind As String)
        With pCombo.Properties.Items
            .BeginUpdate()
            .Clear()
            Select Case pKind
                Case "TEXT" : .AddRange(TextConditions)
                Case "DATE" : .Add("DATE COMPARE")
                Case "NUMBER" : .AddRange(NumberConditions)
            End Select
            .EndUpdate()
        End With
        pCombo.SelectedIndex = If(pCombo.Properties.Items.Count > 0, 0, -1)
    End Sub

    ''' <summary>
    ''' Fills both condition column boxes with "NONE" and the columns of the report's schema, and
    ''' the operator box joining the two conditions with AND / OR; "NONE" and AND are chosen.
    ''' </summary>
    Public Sub SetConditionComboboxes(ByVal pCond1 As ComboBoxEdit, ByVal pCond2 As ComboBoxEdit, ByVal pOperator As ComboBoxEdit, ByVal pSchema As DataTable)
        For Each cb As ComboBoxEdit In New ComboBoxEdit() {pCond1, pCond2}
            With cb.Properties.Items
                .BeginUpdate()
                .Clear()
                .Add("NONE")
                If pSchema IsNot Nothing Then
                    For Each dc As DataColumn In pSchema.Columns
                        .Add(dc.ColumnName)
                    Next
                End If
                .EndUpdate()
            End With
            cb.SelectedIndex = 0
        Next
        With pOperator.Properties.Items
            .Clear()
            .AddRange(New Object() {"AND", "OR"})
        End With
        pOperator.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Fills the condition kinds of the filter box for the column pColumn (see SetFilterOperators)
    ''' and enables the operator box joining the two rows.
    ''' </summary>
    Public Sub SetConditionFilters(ByVal pColumn As String, ByVal pFilter As ComboBoxEdit, ByVal pSchema As DataTable, ByVal pOperator As ComboBoxEdit)
        Try
            Dim kind As String = ColumnKind(pColumn, pSchema)
            FillConditionKinds(pFilter, kind)
            pFilter.Enabled = (kind.Length > 0)
        Catch ex As Exception
            ShowError("SetConditionFilters", ex)
        End Try
    End Sub

    ''' <summary>
    ''' One condition of a HAVING clause for a column, a condition kind (see SetFilterOperators)
    ''' and the user's text: texts are escaped and quoted, numbers read with Val, dates written as
    ''' yyyy/MM/dd. "" when the column is NONE or unknown, or a date does not parse.
    ''' </summary>
    Private Shared Function HavingTerm(ByVal pColumn As String, ByVal pKind As String, ByVal pText As String, ByVal pSchema As DataTable) As String
        Dim kind As String = ColumnKind(pColumn, pSchema)
        If kind.Length = 0 Then Return ""
        Dim col As String = "`" & pColumn.Replace("`", "") & "`"
        Dim s As String = MySqlHelper.EscapeString(If(pText, ""))
        Select Case If(pKind, "").Trim.ToUpper
            Case "CONTAINS" : Return col & " like '%" & s & "%'"
            Case "COMPARE" : Return col & " like '" & s & "'"
            Case "START WITH" : Return col & " like '" & s & "%'"
            Case "END WITH" : Return col & " like '%" & s & "'"
            Case "NOT CONTAINS" : Return col & " not like '%" & s & "%'"
            Case "NOT EQUALS" : Return col & " not like '" & s & "'"
            Case "DATE COMPARE"
                If Not IsDate(pText) Then Return ""
                Return col & "='" & Date.Parse(pText).ToString("yyyy/MM/dd") & "'"
            Case "=", ">", "<", ">=", "<=", "<>"
                Return col & pKind.Trim & Val(pText).ToString(Globalization.CultureInfo.InvariantCulture)
        End Select
        Return ""
    End Function

    ''' <summary>
    ''' The HAVING clause of the report's two filter rows (column, condition kind, text), joined by
    ''' the operator box (AND / OR): " having (a) AND (b) ", " having (a) " with one row, "" with
    ''' none.
    ''' </summary>
    Public Function GenerateHavingCondition(ByVal pCond1 As ComboBoxEdit, ByVal pCond2 As ComboBoxEdit, ByVal pOperator As ComboBoxEdit,
                                            ByVal pFilter1 As ComboBoxEdit, ByVal pFilter2 As ComboBoxEdit,
                                            ByVal pText1 As Control, ByVal pText2 As Control, ByVal pSchema As DataTable) As String
        Dim t1 As String = HavingTerm(pCond1.Text, pFilter1.Text, pText1.Text, pSchema)
        Dim t2 As String = HavingTerm(pCond2.Text, pFilter2.Text, pText2.Text, pSchema)
        Dim op As String = If(pOperator.Text.Trim.ToUpper = "OR", "OR", "AND")
        If t1.Length > 0 AndAlso t2.Length > 0 Then Return " having (" & t1 & ") " & op & " (" & t2 & ") "
        If t1.Length > 0 Then Return " having (" & t1 & ") "
        If t2.Length > 0 Then Return " having (" & t2 & ") "
        Return ""
    End Function

#End Region

#Region "Amount in words"

    Private Shared ReadOnly Ones As String() = {"", "One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten",
        "Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen"}
    Private Shared ReadOnly Tens As String() = {"", "", "Twenty", "Thirty", "Forty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety"}

    Private Shared Function BelowHundred(ByVal n As Long) As String
        If n < 20 Then Return Ones(CInt(n))
        Return (Tens(CInt(n \ 10)) & " " & Ones(CInt(n Mod 10))).Trim
    End Function

    Private Shared Function IndianWords(ByVal n As Long) As String
        Dim parts As New List(Of String)
        If n >= 10000000 Then parts.Add(IndianWords(n \ 10000000) & " Crore") : n = n Mod 10000000
        If n >= 100000 Then parts.Add(BelowHundred(n \ 100000) & " Lakh") : n = n Mod 100000
        If n >= 1000 Then parts.Add(BelowHundred(n \ 1000) & " Thousand") : n = n Mod 1000
        If n >= 100 Then parts.Add(Ones(CInt(n \ 100)) & " Hundred") : n = n Mod 100
        If n > 0 Then parts.Add(BelowHundred(n))
        Return String.Join(" ", parts)
    End Function

    ''' <summary>
    ''' An amount in Indian words for a report, e.g. 1234567.5 gives "Rupees Twelve Lakh Thirty Four
    ''' Thousand Five Hundred Sixty Seven and Fifty Paise Only"; the sign is dropped, paise are
    ''' rounded to two places, zero (or a value that is not a number) gives "".
    ''' </summary>
    Public Function RupeesToWords(ByVal pAmount As Object) As String
        Dim amt As Decimal
        If pAmount Is Nothing OrElse IsDBNull(pAmount) OrElse Not Decimal.TryParse(Convert.ToString(pAmount, Globalization.CultureInfo.InvariantCulture), Globalization.NumberStyles.Any, Globalization.CultureInfo.InvariantCulture, amt) Then Return ""
        amt = Math.Round(Math.Abs(amt), 2, MidpointRounding.AwayFromZero)
        Dim rupees As Long = CLng(Math.Truncate(amt))
        Dim paise As Long = CLng((amt - rupees) * 100)
        If rupees = 0 AndAlso paise = 0 Then Return ""
        Dim s As String = ""
        If rupees > 0 Then s = "Rupees " & IndianWords(rupees)
        If paise > 0 Then s &= If(s.Length > 0, " and ", "") & BelowHundred(paise) & " Paise"
        Return s & " Only"
    End Function

#End Region

#Region "Lookups"

    ''' <summary>
    ''' The accounts of the party groups of the checked accounts (see GetPartyGroupIDs), for an
    ''' IN (...) list.
    ''' </summary>
    Public Function GetGroupAccounts(ByVal pAccountIDs As Object, ByVal mySqlConn As MySqlConnection) As String
        Return GetPartyGroupIDs(pAccountIDs, mySqlConn)
    End Function

    ''' <summary>
    ''' The year databases on the server (garretra followed by the years, e.g. garretra20232024),
    ''' in name order.
    ''' </summary>
    Public Function GetRunningDatabases(ByVal mySqlConn As MySqlConnection) As ArrayList
        Dim list As New ArrayList
        Try
            Using cmd As New MySqlCommand("SELECT SCHEMA_NAME FROM information_schema.SCHEMATA WHERE SCHEMA_NAME REGEXP '^garretra[0-9]{8}$' ORDER BY SCHEMA_NAME;", mySqlConn)
                Using rd As MySqlDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        list.Add(rd.GetString(0))
                    End While
                End Using
            End Using
        Catch ex As Exception
            ShowError("GetRunningDatabases", ex)
        End Try
        Return list
    End Function

    ''' <summary>The id (stktype.TrnasID) of a stock type by its name; 0 when there is none.</summary>
    Public Function GetStockTypeID(ByVal pStockType As String, ByVal mySqlConn As MySqlConnection) As Integer
        Try
            Using cmd As New MySqlCommand("SELECT TrnasID FROM stktype WHERE stktypes=@name LIMIT 1;", mySqlConn)
                cmd.Parameters.AddWithValue("@name", If(pStockType, "").Trim)
                Dim o As Object = cmd.ExecuteScalar()
                If o IsNot Nothing AndAlso Not IsDBNull(o) Then Return CInt(o)
            End Using
        Catch ex As Exception
            ShowError("GetStockTypeID", ex)
        End Try
        Return 0
    End Function

    ''' <summary>The module (stktype.module) of a stock type by its name; "" when there is none.</summary>
    Public Function GetStockTypeModule(ByVal pStockType As String, ByVal mySqlConn As MySqlConnection) As String
        Try
            Using cmd As New MySqlCommand("SELECT `module` FROM stktype WHERE stktypes=@name LIMIT 1;", mySqlConn)
                cmd.Parameters.AddWithValue("@name", If(pStockType, "").Trim)
                Return Convert.ToString(cmd.ExecuteScalar())
            End Using
        Catch ex As Exception
            ShowError("GetStockTypeModule", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The id of a company by its name (companymaster.CoName), in pDatabase when one is given,
    ''' else on the connection's database; 0 when there is none.
    ''' </summary>
    Public Function GetCompanyID(ByVal pCompanyName As String, ByVal mySqlConn As MySqlConnection, Optional ByVal pDatabase As String = "") As Integer
        Try
            Dim table As String = If(pDatabase.Trim.Length > 0, "`" & pDatabase.Replace("`", "") & "`.companymaster", "companymaster")
            Using cmd As New MySqlCommand("SELECT TrnasID FROM " & table & " WHERE CoName=@name LIMIT 1;", mySqlConn)
                cmd.Parameters.AddWithValue("@name", If(pCompanyName, "").Trim)
                Dim o As Object = cmd.ExecuteScalar()
                If o IsNot Nothing AndAlso Not IsDBNull(o) Then Return CInt(o)
            End Using
        Catch ex As Exception
            ShowError("GetCompanyID", ex)
        End Try
        Return 0
    End Function

#End Region

End Class
