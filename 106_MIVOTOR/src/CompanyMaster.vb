''' <summary>
''' Master of the companies kept in the years database (table Company on odSystem). Saving a new
''' company also makes its database on the server and, when opened online at start-up
''' (lOnLine), switches odDatabase to it and hands its id back in cCompanyId.
''' </summary>
Public Class CompanyMaster
    Inherits SuperClass

    ''' <summary>
    ''' Set by the caller before the form is shown. When True, Load opens straight into add mode,
    ''' and both Cancel and a successful Save close the form.
    ''' </summary>
    Public lOnLine As Boolean = False
    Public cCompanyId As String = ""

    Private ReadOnly oFields As New List(Of SLGET)
    Private ReadOnly aFieldNames() As String = {"CompanyId", "CompanyName", "Year_Id", "FBeg", "FEnd", "Addr1", "Addr2", "Addr3", "City", "Phone", "Email"}
    ''' <summary>
    ''' Address lines two and three have blank captions, so the three address boxes sit under one
    ''' label.
    ''' </summary>
    Private ReadOnly aCaptions() As String = {"Company Id", "Company Name", "Year", "Year Begins", "Year Ends", "Address", "", "", "City", "Phone", "E-Mail"}

    Public Sub New()
        MyBase.New()
        Text = "Company Master"
        ClientSize = New Size(520, 360)
        StartPosition = FormStartPosition.CenterScreen
        ' Rows are 26 pixels apart. For example, i = 3 (FBeg) puts its box at top 10 + 3*26 = 88
        ' and its label at 90.
        For i As Integer = 0 To aFieldNames.Length - 1
            Dim oLabel As New SLLabel
            oLabel.Text = aCaptions(i)
            oLabel.SetBounds(12, 12 + i * 26, 110, 20)
            Controls.Add(oLabel)
            Dim oField As New SLGET
            oField.Name = "o" & aFieldNames(i)
            oField.SaveToFld = aFieldNames(i)
            ' Indexes 0 and 2 (CompanyId, Year_Id) get a 120-wide box, and every other field gets
            ' 360.
            oField.SetBounds(130, 10 + i * 26, If(i = 0 OrElse i = 2, 120, 360), 20)
            If aFieldNames(i) = "FBeg" OrElse aFieldNames(i) = "FEnd" Then oField.AllowKeys = SLGET.AllowedKeys.DDATE
            If aFieldNames(i) = "Email" Then oField.AllowKeys = SLGET.AllowedKeys.Lowercase
            oField.TabIndex = i
            Controls.Add(oField)
            oFields.Add(oField)
        Next
        oFields(0).MaxLength = 10
        oFields(2).MaxLength = 10
    End Sub

    ''' <summary>
    ''' Finds the field by its position in aFieldNames. A name that is not in the array gives index
    ''' -1, and the list indexer then throws.
    ''' </summary>
    Private Function FieldOf(ByVal cName As String) As SLGET
        Return oFields(Array.IndexOf(aFieldNames, cName))
    End Function

    Private Sub CompanyMaster_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        aMainButtons.AddRange(New String() {"ADD", "EDIT", "SPEC", "EXIT"})
        aEditButtons.AddRange(New String() {"OK", "CANCEL"})
        AddMainButtons()
        AddEditButtons()
        ' Only rows with Status 0 are browsed. Save inserts with Status 0, so a new company shows
        ' up after Refresh.
        oMainCursor = New sqlCursor(" Select * From Company Where Status = 0 Order By CompanyId ", Class1.odSystem.oConnection)
        RecordSet()
        ShowMainButtons()
        Class1.DisableMain(Me)
        If lOnLine Then CompanyMaster_Click_Add()
    End Sub

    Private Sub CompanyMaster_DisplayData() Handles MyBase.DisplayData
        For i As Integer = 0 To aFieldNames.Length - 1
            ' A date is shown as dd/MM/yyyy text, the same pattern DateOf parses back on save, so
            ' an unedited date keeps its value.
            Dim oValue As Object = oMainCursor(aFieldNames(i))
            If TypeOf oValue Is Date Then oValue = CDate(oValue).ToString("dd/MM/yyyy")
            oFields(i).SetValue = oValue
        Next
    End Sub

    Private Sub CompanyMaster_Click_Add() Handles MyBase.Click_Add
        ' Madd is 1 for add, 2 for edit and 0 for browse. Save treats 1 as an insert and any other
        ' value as an update.
        Madd = 1
        Class1.ClearMain(Me)
        Class1.EnableMain(Me)
        ShowEditButtons()
        oFields(0).Focus()
    End Sub

    Private Sub CompanyMaster_Click_Edit() Handles MyBase.Click_Edit
        Madd = 2
        Class1.EnableMain(Me)
        ' The id is the key of the update's Where clause, so it stays locked while editing.
        oFields(0).Enabled = False
        ShowEditButtons()
        oFields(1).Focus()
    End Sub

    Private Sub CompanyMaster_Click_Cancel() Handles MyBase.Click_Cancel
        Madd = 0
        ShowMainButtons()
        Class1.DisableMain(Me)
        RecordSet()
        ' In online mode this closes without a save, so cCompanyId is left as it was.
        If lOnLine Then Close()
    End Sub

    Private Sub CompanyMaster_Click_Spec() Handles MyBase.Click_Spec
        Dim oList As New sqlCursor(" Select CompanyId, CompanyName From Company Where Status = 0 Order By CompanyId ", Class1.odSystem.oConnection)
        ' A positive result is the picked row. oList uses the same filter and order as
        ' oMainCursor, so that row number points at the same company in MoveTo.
        Dim nRow As Integer = Class1.Searchgrid(oList, 1, 1, " Select Company From List", 40, 50, New ArrayList, "", False, "")
        If nRow > 0 Then
            oMainCursor.MoveTo(nRow)
            RecordSet()
        End If
        oList.Close()
    End Sub

    ''' <summary>Date of a dd/MM/yyyy field, or DBNull when blank.</summary>
    Private Function DateOf(ByVal cName As String) As Object
        ' Parsing uses the invariant culture and only the exact dd/MM/yyyy pattern. Blank text,
        ' other layouts or an impossible day such as 31 in February give DBNull, so the column is
        ' stored as null.
        Dim cText As String = Class1.Alltrim(FieldOf(cName).Value)
        Dim dDate As Date
        If Date.TryParseExact(cText, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dDate) Then Return dDate
        Return DBNull.Value
    End Function

    Private Sub CompanyMaster_Click_Save() Handles MyBase.Click_Save
        ' The id is trimmed and upper-cased before checking, so " acme " is saved as ACME.
        Dim cId As String = UCase(Class1.Alltrim(FieldOf("CompanyId").Value))
        ' This accepts ACME_24 but rejects 24ACME (digit first) and ACME-24 (hyphen). It keeps the
        ' id to characters that the later Create Database and use statements take as a bare name.
        If cId = "" OrElse Not cId.All(Function(c) Char.IsLetterOrDigit(c) OrElse c = "_"c) OrElse Char.IsDigit(cId(0)) Then
            Class1.MsgBox("Company Id must be letters, digits or _ and start with a letter")
            FieldOf("CompanyId").Focus()
            Exit Sub
        End If
        ' aValues(i) lines up with aFieldNames(i), so it binds to @p{i}.
        Dim aValues As New List(Of Object)
        For Each cName As String In aFieldNames
            If cName = "FBeg" OrElse cName = "FEnd" Then
                aValues.Add(DateOf(cName))
            ElseIf cName = "CompanyId" Then
                aValues.Add(cId)
            Else
                aValues.Add(Class1.Alltrim(FieldOf(cName).Value))
            End If
        Next
        If Madd = 1 Then
            ' This check has no Status filter, so the id of a company with a nonzero status also
            ' blocks reuse.
            Dim oCheck As New sqlCursor(" Select CompanyId From Company Where CompanyId = @p0 ", Class1.odSystem.oConnection, cId)
            Dim lExists As Boolean = oCheck.RecordCount > 0
            oCheck.Close()
            If lExists Then
                Class1.MsgBox("Company " & cId & " already exists")
                Exit Sub
            End If
            ' The loop builds "@p0, @p1, ..., @p10, ", and the literal 0 for Status closes the
            ' trailing comma.
            Dim cNames As String = String.Join(", ", aFieldNames), cParams As String = ""
            For i As Integer = 0 To aFieldNames.Length - 1
                cParams &= "@p" & i & ", "
            Next
            Class1.ExecuteParams(Class1.odSystem, " Insert Into Company ( " & cNames & ", Status ) Values ( " & cParams & "0 ) ", aValues.ToArray)
            ' The database is created only when none of that name exists. An existing one is
            ' reused as it stands.
            If Not Class1.IsDatabaseExists(cId) Then Class1.oMaster.Execute(" Create Database " & cId, CommandType.Text)
            cCompanyId = cId
            mEntryId = 0
        Else
            Dim cSets As String = ""
            ' The loop starts at 1, so CompanyId stays out of the Set list. All eleven values are
            ' still passed, and @p0 feeds the Where clause.
            For i As Integer = 1 To aFieldNames.Length - 1
                cSets &= If(cSets = "", "", ", ") & aFieldNames(i) & " = @p" & i
            Next
            Class1.ExecuteParams(Class1.odSystem, " Update Company Set " & cSets & " Where CompanyId = @p0 ", aValues.ToArray)
            cCompanyId = cId
        End If
        oMainCursor.Refresh()
        If lOnLine Then
            ' This switches odDatabase to the new or edited company's database before closing, so
            ' the caller continues in it.
            Class1.odDatabase.Execute(" use " & cId, CommandType.Text)
            Close()
            Exit Sub
        End If
        Madd = 0
        ShowMainButtons()
        Class1.DisableMain(Me)
        RecordSet()
    End Sub
