' Shows a modal checklist of the field names of one master table, so a caller can pick fields and
' get its choice back as a comma-separated string. LoadLister must be called to open it. It
' creates the Services fetcher, fills the grid through LoadFields, ticks the fields already in the
' caller's list, saves that list for Cancel, then blocks in ShowDialog and returns sOutPut. After
' construction, only the OK and Cancel handlers write sOutPut, and both close the form; the
' FormClosed handler then disposes Services and the form itself. MASTER_ENUM, set by LoadFields,
' decides whether OK returns bare names or "a;b" pairs.
Imports MySql.Data.MySqlClient
Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid

Public Class mstListerFrm
    ''' <summary>
    ''' Result that LoadLister returns; it starts as "" so closing the window without OK or Cancel
    ''' returns an empty string.
    ''' </summary>
    Private sOutPut As String

    ''' <summary>
    ''' Caller's original field list, handed back by the Cancel button either unchanged or paired
    ''' with cCancelId.
    ''' </summary>
    Private cCancel As String ''cancel string after close
    ''' <summary>
    ''' Comma-separated ids matched by position to cCancel; when non-empty, Cancel returns
    ''' "id;field" pairs instead of bare names.
    ''' </summary>
    Private cCancelId As String ''cancel string after close
    ''' <summary>
    ''' Passed to every list query so it can read from a database other than the connection's
    ''' current one; "" means no switch.
    ''' </summary>
    Private _DatabaseName As String = ""
    ''' <summary>
    ''' Records which master was loaded; btnOk only tells MenuName apart from every other value.
    ''' </summary>
    Private MASTER_ENUM As mstListerFrm.EnumMasters

    ''' <summary>
    ''' Built in each LoadLister call from the connection's current database name and disposed in
    ''' FormClosed.
    ''' </summary>
    Private Services As RaldaDor.Services.Fetch

#Region " Form Constructor "
    ''' <summary>
    ''' Create a new object of the <see cref="mstListerFrm"/> class.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.sOutPut = ""
        ' Stays None until LoadFields sets it, so OK with nothing loaded takes the bare-name
        ' branch.
        Me.MASTER_ENUM = EnumMasters.None

    End Sub
#End Region


#Region " Form Load "
    ''' <summary>
    ''' Open Master Field Lister as a Dialog
    ''' </summary>
    ''' <param name="parent">Master Field Lister Form Parent - <see cref="Form"/></param>
    ''' <param name="EnumMaster">Master Field Lister <see cref="EnumMasters"/></param>
    ''' <param name="mysqlconn">MySql Conn</param>
    ''' <param name="pRefFields">Current Filed List</param>
    Public Function LoadLister(ByVal parent As Form, _
                                ByVal EnumMaster As mstListerFrm.EnumMasters, _
                                ByVal mysqlconn As MySqlConnection, _
                                ByVal pRefFields As String, _
                                Optional ByVal DatabaseName As String = "", _
                                Optional ByVal pRefId As String = "") As String

        ' Must exist before LoadFields runs, because every query there goes through it.
        Services = New RaldaDor.Services.Fetch(mysqlconn.Database)

        ' Stored before LoadFields because each query there reads _DatabaseName.
        Me._DatabaseName = DatabaseName

        'SET FORM TEXT
        Select Case EnumMaster
            ' None has no case, so the designer's title is kept for it.
            Case EnumMasters.Account
                Me.Text = "Master Field Lister of Account Master"
            Case EnumMasters.AccountGroup
                Me.Text = "Master Field Lister of Account Group"
            Case EnumMasters.City
                Me.Text = "Master Field Lister of City Master"
            Case EnumMasters.EmployeeMaster
                Me.Text = "Master Field Lister of Employee Master"
            Case EnumMasters.Haste
                Me.Text = "Master Field Lister of Haste Master"
            Case EnumMasters.ItemMaster
                Me.Text = "Master Field Lister of Item/Quality Master"
            Case EnumMasters.State
                Me.Text = "Master Field Lister of State Master"
            Case EnumMasters.Transporter
                Me.Text = "Master Field Lister of Transporter Master"
            Case EnumMasters.CompanyMaster
                Me.Text = "Master Field Lister of Company Master"
            Case EnumMasters.DesignMaster
                Me.Text = "Master Field Lister of Design Master"
            Case EnumMasters.MenuMaster
                Me.Text = "Master Field Lister of Menu Master"
            Case EnumMasters.GroupName
                Me.Text = "Master Field Lister of Group Master"
            Case EnumMasters.Broker
                Me.Text = "Master Field Lister of Broker Master"
            Case EnumMasters.AcGpName
                Me.Text = "Master Field Lister of Account Group Master"
            Case EnumMasters.AreaMaster
                Me.Text = "Master Field Lister of Area Master"
            Case EnumMasters.AcGrp
                Me.Text = "Master Field Lister of Account Group Master"
            Case EnumMasters.MenuName
                Me.Text = "Master Field Lister of Menu Master"
        End Select

        'LOAD FIELDS
        LoadFields(EnumMaster, mysqlconn)

        'GET AND CHECK SELECTED FIELDS
        GetSelectedFields(pRefFields)

        ''cancel
        cCancel = pRefFields
        ' Both are saved before ShowDialog because btnCancel reads them while the dialog is open.
        cCancelId = pRefId

        ' Blocks until OK, Cancel or the close box ends the dialog; by then FormClosed has
        ' disposed the form, but sOutPut is a plain string field and can still be read.
        Me.ShowDialog(parent)

        Return sOutPut
    End Function
