''' <summary>
''' Base of the master forms. It carries the button bar (Add, Edit, Delete, Spec, Print, Exit in
''' browse mode; OK and Cancel in edit mode), raises one event per button, and keeps the form's
''' record cursor oMainCursor with the entry mode Madd (0 browse, 1 add, 2 edit). A form fills
''' aMainButtons/aEditButtons with the button names it wants ("ADD", "EDIT", "DELETE", "SPEC",
''' "PRINT", "EXIT", "OK", "CANCEL"), lays them out with AddMainButtons/AddEditButtons and switches
''' with ShowMainButtons/ShowEditButtons. RecordSet shows the cursor's current row by raising
''' DisplayData, or clears the fields when the cursor has no rows. PageUp/PageDown/Home/End move
''' through the records in browse mode.
''' </summary>
Public Class SuperClass
    Inherits Form

    Public Enum ShowAddBtn
        YES = 1
        NO = 2
    End Enum
    Public Enum ShowEditBtn
        YES = 1
        NO = 2
    End Enum
    Public Enum ShowDelBtn
        YES = 1
        NO = 2
    End Enum
    Public Enum ShowSpecBtn
        YES = 1
        NO = 2
    End Enum
    Public Enum ShowPrintBtn
        YES = 1
        NO = 2
    End Enum

    Public Event Click_Add()
    Public Event Click_Edit()
    Public Event Click_Delete()
    Public Event Click_Spec()
    Public Event Click_Print()
    Public Event Click_Exit()
    Public Event Click_Save()
    Public Event Click_Cancel()
    Public Event DisplayData()

    Public WithEvents cmdAdd As New Button
    Public WithEvents cmdEdit As New Button
    Public WithEvents cmdDelete As New Button
    Public WithEvents cmdSpec As New Button
    Public WithEvents cmdPrint As New Button
    Public WithEvents cmdExit As New Button
    Public WithEvents CmdOk As New Button
    Public WithEvents cmdCancel As New Button
    ''' <summary>Help line at the bottom of the form.</summary>
    Public oMsgBott As New Label

    Public aMainButtons As New ArrayList
    Public aEditButtons As New ArrayList
    ''' <summary>0 browse, 1 adding, 2 editing.</summary>
    Public Madd As Integer = 0
    Public oMainCursor As sqlCursor

    Public mAddBtn As ShowAddBtn = ShowAddBtn.YES
    Public mEditBtn As ShowEditBtn = ShowEditBtn.YES
    Public mDelBtn As ShowDelBtn = ShowDelBtn.YES
    Public mSpecBtn As ShowSpecBtn = ShowSpecBtn.YES
    Public mPrintBtn As ShowPrintBtn = ShowPrintBtn.NO

    ''' <summary>Module code the form's rows carry in cModCodeFld ("" when the table holds one module).</summary>
    Public cModCode As String = ""
    Public cModCodeFld As String = ""
    ''' <summary>Table and id field of the form's rows.</summary>
    Public cSaveToTbl As String = ""
    Public cBaseIdFldName As String = ""
    Public cBaseDbLevel As String = ""
    ''' <summary>Value put in the first field when the form is opened from another form's field.</summary>
    Public cDefValue As String = ""
    ''' <summary>Set when opened from another form's field: start adding and close after saving.</summary>
    Public mOnLine As Boolean = False
    ''' <summary>Id of the entry added last; handed back to the form that opened this one.</summary>
    Public mEntryId As Integer = 0
    Public oGrossAmt As Object
    Public oFinalAmt As Object
    ''' <summary>Name of the menu item that opened the form, under which the user rights are kept.</summary>
    Public cMenuAlias As String = ""

    Public Sub New()
        MyBase.New()
        KeyPreview = True
        Dim aButtons() As Button = {cmdAdd, cmdEdit, cmdDelete, cmdSpec, cmdPrint, cmdExit, CmdOk, cmdCancel}
        Dim aTexts() As String = {"&Add", "&Edit", "&Delete", "&Spec", "&Print", "E&xit", "&OK", "&Cancel"}
        Dim aNames() As String = {"cmdAdd", "cmdEdit", "cmdDelete", "cmdSpec", "cmdPrint", "cmdExit", "CmdOk", "cmdCancel"}
        For i As Integer = 0 To aButtons.Length - 1
            aButtons(i).Text = aTexts(i)
            aButtons(i).Name = aNames(i)
            aButtons(i).Size = New Size(67, 23)
            aButtons(i).TabIndex = 500 + i
            aButtons(i).Visible = False
            Controls.Add(aButtons(i))
        Next
        oMsgBott.Name = "oMsgBott"
        oMsgBott.Dock = DockStyle.Bottom
        oMsgBott.Height = 18
        Controls.Add(oMsgBott)
    End Sub

    Public Property ModuleCode() As String
        Get
            Return cModCode
        End Get
        Set(ByVal value As String)
            cModCode = value
        End Set
    End Property

    Public Property ModCodeFld() As String
        Get
            Return cModCodeFld
        End Get
        Set(ByVal value As String)
            cModCodeFld = value
        End Set
    End Property

    Public Property BaseTableName() As String
        Get
            Return cSaveToTbl
        End Get
        Set(ByVal value As String)
            cSaveToTbl = value
        End Set
    End Property

    Public Property BaseFieldName() As String
        Get
            Return cBaseIdFldName
        End Get
        Set(ByVal value As String)
            cBaseIdFldName = value
        End Set
    End Property

    Public Property BaseDbLevel() As String
        Get
            Return cBaseDbLevel
        End Get
        Set(ByVal value As String)
            cBaseDbLevel = value
        End Set
    End Property

    Private Function ButtonOf(ByVal cName As String) As Button
        Select Case UCase(Class1.Alltrim(cName))
            Case "ADD" : Return cmdAdd
            Case "EDIT" : Return cmdEdit
            Case "DELETE" : Return cmdDelete
            Case "SPEC" : Return cmdSpec
            Case "PRINT" : Return cmdPrint
            Case "EXIT" : Return cmdExit
            Case "OK", "SAVE" : Return CmdOk
            Case "CANCEL" : Return cmdCancel
        End Select
        Return Nothing
    End Function

    ''' <summary>Puts the buttons of a list side by side along the bottom edge, right-aligned.</summary>
    Private Sub LayoutButtons(ByVal aList As ArrayList)
        Dim aButtons As New List(Of Button)
        For Each cName As Object In aList
            Dim oButton As Button = ButtonOf(CStr(cName))
            If oButton IsNot Nothing AndAlso Not aButtons.Contains(oButton) Then aButtons.Add(oButton)
        Next
        Dim nLeft As Integer = ClientSize.Width - aButtons.Count * 72 - 4
        Dim nTop As Integer = ClientSize.Height - oMsgBott.Height - 27
        For Each oButton As Button In aButtons
            oButton.Location = New Point(Math.Max(0, nLeft), Math.Max(0, nTop))
            oButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
            oButton.BringToFront()
            nLeft += 72
        Next
    End Sub

    Public Sub AddMainButtons()
        LayoutButtons(aMainButtons)
    End Sub

    Public Sub AddEditButtons()
        LayoutButtons(aEditButtons)
    End Sub

    Private Sub SetButtons(ByVal aShow As ArrayList)
        For Each oButton As Button In New Button() {cmdAdd, cmdEdit, cmdDelete, cmdSpec, cmdPrint, cmdExit, CmdOk, cmdCancel}
            oButton.Visible = False
        Next
        For Each cName As Object In aShow
            Dim oButton As Button = ButtonOf(CStr(cName))
            If oButton IsNot Nothing Then oButton.Visible = True
        Next
    End Sub

    ''' <summary>Browse mode: the main buttons show, OK and Cancel hide.</summary>
    Public Sub ShowMainButtons()
        SetButtons(aMainButtons)
    End Sub

    ''' <summary>Edit mode: only OK and Cancel show.</summary>
    Public Sub ShowEditButtons()
        SetButtons(aEditButtons)
    End Sub

    ''' <summary>Shows the current record, or clears the fields when the cursor is empty.</summary>
    Public Sub RecordSet()
        If oMainCursor IsNot Nothing AndAlso oMainCursor.RecordCount > 0 Then
            If oMainCursor.Eof Then oMainCursor.MoveLast()
            RaiseEvent DisplayData()
        Else
            Class1.ClearMain(Me)
        End If
    End Sub

    Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdAdd.Click
        RaiseEvent Click_Add()
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdEdit.Click
        RaiseEvent Click_Edit()
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdDelete.Click
        RaiseEvent Click_Delete()
    End Sub

    Private Sub cmdSpec_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdSpec.Click
        RaiseEvent Click_Spec()
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdPrint.Click
        RaiseEvent Click_Print()
    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
        RaiseEvent Click_Exit()
        If Not IsDisposed Then Close()
    End Sub

    Private Sub CmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdOk.Click
        RaiseEvent Click_Save()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        RaiseEvent Click_Cancel()
    End Sub

    ''' <summary>Record keys in browse mode: PageUp/PageDown one record, Home/End first/last.</summary>
    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        If Madd = 0 AndAlso oMainCursor IsNot Nothing AndAlso oMainCursor.RecordCount > 0 Then
            Dim nRec As Integer = oMainCursor.RecNo
            Select Case e.KeyCode
                Case Keys.PageDown : nRec = Math.Min(nRec + 1, oMainCursor.RecordCount)
                Case Keys.PageUp : nRec = Math.Max(nRec - 1, 1)
                Case Keys.Home : If e.Control Then nRec = 1
                Case Keys.End : If e.Control Then nRec = oMainCursor.RecordCount
            End Select
            If nRec <> oMainCursor.RecNo Then
                oMainCursor.MoveTo(nRec)
                RecordSet()
                e.Handled = True
            End If
        End If
        MyBase.OnKeyDown(e)
    End Sub
End Class