End Class

''' <summary>
''' Lists the active companies with the open one marked; Enter or a double click picks one and
''' leaves its id in cCompanyId. Escape keeps the open company.
''' </summary>
Public Class frmCompList
    Inherits Form

    ''' <summary>
    ''' Load presets this to the open company's id, so Escape or closing without a pick leaves that
    ''' company chosen.
    ''' </summary>
    Public cCompanyId As String = ""
    Private WithEvents lvCompany As New ListView

    Public Sub New()
        MyBase.New()
        Text = "Select Company"
        ClientSize = New Size(460, 300)
        StartPosition = FormStartPosition.CenterScreen
        KeyPreview = True
        lvCompany.Dock = DockStyle.Fill
        lvCompany.FullRowSelect = True
        lvCompany.MultiSelect = False
        lvCompany.HideSelection = False
        Controls.Add(lvCompany)
    End Sub

    Private Sub frmCompList_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim cCurrent As String = ""
        If Class1.oCompany IsNot Nothing AndAlso Class1.oCompany.RecordCount > 0 Then cCurrent = Class1.Alltrim(Class1.oCompany("CompanyId"))
        cCompanyId = cCurrent
        ' The query itself flags the open company in the Selected column, which is then hidden.
        Dim oCursor As New sqlCursor(" Select CompanyId, CompanyName, Year_Id, Case When CompanyId = @p0 Then 'Y' Else 'N' End As Selected From Company Where Status = 0 Order By CompanyId ", Class1.odSystem.oConnection, cCurrent)
        Dim oFill As New ListViewData
        oFill.FillListView(lvCompany, oCursor)
        oCursor.Close()
        ' This hides the Selected flag column, which is the fourth column.
        If lvCompany.Columns.Count > 3 Then lvCompany.Columns(3).Width = 0
        For Each oItem As ListViewItem In lvCompany.Items
            ' When no company is open, the first row is preselected, so Enter picks it.
            If oItem.Text = cCurrent OrElse (cCurrent = "" AndAlso oItem.Index = 0) Then
                oItem.Selected = True
                oItem.EnsureVisible()
            End If
        Next
    End Sub

    Private Sub PickCompany()
        ' With nothing selected, the preset id from Load is kept.
        If lvCompany.SelectedItems.Count > 0 Then cCompanyId = lvCompany.SelectedItems(0).Text
        Close()
    End Sub

    Private Sub lvCompany_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvCompany.DoubleClick
        PickCompany()
    End Sub

    ''' <summary>
    ''' KeyPreview, set in the constructor, lets the form see Enter and Escape while the list has
    ''' focus.
    ''' </summary>
    Private Sub frmCompList_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            PickCompany()
        ElseIf e.KeyCode = Keys.Escape Then
            Close()
        End If
    End Sub
End Class