#End Region

#Region " Get And Check Selected Fields "
    ''' <summary>
    ''' Get Selected Fields from Master Field Lister Form Open
    ''' </summary>
    ''' <param name="pinString">Selected Fileds List</param>
    Private Sub GetSelectedFields(ByVal pinString As String)
        Dim mAryData() As String
        Try
            ' An empty list leaves every row unticked.
            If pinString <> "" Then

                'split with , and then store into Var
                If pinString.Contains(",") = True Then
                    mAryData = pinString.Split(",")
                Else
                    ReDim mAryData(0)
                    mAryData(0) = pinString
                End If

                'Call Select Fields
                CheckSelctedFields(mAryData)
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message & " - GetSelectedFields", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            mAryData = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Check Selected Fields on Form Open 
    ''' </summary>
    Private Sub CheckSelctedFields(ByVal pAry() As String)
        Dim CalRowNo As Integer = 0
        Try
            ' Each name is looked up on its own; a name that repeats just ticks the same row
            ' again, and names that are not found are skipped.
            For i As Integer = 0 To pAry.Length - 1

                'GET FIELD ROW NO
                CalRowNo = GetFieldRow(pAry(i))

                ' GetFieldRow returns -1 when nothing matches, and its search starts at row 1, so
                ' this test only filters out the not-found case.
                If CalRowNo > 0 Then
                    'Call Select Field
                    Me.grdLst.flx.SetCellCheck(CalRowNo, 1, CheckEnum.Checked)
                End If
            Next

        Catch ex As Exception
            MessageBox.Show(ex.Message & " - CheckSelctedFields", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Get Field Row No for Checking the Row
    ''' </summary>
    ''' <param name="pfldName">Field Name</param>
    ''' <returns>Row Number</returns>
    Private Function GetFieldRow(ByVal pfldName As String) As Integer
        Dim pRowNo As Integer = -1
        Try
            With Me.grdLst.flx

                ' Starts at 1 to skip header row 0; the first match wins, so if two rows show the
                ' same name only the upper one is found.
                For i As Integer = 1 To .Rows.Count - 1

                    ' Whole-string comparison against the text shown in column 3 that ignores
                    ' case, so "city" matches "CITY" but not "CityName".
                    If .GetDataDisplay(i, 3).ToUpper = pfldName.ToUpper Then
                        pRowNo = i
                        Exit For
                    End If
                Next
            End With


        Catch ex As Exception
            MessageBox.Show(ex.Message & " - GetFieldRow", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

        ' -1 when nothing matched or the search threw.
        Return pRowNo
    End Function
#End Region

#Region "Form Close"
    ''' <summary>
    ''' Runs after either button or the close box; because the form is disposed here, an instance
    ''' cannot be shown again after one LoadLister call.
    ''' </summary>
    Private Sub mstListerFrm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'Release all resources
        Me.Services.Dispose()

        Me.Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#Region " Load Fields to Grid "

    ''' <summary>
    ''' Builds a list with one row per column of the chosen master's query result and loads it into
    ''' the grid; a query error is only shown, so the grid may be left empty.
    ''' </summary>
    Private Sub LoadFields(ByVal EnumMaster As mstListerFrm.EnumMasters, ByVal mysqlconn As MySqlConnection)
        'Create Temp Table with Column Header
        Dim ldt As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Each row holds "" and then a source column name, so a query returning columns Id and
            ' Name yields two rows.
            ldt.Columns.Add("Fields", GetType(String))
            ldt.Columns.Add("Temp", GetType(String))

            'SET MASTER ENUM
            Select Case EnumMaster
                ' In the cases that build ldt, only the result's column names and table name are
                ' used, never its data rows.
                Case EnumMasters.Account
                    Me.MASTER_ENUM = EnumMasters.MenuMaster
                    For Each lCol As DataColumn In Me.Services.Rep_AcMasterLister(0, mysqlconn, _DatabaseName).Columns
                        Dim lRow As DataRow = ldt.NewRow
                        lRow(0) = ""
                        lRow(1) = lCol.ColumnName
                        ldt.Rows.Add(lRow)
                    Next
                    ldt.TableName = Services.Rep_AcMasterLister(0, mysqlconn, _DatabaseName).TableName
                    Me.grdLst.LoadCursor(ldt, "", False, 0, False, "", "SELECTION", "sFieldText")
                Case EnumMasters.AccountGroup
                    Me.MASTER_ENUM = EnumMasters.AccountGroup
                    For Each lCol As DataColumn In Me.Services.Rep_AcGrPMasterLister(0, mysqlconn, _DatabaseName).Columns
                        Dim lRow As DataRow = ldt.NewRow
                        lRow(0) = ""
                        lRow(1) = lCol.ColumnName
                        ldt.Rows.Add(lRow)
                    Next
                    ldt.TableName = Me.Services.Rep_AcGrPMasterLister(0, mysqlconn, _DatabaseName).TableName
                    Me.grdLst.LoadCursor(ldt, "", False, 0, False, "", "SELECTION", "sFieldText")
                Case EnumMasters.GroupName
                    Me.MASTER_ENUM = EnumMasters.GroupName
                    For Each lCol As DataColumn In Me.Services.Rep_GrMasterLister(0, mysqlconn, _DatabaseName).Columns
                        Dim lRow As DataRow = ldt.NewRow
                        lRow(0) = ""
                        lRow(1) = lCol.ColumnName
                        ldt.Rows.Add(lRow)
                    Next
                    ldt.TableName = Me.Services.Rep_GrMasterLister(0, mysqlconn, _DatabaseName).TableName
                    Me.grdLst.LoadCursor(ldt, "", False, 0, False, "", "SELECTION", "sFieldText")
                Case EnumMasters.City
                    Me.MASTER_ENUM = EnumMasters.City
                    For Each lCol As DataColumn In Me.Services.Rep_CityMasterLister(0, mysqlconn, _DatabaseName).Columns
                        Dim lRow As DataRow = ldt.NewRow
                        lRow(0) = ""
                        lRow(1) = lCol.ColumnName
                        ldt.Rows.Add(lRow)
                    Next
                    ldt.TableName = Me.Services.Rep_CityMasterLister(0, mysqlconn, _DatabaseName).TableName
                    Me.grdLst.LoadCursor(ldt, "", False, 0, False, "", "SELECTION", "sFieldText")
                Case EnumMasters.EmployeeMaster
                    Me.MASTER_ENUM = EnumMasters.EmployeeMaster
                Case EnumMasters.Haste
                    Me.MASTER_ENUM = EnumMasters.Haste
                    For Each lCol As DataColumn In Me.Services.Rep_HasteMasterLister(0, mysqlconn, _DatabaseName).Columns
                        Dim lRow As DataRow = ldt.NewRow
                        lRow(0) = ""
                        lRow(1) = lCol.ColumnName
                        ldt.Rows.Add(lRow)
                    Next
                    ldt.TableName = Me.Services.Rep_HasteMasterLister(0, mysqlconn, _DatabaseName).TableName
                    Me.grdLst.LoadCursor(ldt, "", False, 0, False, "", "SELECTION", "sFieldText")
                Case EnumMasters.ItemMaster
                    Me.MASTER_ENUM = EnumMasters.ItemMaster
                    For Each lCol As DataColumn In Me.Services.Rep_ItemMasterLister(0, mysqlconn, _DatabaseName).Columns
                        Dim lRow As DataRow = ldt.NewRow
                        lRow(0) = ""
                        lRow(1) = lCol.ColumnName
                        ldt.Rows.Add(lRow)
                    Next
                    ldt.TableName = Me.Services.Rep_ItemMasterLister(0, mysqlconn, _DatabaseName).TableName
                    Me.grdLst.LoadCursor(ldt, "", False, 0, False, "", "SELECTION", "sFieldText")
                Case EnumMasters.State
                    Me.MASTER_ENUM = EnumMasters.State
                    For Each lCol As DataColumn In Me.Services.Rep_StateMasterLister(0, mysqlconn, _DatabaseName).Columns
                        Dim lRow As DataRow = ldt.NewRow
                        lRow(0) = ""
                        lRow(1) = lCol.ColumnName
                        ldt.Rows.Add(lRow)
                    Next
                    ldt.TableName = Me.Services.Rep_StateMasterLister(0, mysqlconn, _DatabaseName).TableName
                    Me.grdLst.LoadCursor(ldt, "", False, 0, False, "", "SELECTION", "sFieldText")
                Case EnumMasters.Transporter
                    Me.MASTER_ENUM = EnumMasters.Transporter
                    For Each lCol As DataColumn In Me.Services.Rep_TransMasterLister(0, mysqlconn, _DatabaseName).Columns
                        Dim lRow As DataRow = ldt.NewRow
                        lRow(0) = ""
                        lRow(1) = lCol.ColumnName
                        ldt.Rows.Add(lRow)
                    Next
                    ldt.TableName = Me.Services.Rep_TransMasterLister(0, mysqlconn, _DatabaseName).TableName
                    Me.grdLst.LoadCursor(ldt, "", False, 0, False, "", "SELECTION", "sFieldText")
                Case EnumMasters.CompanyMaster
                    Me.MASTER_ENUM = EnumMasters.CompanyMaster
                    For Each lCol As DataColumn In Me.Services.Rep_CompanyMasterLister(0, mysqlconn, _DatabaseName).Columns
                        Dim lRow As DataRow = ldt.NewRow
                        lRow(0) = ""
                        lRow(1) = lCol.ColumnName
                        ldt.Rows.Add(lRow)
                    Next
                    ldt.TableName = Me.Services.Rep_CompanyMasterLister(0, mysqlconn, _DatabaseName).TableName
                    Me.grdLst.LoadCursor(ldt, "", False, 0, False, "", "SELECTION", "sFieldText")
                Case EnumMasters.DesignMaster
                    Me.MASTER_ENUM = EnumMasters.DesignMaster
                    For Each lCol As DataColumn In Me.Services.Rep_DesignMasterLister(0, mysqlconn, _DatabaseName).Columns
                        Dim lRow As DataRow = ldt.NewRow
                        lRow(0) = ""
                        lRow(1) = lCol.ColumnName
                        ldt.Rows.Add(lRow)
                    Next
                    ldt.TableName = Me.Services.Rep_DesignMasterLister(0, mysqlconn, _DatabaseName).TableName
                    Me.grdLst.LoadCursor(ldt, "", False, 0, False, "", "SELECTION", "sFieldText")
                Case EnumMasters.MenuMaster
                    Me.MASTER_ENUM = EnumMasters.MenuMaster
                    For Each lCol As DataColumn In Me.Services.Rep_MenuMasterLister(0, mysqlconn, _DatabaseName).Columns
                        Dim lRow As DataRow = ldt.NewRow
                        lRow(0) = ""
                        lRow(1) = lCol.ColumnName
                        ldt.Rows.Add(lRow)
                    Next
                    ldt.TableName = Me.Services.Rep_MenuMasterLister(0, mysqlconn, _DatabaseName).TableName
                    Me.grdLst.LoadCursor(ldt, "", False, 0, False, "", "SELECTION", "sFieldText")
                Case EnumMasters.Broker
                    Me.MASTER_ENUM = EnumMasters.Broker
                    For Each lCol As DataColumn In Me.Services.Rep_BrokerMasterLister(0, mysqlconn, _DatabaseName).Columns
                        Dim lRow As DataRow = ldt.NewRow
                        lRow(0) = ""
                        lRow(1) = lCol.ColumnName
                        ldt.Rows.Add(lRow)
                    Next
                    ldt.TableName = Me.Services.Rep_BrokerMasterLister(0, mysqlconn, _DatabaseName).TableName
                    Me.grdLst.LoadCursor(ldt, "", False, 0, False, "", "SELECTION", "sFieldText")
                Case EnumMasters.AcGpName
                    Me.MASTER_ENUM = EnumMasters.AcGpName
                    For Each lCol As DataColumn In Me.Services.Rep_GrpMasterLister(0, mysqlconn, _DatabaseName).Columns
                        Dim lRow As DataRow = ldt.NewRow
                        lRow(0) = ""
                        lRow(1) = lCol.ColumnName
                        ldt.Rows.Add(lRow)
                    Next
                    ldt.TableName = Me.Services.Rep_GrpMasterLister(0, mysqlconn, _DatabaseName).TableName
                    Me.grdLst.LoadCursor(ldt, "", False, 0, False, "", "SELECTION", "sFieldText")
                Case EnumMasters.AreaMaster
                    Me.MASTER_ENUM = EnumMasters.AreaMaster
                    For Each lCol As DataColumn In Me.Services.Rep_AreaMasterLister(0, mysqlconn, _DatabaseName).Columns
                        Dim lRow As DataRow = ldt.NewRow
                        lRow(0) = ""
                        lRow(1) = lCol.ColumnName
                        ldt.Rows.Add(lRow)
                    Next
                    ldt.TableName = Me.Services.Rep_AreaMasterLister(0, mysqlconn, _DatabaseName).TableName
                    Me.grdLst.LoadCursor(ldt, "", False, 0, False, "", "SELECTION", "sFieldText")
                Case EnumMasters.AcGrp
                    Me.MASTER_ENUM = EnumMasters.AcGrp
                    ' AcGrp and MenuName pass the query's own rows to the grid instead of a list
                    ' of its column names, so the checklist shows data values.
                    ldt.TableName = Me.Services.Rep_AcGrp(0, mysqlconn, _DatabaseName).TableName
                    Me.grdLst.LoadCursor(Me.Services.Rep_AcGrp(0, mysqlconn, _DatabaseName), "", False, 0, False, "", "SELECTION", "sFieldText")
                Case EnumMasters.MenuName
                    Me.MASTER_ENUM = EnumMasters.MenuName
                    ' Uses this form's own Rep_MenuNameLister rather than a Services method.
                    ldt.TableName = Me.Rep_MenuNameLister(0, mysqlconn, _DatabaseName).TableName
                    Me.grdLst.LoadCursor(Me.Rep_MenuNameLister(0, mysqlconn, _DatabaseName), "", False, 0, False, "", "SELECTION", "sFieldText")

            End Select


        Catch ex As Exception
            MessageBox.Show(ex.Message & " - LoadFields", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Runs even when a query throws, so the wait cursor is always restored.
            ldt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub
#End Region

#Region " Button Events "

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Example: cCancel "Name,City" with cCancelId "1,2" gives "1;Name,2;City", the same "a;b"
        ' shape OK produces for MenuName; cCancelId needs at least as many entries as cCancel or
        ' the indexing throws, and nothing here catches it.
        If cCancelId <> "" Then
            sOutPut = ""

            For i As Integer = 0 To cCancel.Split(",").Length - 1
                sOutPut += cCancelId.Split(",")(i).ToString + ";" + cCancel.Split(",")(i).ToString
                If i <> cCancel.Split(",").Length - 1 Then
                    sOutPut += ","
                End If
            Next

        Else
            ' The list goes back exactly as the caller passed it, "" included.
            sOutPut = cCancel
        End If
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            'GET ALL CHECKED FIELDS & ASSIGN TO STRING
            'ASSIGN THUS STRING TO CORRESPONDING TEXTBOX IN APPROPRIATE MASTER

            Select Case Me.MASTER_ENUM
                ' MenuName returns column 2 and column 3 of each ticked row joined by ";", e.g.
                ' ticked rows (1,A) and (3,C) give "1;A,3;C".
                Case EnumMasters.MenuName
                    '<--Get Fields with Ref Fields
                    'get all the checked fields

                    Me.sOutPut = ""
                    With Me.grdLst.flx
                        For r As Integer = 1 To .Rows.Count - 1
                            If .GetCellCheck(r, 1) = CheckEnum.Checked Then
                                Me.sOutPut += .GetDataDisplay(r, 2).ToString() + ";" + .GetDataDisplay(r, 3).ToString() + ","
                            End If
                        Next
                    End With

                    ' Mid drops the last character, the trailing comma; when nothing is ticked the
                    ' string stays "" and Mid is skipped, because a length of -1 would make it
                    ' throw.
                    If Me.sOutPut <> "" Then
                        ''remove last "," of string. example "ABC,XYZ,FDS," remove last ","
                        Me.sOutPut = Mid(Me.sOutPut, 1, Me.sOutPut.Length - 1)
                    End If

                ' Ticked rows A and C give "A,C,", trimmed below to "A,C".
                Case Else
                    ' This branch does not clear sOutPut, so it relies on the field still holding
                    ' "" from the constructor.
                    With Me.grdLst.flx
                        For r As Integer = 1 To .Rows.Count - 1
                            If .GetCellCheck(r, 1) = CheckEnum.Checked Then
                                Me.sOutPut += .GetDataDisplay(r, 3) + ","
                            End If
                        Next
                    End With

                    If Me.sOutPut <> "" Then
                        ''remove last "," of string. example "ABC,XYZ,FDS," remove last ","
                        Me.sOutPut = Mid(Me.sOutPut, 1, Me.sOutPut.Length - 1)
                    End If
            End Select


        Catch ex As Exception
            MessageBox.Show(ex.Message & " - LoadFields", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Finally
            ' Close is in Finally so the dialog ends even when building the string throws, and
            ' whatever sOutPut held at that point is returned.
            Me.Close()
        End Try
    End Sub

#End Region

#Region " Rep_Menu "
    ''' <summary>
    ''' Returns every Menumaster row's id and description. When a database name is given, the shared
    ''' connection is switched to it for the query and then to "defaultsas", so the caller's
    ''' connection is left pointing at "defaultsas".
    ''' </summary>
    Public Function Rep_MenuNameLister(ByVal pCompanyid As Integer, ByVal mysqlconn As MySqlConnection, Optional ByVal _databasename As String = "") As DataTable
        Dim dtLst As New DataTable
        Dim sqlcmd As String = ""
        If _databasename <> "" Then mysqlconn.ChangeDatabase(_databasename)
        ' Chr(34) forms the MySQL double-quoted literal "'", so CONCAT wraps each description in
        ' single quotes (Sales becomes 'Sales') while keeping the column name MenuDesc.
        sqlcmd = "select trnasid, CONCAT( " & Chr(34) & "'" & Chr(34) & ", MenuDesc," & Chr(34) & "'" & Chr(34) & ") MenuDesc from Menumaster Order by MenuDesc;"

        Try
            Using lCmd As New MySqlDataAdapter(sqlcmd, mysqlconn)
                lCmd.Fill(dtLst)
                ' Named so that LoadFields, which reads TableName, gets "Menumaster".
                dtLst.TableName = "Menumaster"
            End Using
        Catch ex As Exception
            ' Errors are shown and swallowed, so the caller gets an empty table and the database
            ' switch below still runs.
            MessageBox.Show(ex.Message, "Rep_MenuNameLister")
        End Try

        If _databasename <> "" Then mysqlconn.ChangeDatabase("defaultsas")
        Return dtLst
    End Function
#End Region

    ''' <summary>
    ''' Values run from 0 to 17; None is the constructor's default and has no title or load case, so
    ''' with None the grid stays empty.
    ''' </summary>
    Public Enum EnumMasters
        None = 0
        Account = 1
        AccountGroup = 2
        City = 3
        State = 4
        Transporter = 5
        Haste = 6
        ItemMaster = 7
        EmployeeMaster = 8
        CompanyMaster = 9
        DesignMaster = 10
        MenuMaster = 11
        GroupName = 12
        Broker = 13
        AcGpName = 14
        AreaMaster = 15
        AcGrp = 16
        MenuName = 17
    End Enum

End Class
