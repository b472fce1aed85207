' Shared helpers on Class1 that check for databases and tables in the SQL Server catalogues, walk
' Windows Forms control trees to clear, enable or disable inputs, open modal dialogs for login,
' company choice, search and cursor browsing, and spell amounts out in words using Indian place
' names. Each database check opens a sqlCursor, reads RecordCount and closes the cursor. The form
' walkers recurse into tab pages, tab controls, panels and (except in EnableMain) group boxes, and
' set values on leaf controls. CompanyChange ties together the shared odDatabase, odSystem,
' oCompany, aMasterModule and oMenuBar objects. RupeesToWord builds its text from ConvertHundreds,
' ConvertTens and ConvertDigit.
Imports sysmanage
Imports Xceed.Grid
Imports System.Windows.Forms
Partial Public Class Class1
    Public Shared Function GetExeName() As String
        Return My.Application.Info.AssemblyName
    End Function
    ''' <summary>
    ''' Queries SysDatabases through oMaster and returns True when at least one row has the trimmed
    ''' name, which is passed through V2C before it is concatenated. The cursor is closed on both
    ''' branches before returning.
    ''' </summary>
    Public Shared Function IsDatabaseExists(ByVal cTable As String) As Boolean
        Dim cSQL As String
        Dim nCursors As sqlCursor

        cSQL = " Select * from SysDatabases " & _
                " Where Name = " & V2C(Alltrim(cTable))

        nCursors = oMaster.SqlCursor(cSQL)
        If nCursors.RecordCount > 0 Then
            IsDatabaseExists = True
        Else
            IsDatabaseExists = False
        End If
        nCursors.Close()
        nCursors = Nothing
    End Function
    ''' <summary>
    ''' lCommon picks whose catalogue is searched: odSystem when True, otherwise odDatabase. Type
    ''' 'U' limits matches to user tables, and single quotes are doubled so a name like O'Hara stays
    ''' one SQL literal.
    ''' </summary>
    Public Shared Function IsTableExists(ByVal cTable As String, ByVal lCommon As Boolean) As Boolean
        Dim cSQL As String
        Dim nCursors As sqlCursor
        cSQL = "Select * from SysObjects " & _
               " Where Type = 'U' " & _
               " And Name = '" & Replace(cTable, "'", "''") & "'"
        If lCommon Then
            nCursors = odSystem.SqlCursor(cSQL)
        Else
            nCursors = odDatabase.SqlCursor(cSQL)
        End If
        If nCursors.RecordCount > 0 Then
            IsTableExists = True
        Else
            IsTableExists = False
        End If
        nCursors.Close()
        nCursors = Nothing
    End Function
    ''' <summary>
    ''' Runs GetcName.bat from the application folder hidden and waits for it (third Shell argument
    ''' True), so the file "a" exists before it is read. The loop keeps only the last line. The
    ''' result is the text after that line's first "=": "NAME=PC01" gives "PC01". With no "=" InStr
    ''' returns 0 and the whole line comes back. File number 1 must not already be open.
    ''' </summary>
    Public Shared Function xGetComputername()
        Dim cSrchString As String = ""
        Dim cCName As String
        Dim nPos As Integer
        Dim cFileName As String = AppPath() & "GetcName.bat"
        Shell(cFileName, AppWinStyle.Hide, True)
        FileOpen(1, AppPath() & "a", OpenMode.Binary, OpenAccess.Read, OpenShare.Default)
        Do While Not EOF(1)
            cSrchString = LineInput(1)
        Loop
        nPos = InStr(cSrchString, "=")
        cCName = Microsoft.VisualBasic.Right(cSrchString, Microsoft.VisualBasic.Len(cSrchString) - nPos)
        xGetComputername = cCName
        FileClose()
    End Function
    Overloads Shared Function BillChr(Optional ByVal nSerial As Integer = 0, Optional ByVal cSrChr As String = "", Optional ByVal cSep As String = "/") As String
        ' When cSrChr is blank after trimming, only the trimmed serial text is returned. Otherwise
        ' cSep and the untrimmed cSrChr are appended, so with the defaults a suffix "A" adds "/A".
        Return Alltrim(Str(nSerial, 14, 0)) + IIf(Alltrim(cSrChr) = "", "", cSep & cSrChr)
    End Function
    ''' <summary>
    ''' Container controls are walked recursively so nested inputs are reached. Combo boxes get
    ''' empty Text, TextGet, SLGET and SL_LIST get SetValue "", and SLGrid is cleared. Every other
    ''' control is left alone. frmmain is late bound, so any object exposing Controls can be passed.
    ''' </summary>
    Public Shared Function ClearMain(ByVal frmmain As Object) As Boolean
        Dim oControl As Object
        For Each oControl In frmmain.Controls
            If TypeOf oControl Is ComboBox Then
                oControl.Text = ""
            ElseIf TypeOf oControl Is TabPage Then
                ClearMain(oControl)
            ElseIf TypeOf oControl Is TabControl Then
                ClearMain(oControl)
            ElseIf TypeOf oControl Is Panel Then
                ClearMain(oControl)
            ElseIf TypeOf oControl Is TextGet Then
                oControl.SetValue = ""
            ElseIf TypeOf oControl Is SLGET Then
                oControl.SetValue = ""
            ElseIf TypeOf oControl Is GroupBox Then
                ClearMain(oControl)
            ElseIf TypeOf oControl Is SL_LIST Then
                CType(oControl, SL_LIST).SetValue = ""
            ElseIf TypeOf oControl Is SLGrid Then
                CType(oControl, SLGrid).ClearGrid()
            End If
        Next
    End Function
    ''' <summary>
    ''' Group boxes are switched on as a whole rather than walked, so their children follow the
    ''' group's Enabled state. Grids are made editable through ReadOnly instead of Enabled. TextGet
    ''' and SL_LIST use the late-bound Enable property, and SLGET uses Enabled.
    ''' </summary>
    Public Shared Function EnableMain(ByVal frmmain As Object) As Boolean
        Dim oControl As Object
        For Each oControl In frmmain.Controls
            If TypeOf oControl Is TabPage Then
                EnableMain(oControl)
            ElseIf TypeOf oControl Is TabControl Then
                EnableMain(oControl)
            ElseIf TypeOf oControl Is Panel Then
                EnableMain(oControl)
            ElseIf TypeOf oControl Is TextGet Then
                oControl.Enable = True
            ElseIf TypeOf oControl Is SLGET Then
                oControl.Enabled = True
            ElseIf TypeOf oControl Is SL_LIST Then
                oControl.Enable = True
            ElseIf TypeOf oControl Is GroupBox Then
                CType(oControl, GroupBox).Enabled = True
            ElseIf TypeOf oControl Is SLGrid Then
                CType(oControl, SLGrid).ReadOnly = False
            End If
        Next
    End Function
    ''' <summary>
    ''' Labels, buttons and TableLayoutPanels are excluded by exact runtime type name before any
    ''' other test. This keeps buttons usable and stops layout panels from being walked. A subclass
    ''' with a different class name is not excluded by this check.
    ''' </summary>
    Public Shared Function DisableMain(ByVal frmmain As Object) As Boolean
        Dim oControl As Object
        For Each oControl In frmmain.Controls
            If TypeName(oControl) <> "Label" And _
                TypeName(oControl) <> "Button" And _
                TypeName(oControl) <> "TableLayoutPanel" Then
                ' Combo and check boxes are disabled directly. Group boxes are disabled as a
                ' whole, so their children are covered without recursion.
                If TypeOf oControl Is ComboBox Or TypeOf oControl Is CheckBox Then
                    oControl.Enabled = False
                ElseIf TypeOf oControl Is TabPage Then
                    DisableMain(oControl)
                ElseIf TypeOf oControl Is TabControl Then
                    DisableMain(oControl)
                ElseIf TypeOf oControl Is Panel Then
                    DisableMain(oControl)
                ElseIf TypeOf oControl Is TextGet Then
                    oControl.Enable = False
                ElseIf TypeOf oControl Is SLGET Then
                    oControl.Enabled = False
                ElseIf TypeOf oControl Is SL_LIST Then
                    oControl.Enable = False
                ElseIf TypeOf oControl Is GroupBox Then
                    CType(oControl, GroupBox).Enabled = False
                ElseIf TypeOf oControl Is SLGrid Then
                    CType(oControl, SLGrid).ReadOnly = True
                End If
            End If
        Next
    End Function
    ''' <summary>
    ''' In online mode the CompanyMaster form is shown modally and disposed when closed. Otherwise
    ''' it becomes an MDI child of Frm and is shown modelessly, so it outlives this call. MdiParent
    ''' is set only on the modeless path, because WinForms will not show an MDI child with
    ''' ShowDialog.
    ''' </summary>
    Public Shared Function ShowCompanyMst(ByVal Frm As Form, Optional ByVal lOnLine As Boolean = False) As Boolean
        Dim nForm As CompanyMaster
        nForm = New CompanyMaster

        If Not lOnLine Then nForm.MdiParent = Frm
        If lOnLine Then
            nForm.ShowDialog()
            nForm.Dispose()
        Else
            nForm.Show()
        End If
    End Function
    ''' <summary>
    ''' The NewSearchGrid dialog opens only when the cursor has rows; otherwise 0 is returned and
    ''' nothing is shown. The return type is Object: callers get aRetList or nRetValue depending on
    ''' lMultiSelection as left by the dialog, so they must know which to expect.
    ''' </summary>
    Public Shared Function Searchgrid(ByVal oTmpcursor As sqlCursor, ByVal nOrd As Integer, ByVal nSeekOrd As Integer, ByVal cCaption As String, ByVal nheight As Integer, ByVal nwidth As Integer, ByVal aHideCol As ArrayList, Optional ByVal cDefValue As String = "", Optional ByVal lReadOnly As Boolean = False, Optional ByVal aChkList As String = "")
        If oTmpcursor.RecordCount > 0 Then
            Dim oSearchGrid As New NewSearchGrid
            oSearchGrid.oCursor = oTmpcursor
            oSearchGrid.nOrder = nOrd
            oSearchGrid.nOrgOrder = nSeekOrd
            ' Sizes are passed scaled by ten, so a width of 60 and height of 40 become 600 and
            ' 400.
            oSearchGrid.xWidth = nwidth * 10
            oSearchGrid.xHeight = nheight * 10
            oSearchGrid.xCaption = cCaption
            oSearchGrid.xHidecol = aHideCol
            oSearchGrid.cDefValue = cDefValue
            oSearchGrid.lReadOnly = lReadOnly
            oSearchGrid.aChkList = aChkList
            Try
                oSearchGrid.ShowDialog()
                If oSearchGrid.lMultiSelection Then
                    Return oSearchGrid.aRetList
                Else
                    Return oSearchGrid.nRetValue
                End If
            Finally
                ' The result is read before Finally runs, so disposing here does not lose it. The
                ' dialog is also disposed if ShowDialog throws.
                oSearchGrid.Dispose()
            End Try
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Uses Indian grouping: the last three digits are spelt as hundreds, then each two-digit group
    ''' gets a place name from the even slots of place. iCount steps by 2 to select Thousand, Lakh,
    ''' Crore, Arab and Kharab in turn. cStr1 leads the text and cStr2 follows the fraction words.
    ''' With On Error Resume Next, runtime errors in later statements are skipped rather than
    ''' raised.
    ''' </summary>
    Public Shared Function RupeesToWord(ByVal MyNumber, ByVal cStr1, ByVal cStr2)
        Dim CurStr, DecStr
        Dim DecimalPlace, iCount
        Dim Hundreds, Words As String
        Dim place(9) As String
        place(0) = " Thousand "
        place(2) = " Lakh "
        place(4) = " Crore "
        place(6) = " Arab "
        place(8) = " Kharab "

        Words = ""
        DecStr = ""
        On Error Resume Next
        ' Convert MyNumber to a string, trimming extra spaces. VB's own Str keeps the decimals
        ' (Class1.Str with no decimals would round 1234.5 up to 1235 and lose the paise).
        MyNumber = Trim(Microsoft.VisualBasic.Str(MyNumber))
        ' Find decimal place.
        DecimalPlace = InStr(MyNumber, ".")

        ' Convert the decimal part and keep the whole part in MyNumber.
        If DecimalPlace > 0 Then
            ' The fraction is padded with "00" and cut to two digits, so ".5" becomes "50" and
            ' 1234.5 gets " and Fifty" followed by cStr2.
            CurStr = Left(Mid(MyNumber, DecimalPlace + 1) & _
                        "00", 2)
            DecStr = " and " & _
            ConvertTens(CurStr) & cStr2
            MyNumber = Trim(Left(MyNumber, DecimalPlace - 1))
        End If


        ' Convert last 2 digits of the whole part.
        Dim CentStr As String
        CentStr = Microsoft.VisualBasic.Right(MyNumber, 2)
        CurStr = ""
        ' Whole parts of one or two digits return here at once, e.g. "7" gives cStr1 followed by "
        ' Seven".
        If Len(MyNumber) > 0 And Len(MyNumber) <= 2 Then
            If Len(CentStr) = 1 Then
                Words = ConvertDigit(CentStr)
                RupeesToWord = cStr1 + " " & Words & DecStr & " Only"
                Exit Function
            End If
            If Len(CentStr) = 2 Then
                Words = ConvertTens(CentStr)
                RupeesToWord = cStr1 + " " & Words & DecStr & " Only"
                Exit Function
            End If
        End If
        ' For a three-digit whole part, removing these digits leaves MyNumber empty, so the loop
        ' below is skipped. A group of "000" spells as an empty string.
        Hundreds = ConvertHundreds(Right(MyNumber, 3))
        ' Strip off last three digits.
        MyNumber = Left(MyNumber, Len(MyNumber) - 3)

        iCount = 0


        ' Each pass takes two digits from the right (one when a single digit remains) and prefixes
        ' the words with a place name. For 1234567 the hundreds part is "Five Hundreds Sixty
        ' Seven". "34" then gives "Thirty Four Thousand " and "12" gives "Twelve Lakh ", producing
        ' "Twelve Lakh Thirty Four Thousand Five Hundreds Sixty Seven Only".
        Do While MyNumber <> ""
            ' Strip last two digits.
            CurStr = Microsoft.VisualBasic.Right(MyNumber, 2)

            If Len(MyNumber) = 1 Then
                ' A zero group leaves Words holding only place names, such as " Thousand ". Those
                ' names are then replaced rather than kept. For 100000, "00" first yields "
                ' Thousand "; the final "1" then replaces it with "One Lakh ".
                If Trim(Words) = "Thousand" _
                Or Trim(Words) = "Lakh  Thousand" _
                Or Trim(Words) = "Lakh" _
                Or Trim(Words) = "Crore" _
                Or Trim(Words) = "Crore  Lakh  Thousand" _
                Or Trim(Words) = "Arab  Crore  Lakh  Thousand" _
                Or Trim(Words) = "Arab" _
                Or Trim(Words) = "Kharab  Arab  Crore  Lakh  Thousand" _
                Or Trim(Words) = "Kharab" Then

                    Words = ConvertDigit(CurStr) & place(iCount)
                    MyNumber = Left(MyNumber, Len(MyNumber) - 1)
                Else
                    Words = ConvertDigit(CurStr) & place(iCount) & Words
                    MyNumber = Left(MyNumber, Len(MyNumber) - 1)
                End If
            Else
                If Trim(Words) = "Thousand" _
                Or Trim(Words) = "Lakh  Thousand" _
                Or Trim(Words) = "Lakh" _
                Or Trim(Words) = "Crore" _
                Or Trim(Words) = "Crore  Lakh  Thousand" _
                Or Trim(Words) = "Arab  Crore  Lakh  Thousand" _
                Or Trim(Words) = "Arab" Then

                    Words = ConvertTens(CurStr) & place(iCount)
                    MyNumber = Left(MyNumber, Len(MyNumber) - 2)
                Else
                    ' A zero group at Lakh, Crore or Arab adds nothing when lower groups have
                    ' already produced words, so no empty place name is inserted between them.
                    If Trim(ConvertTens(CurStr) & place(iCount)) = "Lakh" _
                    Or Trim(ConvertTens(CurStr) & place(iCount)) = "Crore" _
                    Or Trim(ConvertTens(CurStr) & place(iCount)) = "Arab" Then
                        Words = Words
                        MyNumber = Left(MyNumber, Len(MyNumber) - 2)
                    Else
                        Words = ConvertTens(CurStr) & place(iCount) & Words
                        MyNumber = Left(MyNumber, Len(MyNumber) - 2)
                    End If
                End If
            End If
            iCount = iCount + 2
        Loop
        RupeesToWord = cStr1 + " " & Words & Hundreds & DecStr & " Only"
    End Function

    ''' <summary>
    ''' Only non-zero values are spelt. The value is left-padded to three digits, and the tens digit
    ''' decides whether the last two digits go to ConvertTens or only the last digit to
    ''' ConvertDigit. "305" gives "Three Hundreds Five".
    ''' </summary>
    Private Shared Function ConvertHundreds(ByVal MyNumber)
        Dim Result As String = ""

        ' Convert only a non-zero value.
        If Not Val(MyNumber) = 0 Then

            ' Append leading zeros to number.
            MyNumber = Microsoft.VisualBasic.Right("000" & MyNumber, 3)

            ' Do we need to test Hundreds digit?
            If Microsoft.VisualBasic.Left(MyNumber, 1) <> "0" Then
                Result = ConvertDigit(Microsoft.VisualBasic.Left(MyNumber, 1)) & " Hundreds "
            End If
            If Mid(MyNumber, 2, 1) <> "0" Then
                Result = Result & ConvertTens(Mid(MyNumber, 2))
            Else
                Result = Result & ConvertDigit(Mid(MyNumber, 3))
            End If
        End If
        ConvertHundreds = Trim(Result)
    End Function
    ''' <summary>
    ''' Expects a two-character string. A leading 1 selects a teen word. Otherwise a tens word with
    ''' a trailing space is joined to the ones digit, so "07" gives "Seven" and "20" gives "Twenty
    ''' ".
    ''' </summary>
    Private Shared Function ConvertTens(ByVal MyTens)
        Dim Result As String = ""

        ' Is value between 10 and 19?
        If Val(Microsoft.VisualBasic.Left(MyTens, 1)) = 1 Then
            Select Case Val(MyTens)
                Case 10
                    Result = "Ten"
                Case 11
                    Result = "Eleven"
                Case 12
                    Result = "Twelve"
                Case 13
                    Result = "Thirteen"
                Case 14
                    Result = "Fourteen"
                Case 15
                    Result = "Fifteen"
                Case 16
                    Result = "Sixteen"
                Case 17
                    Result = "Seventeen"
                Case 18
                    Result = "Eighteen"
                Case 19
                    Result = "Nineteen"
                Case Else
            End Select
        Else ' .. otherwise it's between 20 and 99.
            Select Case Val(Microsoft.VisualBasic.Left(MyTens, 1))
                Case 2
                    Result = "Twenty "
                Case 3
                    Result = "Thirty "
                Case 4
                    Result = "Forty "
                Case 5
                    Result = "Fifty "
                Case 6
                    Result = "Sixty "
                Case 7
                    Result = "Seventy "
                Case 8
                    Result = "Eighty "
                Case 9
                    Result = "Ninety "
                Case Else

            End Select
            ' Convert ones place.
            Result = Result & ConvertDigit(Microsoft.VisualBasic.Right(MyTens, 1))
        End If
        ConvertTens = Result
    End Function
    ''' <summary>
    ''' Maps 1 to 9 to words; zero, blank or any other value gives an empty string, which lets
    ''' callers skip zero digits silently.
    ''' </summary>
    Private Shared Function ConvertDigit(ByVal MyDigit)
        Select Case Val(MyDigit)
            Case 1
                ConvertDigit = "One"
            Case 2
                ConvertDigit = "Two"
            Case 3
                ConvertDigit = "Three"
            Case 4
                ConvertDigit = "Four"
            Case 5
                ConvertDigit = "Five"
            Case 6
                ConvertDigit = "Six"
            Case 7
                ConvertDigit = "Seven"
            Case 8
                ConvertDigit = "Eight"
            Case 9
                ConvertDigit = "Nine"
            Case Else
                ConvertDigit = ""
        End Select
    End Function
    ''' <summary>
    ''' Shows the login form modally, kept out of the taskbar, then disposes it. It returns True
    ''' whatever happens in the dialog.
    ''' </summary>
    Public Shared Function BigUserLogin()
        Dim frmLogin1 As New frmLogin
        frmLogin1.ShowInTaskbar = False
        frmLogin1.ShowDialog()
        frmLogin1.Dispose()
        Return True
    End Function
    ''' <summary>
    ''' aMasterModule is cleared before the company list is shown, and cCompanyId is read after the
    ''' dialog closes. odDatabase is closed if open, its connection is reopened, and "use
    ''' &lt;id&gt;" switches later odDatabase queries to that company's database.
    ''' </summary>
    Public Shared Function CompanyChange(ByVal frm As Form) As String
        Dim oCompDlg As New frmCompList
        Dim cCompId As String
        Dim cUseDB As String
        aMasterModule.Clear()
        oCompDlg.ShowInTaskbar = False
        oCompDlg.ShowDialog()
        cCompId = oCompDlg.cCompanyId
        cUseDB = " use " & cCompId
        If odDatabase.GetState = ConnectionState.Open Then
            odDatabase.Close()
        End If
        odDatabase.oConnection.Open()
        odDatabase.Execute(cUseDB, CommandType.Text)
        ' The login dialog is shown again only when a menu bar already exists.
        If Not oMenuBar Is Nothing Then
            Dim frmLogin1 As New frmLogin
            frmLogin1.ShowInTaskbar = False
            frmLogin1.ShowDialog()
            frmLogin1.Dispose()
        End If
        CompanyChange = cCompId
        If TypeName(oCompany) <> "Nothing" Then
            oCompany.Close()
        End If
        ' Any previous oCompany cursor is closed before it is replaced. The extra year column
        ' takes characters 3 and 4 of Year_Id, so "ABCDEF" gives "CD". The window heading is
        ' refreshed only after oCompany is reloaded.
        oCompany = odSystem.SqlCursor(" select SubString( Year_Id,3, 2) As year, * from Company Where CompanyId = " & V2C(cCompId))

        AppWindowHeading(frm)
    End Function
    ''' <summary>
    ''' Shows the cursor in a modal browse form and disposes the form afterwards.
    ''' </summary>
    Public Shared Function CursorBrow(ByVal oCursor As sqlCursor) As Boolean
        Dim oBrow As New frmCursorBrow
        oBrow.oCursor = oCursor
        oBrow.ShowDialog()
        oBrow.Dispose()
    End Function
    Public Shared Function GetMaxNo(ByVal field As String, ByVal Table As String, Optional ByVal strWhere As String = "") As Integer
        Dim cSQL As String
        ' Isnull turns an empty table's Max into 0, so the first number is 1. strWhere is appended
        ' verbatim, so it must include its own Where keyword.
        cSQL = "Select Isnull(Max( " & field & " ),0) as No From " & Table & " " & strWhere
        Dim nCursor As sqlCursor
        nCursor = odDatabase.SqlCursor(cSQL)
        Try
            Return nCursor("No") + 1
        Finally
            ' The value is read before Finally closes the cursor.
            nCursor.Close()
        End Try
    End Function
    ''' <summary>
    ''' Returns returnValue when Value is DBNull or Nothing; otherwise Value comes back unchanged.
    ''' </summary>
    Public Shared Function IsNull(ByVal Value, ByVal returnValue) As Object
        If IsDBNull(Value) Or Value Is Nothing Then
            Return (returnValue)
        Else
            Return (Value)
        End If
    End Function
End Class
