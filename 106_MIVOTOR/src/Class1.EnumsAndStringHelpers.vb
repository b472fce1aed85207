' Shared helpers for the application's forms. They cover fixed field-name lists for invoice
' tables, enums used as option codes, fixed-width padding and number formatting, message boxes,
' and uniqueness and master-record checks run as SQL through odDatabase. They also create forms by
' reflection and collect transaction menu entries. Str relies on Padl, and Padl and Padr rely on
' SubString, so changing how SubString reads its bounds changes every padded result.
' GetTransactionMenuList works on the shared fields oMenuBar and aTransactionMenu, and both must
' be assigned before it runs. Prompts go through this class's own MsgBox, which calls inside the
' class reach instead of the Visual Basic one.
Imports System.Windows.Forms
Partial Public Class Class1
    ''' <summary>
    ''' Menu bar that GetTransactionMenuList scans. It must be assigned before that call, because
    ''' the method reads its Items directly.
    ''' </summary>
    Public Shared oMenuBar As MenuBar
    ''' <summary>
    ''' Result list for GetTransactionMenuList. It must already hold an ArrayList, because the
    ''' method clears and refills it rather than creating one. Every caller gets this same instance
    ''' back, so a later call also empties a list an earlier caller still holds.
    ''' </summary>
    Public Shared aTransactionMenu As ArrayList
    'Array for Sale Invoice fields
    Public Shared Function RecInvArray(ByVal cCode As String) As ArrayList
        Dim aInvoices As New ArrayList
        aInvoices.Clear()
        If cCode = "SALE" Then
            aInvoices.Add("InvoiceMst")
            aInvoices.Add("InvId")
            aInvoices.Add("InvNo")
            aInvoices.Add("InvChr")
            aInvoices.Add("InvDate")
            aInvoices.Add("InvNo")
            aInvoices.Add("InvChr")
            aInvoices.Add("PartyId")
            aInvoices.Add("BookId")
            aInvoices.Add("GrossAmt")
            aInvoices.Add("NetAmt")
            aInvoices.Add("GrAmt")
            aInvoices.Add("RcvdAmt")
        End If
        RecInvArray = aInvoices
    End Function

    ''' <summary>
    ''' Uses the same 13-slot layout as RecInvArray for three payable codes, with PaidAmt in slot 12
    ''' where the sale list has RcvdAmt. Between branches only the table, id, date and party names
    ''' change. For example, GYP has "Date" in slot 4 and WeaverId in slot 7, while MGP has
    ''' "BillDate" and MillId there. An unmatched or lower-case code gives an empty list.
    ''' </summary>
    Public Shared Function PayInvArray(ByVal cCode As String) As ArrayList
        Dim aInvoice As New ArrayList
        aInvoice.Clear()
        If cCode = "GYP" Then
            'For Greige Purchase Array Fields
            aInvoice.Add("GreyBillMst")
            aInvoice.Add("GreyBillId")
            aInvoice.Add("BillNo")
            aInvoice.Add("BillChr")
            aInvoice.Add("Date")
            aInvoice.Add("Serial")
            aInvoice.Add("SrChr")
            aInvoice.Add("WeaverId")
            aInvoice.Add("BookId")
            aInvoice.Add("GrossAmt")
            aInvoice.Add("NetAmt")
            aInvoice.Add("GrAmt")
            aInvoice.Add("PaidAmt")
        ElseIf cCode = "MGP" Then
            'For Mill invoice Array fields
            aInvoice.Add("MillBillMst")
            aInvoice.Add("MillBillId")
            aInvoice.Add("BillNo")
            aInvoice.Add("BillChr")
            aInvoice.Add("BillDate")
            aInvoice.Add("Serial")
            aInvoice.Add("SrChr")
            aInvoice.Add("MillId")
            aInvoice.Add("BookId")
            aInvoice.Add("GrossAmt")
            aInvoice.Add("NetAmt")
            aInvoice.Add("GrAmt")
            aInvoice.Add("PaidAmt")
        ElseIf cCode = "JWR" Then
            'For Jobber invoice Array fields
            aInvoice.Add("JobBillMst")
            aInvoice.Add("JobBillId")
            aInvoice.Add("BillNo")
            aInvoice.Add("BillChr")
            aInvoice.Add("BillDate")
            aInvoice.Add("Serial")
            aInvoice.Add("SrChr")
            aInvoice.Add("JobberId")
            aInvoice.Add("BookId")
            aInvoice.Add("GrossAmt")
            aInvoice.Add("NetAmt")
            aInvoice.Add("GrAmt")
            aInvoice.Add("PaidAmt")
        End If
        PayInvArray = aInvoice
    End Function

    Public Enum Whn
        NONE = 1
        LINKLIST = 2
        AUTOONLINE = 3
        QUERY = 4
    End Enum
    Public Enum Valid
        NONE = 1
        UNIQUE = 2
    End Enum
    ''' <summary>
    ''' Both members have the value 0, so a stored value cannot show which one was meant, and
    ''' converting 0 back to a name yields only one of them.
    ''' </summary>
    Public Enum DefValue
        NONE = 0
        REPEATLAST = 0
    End Enum

    Public Enum ModNature
        Master = 0
        Transaction = 1
    End Enum
    Public Enum cDataType
        NONE = 0
        DDATE = 1
        cSTRING = 2
    End Enum

    Public Enum AllowedKeys
        Uppercase = 1
        Lowercase = 2
        NUMBERS = 3
        DDATE = 4
        CUSTOMMASK = 5
    End Enum

    ''' <summary>
    ''' ADD is 1 and SUBTRACT is -1, so a member's value can serve directly as a sign factor, and
    ''' NONE, being 0, zeroes any product.
    ''' </summary>
    Public Enum UpdtType
        NONE = 0
        ADD = 1
        SUBTRACT = -1
    End Enum

    ''' <summary>
    ''' Several names share a value. None equals NOCALCULATION (0), Summation equals SUM (1) and
    ''' Average equals AVG (3), so either spelling compares equal. SubTotal (4) and TotalSum (5)
    ''' have no second name.
    ''' </summary>
    Public Enum SummaryOption
        NOCALCULATION = 0
        SUM = 1
        COUNT = 2
        AVG = 3
        None = 0
        Summation = 1
        Average = 3
        SubTotal = 4
        TotalSum = 5
    End Enum
    ''' <summary>
    ''' Starts at 1 rather than 0, so SUM is 2 here but 1 in SummaryOption. Converting between the
    ''' two enums needs a mapping by name, not a numeric cast.
    ''' </summary>
    Public Enum FooterType
        NONE = 1
        SUM = 2
        COUNT = 3
        AVG = 4
    End Enum

    Public Enum Required
        YES = 1
        NO = 2
    End Enum
    ''' <summary>
    ''' Values run from 0 to 7 without gaps, so they can index an array of eight entries directly.
    ''' </summary>
    Public Enum DOCLIST
        BASEFLD = 0
        DOCNO = 1
        DOCCHR = 2
        DOCDATE = 3
        DOCAMT = 4
        DOCPARTY = 5
        DOCBOOK = 6
        GROSSAMT = 7

    End Enum

    Public Enum RIGHTSCODE
        ADD = 1
        EDIT = 2
        DELETE = 3
        VIEW = 4
        PRINT = 5
        EXPORT = 6
        CONFIG = 7
    End Enum

    ''' <summary>
    ''' Has the shape of a Win32 window procedure: window handle, message and the two message
    ''' parameters, returning an Integer result.
    ''' </summary>
    Public Delegate Function SubClassProcDelegate(ByVal hwnd As Integer, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer


    ''' <summary>
    ''' Asks for confirmation and, on Yes, calls Application.Exit, which closes the forms but still
    ''' returns here, so the method returns True and the caller's following lines still run. No
    ''' returns False and leaves the application running.
    ''' </summary>
    Public Shared Function Quit() As Boolean
        Dim MsgRes As MsgBoxResult
        MsgRes = MsgBox("Are you sure to quit application", MessageBoxButtons.YesNo)
        If MsgRes = MsgBoxResult.Yes Then
            Quit = True
            Application.[Exit]()
        Else
            Quit = False
        End If
    End Function


    ''' <summary>
    ''' Setting MdiParent before Show makes the form open as a child inside MdiForm, which must have
    ''' IsMdiContainer set or the assignment throws. No value is ever assigned to the result, so
    ''' callers receive False.
    ''' </summary>
    Public Shared Function ShowMe(ByVal Frm As Form, ByVal MdiForm As Form) As Boolean
        Frm.MdiParent = MdiForm
        Frm.Show()
    End Function

    ''' <summary>
    ''' Builds a connection for the database named cCompanyId on the server named after this
    ''' machine, using Windows integrated authentication. The id is placed in the connection string
    ''' as given, so it must be a valid catalog name.
    ''' </summary>
    Public Shared Function GetCompanyConnection(ByVal cCompanyId As String) As SLSqlConnection
        Dim oSqCon As New SLSqlConnection("Persist Security Info=False;Integrated Security=SSPI;Initial Catalog=" & cCompanyId & ";server=" & My.Computer.Name)
        GetCompanyConnection = oSqCon
    End Function

    ''' <summary>
    ''' Repeats strChar nNoOfChr times by concatenation; replicate("#", 3) gives "###". A count of 0
    ''' or less skips the loop and returns an empty string.
    ''' </summary>
    Public Shared Function replicate(ByVal strChar As String, Optional ByVal nNoOfChr As Integer = 1) As String
        Dim nMinus As Integer
        replicate = ""
        For nMinus = 1 To nNoOfChr
            replicate = replicate + strChar
        Next
    End Function

    Public Shared Function [Str](ByVal nValue As Double, Optional ByVal nLen As Integer = 14, Optional ByVal nDecimal As Integer = 0) As String
        Dim cMask As String = "#"
        ' The integer part gets nLen, minus the decimal part and point, minus one, as '#'
        ' placeholders, then a final '0' so that zero prints as 0. With nLen 10 and nDecimal 2
        ' that is 10 - 3 - 1 = 6 '#' then '0'. The next lines add ".00", giving "######0.00",
        ' exactly 10 characters.
        cMask = replicate("#", nLen - IIf(nDecimal > 0, (nDecimal + 1), 0) - 1) + "0"
        If (nDecimal > 0) Then
            cMask = cMask + "." + replicate("0", nDecimal)
        End If
        ' Format never drops integer digits, so a value wider than the mask produces a longer
        ' string, which Padl then cuts to its first nLen characters. For example, Str(1234.5, 10,
        ' 2) formats to "1234.50" and is padded on the left to "   1234.50".
        Str = Padl(Format(nValue, cMask), nLen)
    End Function

    ''' <summary>
    ''' Pads with trailing spaces up to nSpace, or cuts to the first nSpace characters. "AB" with 5
    ''' gives "AB   ", and "ABCDEF" with 4 gives "ABCD".
    ''' </summary>
    Public Shared Function Padr(ByVal cString As String, ByVal nSpace As Integer) As String
        If nSpace > Len(cString) Then
            cString = cString & Space(nSpace - Len(cString))
        Else
            cString = SubString(cString, 1, nSpace)
        End If
        Padr = cString
    End Function

    ''' <summary>
    ''' The third argument is a 1-based end position, not a length: the loop copies characters
    ''' nStart through nLen inclusive. SubString("ABCDE", 2, 4) copies indices 1 to 3 and returns
    ''' "BCD". A start of 0 or less returns the whole string, and an end below the start returns "".
    ''' An end past the string's length makes Chars throw IndexOutOfRangeException.
    ''' </summary>
    Public Shared Function SubString(ByVal cString As String, ByVal nStart As Integer, ByVal nLen As Integer) As String
        Dim nMinus As Integer
        SubString = ""
        If nStart > 0 Then
            For nMinus = nStart - 1 To nLen - 1
                SubString = SubString & cString.Chars(nMinus)
            Next
        Else
            SubString = cString
        End If
    End Function

    ''' <summary>
    ''' Mirrors Padr with the spaces in front, which is how Str right-aligns numbers: "12" with 5
    ''' gives "   12". When the string is already at least nSpace long, it keeps the leftmost nSpace
    ''' characters and so drops the right end.
    ''' </summary>
    Public Shared Function Padl(ByVal cString As String, ByVal nSpace As Integer) As String
        If nSpace > Len(cString) Then
            cString = Space(nSpace - Len(cString)) & cString
        Else
            cString = SubString(cString, 1, nSpace)
        End If
        Padl = cString
    End Function

    ''' <summary>
    ''' Returns the start column that centres cString on an 80-column line, counting each character
    ''' of bold text as two columns. The Double quotient is assigned to an Integer, which rounds
    ''' halves to even. A 5-character string gives (80 - 5) / 2 = 37.5, stored as 38, and in bold
    ''' gives (80 - 10) / 2 = 35. Text wider than the line gives a negative value.
    ''' </summary>
    Public Shared Function GetCenterPos(ByVal cString As String, Optional ByVal lBold As Boolean = False) As Integer
        Dim nLen As Integer = 0
        If lBold Then
            nLen = (80 - (Len(cString) * 2)) / 2
        Else
            nLen = (80 - Len(cString)) / 2
        End If
        GetCenterPos = nLen
    End Function

    ''' <summary>
    ''' Checks whether cValue is already used in BaseNameFld of cTable and returns a Boolean inside
    ''' an Object. It shows "Value Already Exists" when it finds a duplicate. cCondition is appended
    ''' after the value with only a space between, so it must begin with its own operator, such as
    ''' And.
    ''' </summary>
    Public Shared Function BsUnique(ByVal cTable As String, ByVal BaseNameFld As String, ByVal BaseIdFld As String, ByVal cValue As String, ByVal mAdd As Integer, ByVal oMainCursor As sqlCursor, Optional ByVal cCondition As String = "") As Object
        Dim cSql As String = " Select " & BaseIdFld & " From " & cTable & " Where " & BaseNameFld & " = " & V2C(cValue) & " " & cCondition
        Dim oCursor As sqlCursor = odDatabase.SqlCursor(cSql)
        ' Mode 1 treats any matching row as a duplicate. Mode 2 compares only the first matching
        ' row's id with the id in oMainCursor, so the record being edited may keep its own value.
        ' Any other mode accepts the value without looking at the query result.
        If mAdd = 1 Then
            If oCursor.RecordCount > 0 Then
                MsgBox("Value Already Exists")
                BsUnique = False
            Else
                BsUnique = True
            End If
        ElseIf mAdd = 2 Then
            If oCursor.RecordCount > 0 Then
                If oCursor(BaseIdFld) <> oMainCursor(BaseIdFld) Then
                    MsgBox("Value Already Exists")
                    BsUnique = False
                Else
                    BsUnique = True
                End If
            Else
                BsUnique = True
            End If
        Else
            BsUnique = True
        End If
        Donil(oCursor)
    End Function

    ''' <summary>
    ''' Confirms that the value typed in a TextGet or in the current grid cell exists in cFld of
    ''' cTable. If it is missing, the user may accept it anyway, and for FASMAST and ACCGRPMST the
    ''' matching master entry form is opened so the value can be added there. True means the value
    ''' is accepted.
    ''' </summary>
    Public Shared Function BigMasterValidation(ByVal pObject As Object, ByVal cTable As String, ByVal cFld As String, ByVal cIdFld As String, Optional ByVal cCond As String = "") As Boolean
        Dim cSql As String
        Dim oCursor As sqlCursor
        Dim cGroup As String
        Dim nPos As Integer
        Dim cValue As String = ""
        ' A TextGet supplies its Value. Anything else is treated as an SlGridCol, and the value
        ' comes from its grid's current cell, so that grid must have a current cell when this
        ' runs.
        If UCase(TypeName(pObject)) = "TEXTGET" Then
            cValue = pObject.Value
        Else
            Dim oCol As SlGridCol = pObject
            Dim oGrid As SLGrid = oCol.oGrid
            cValue = oGrid.Item(oGrid.CurrentCell.ColumnIndex, oGrid.CurrentCell.RowIndex).Value
        End If
        cSql = "Select " & cFld & " as Name, " & cIdFld & " as EntryId  From " & cTable & " Where " & cFld & " = " & V2C(cValue) & " " & cCond
        oCursor = odDatabase.SqlCursor(cSql)
        If oCursor.RecordCount = 0 Then
            If "FASMAST" = UCase(Alltrim(cTable)) Then
                If MsgBox("Value does not exist in master module" & vbCrLf & " Are you sure to add in master ? ", MessageBoxButtons.YesNo) = MsgBoxResult.Yes Then
                    ' Pulls the group out of the condition text: the part after PROGRAM_GRP,
                    ' between the next two single quotes. For " and Program_Grp = 'SUNDRY'", the
                    ' upper-cased text has PROGRAM_GRP at 6, so position 17 starts " = 'SUNDRY'".
                    ' The first quote there is at 4, leaving "SUNDRY'", and cutting before the
                    ' next quote gives "SUNDRY". The group passed on is therefore upper-case.
                    cGroup = UCase(Alltrim(cCond))
                    nPos = InStr(cGroup, "PROGRAM_GRP")
                    If nPos > 0 Then
                        cGroup = SubString(cGroup, nPos + 11, Len(cGroup))
                        nPos = InStr(cGroup, "'")
                        If nPos > 0 Then
                            cGroup = SubString(cGroup, nPos + 1, Len(cGroup))
                            nPos = InStr(cGroup, "'")
                            If nPos > 0 Then
                                cGroup = Left(cGroup, nPos - 1)
                            End If
                        End If
                    End If
                    Account.AccountBase.ShowAccMst(cValue, cGroup)
                    ' Refresh re-reads the same query after ShowAccMst returns, so that a row
                    ' added there is found and its EntryId can be copied to the TextGet's Cargo.
                    oCursor.Refresh()
                    If UCase(TypeName(pObject)) = "TEXTGET" Then
                        pObject.Cargo = oCursor("EntryId")
                        BigMasterValidation = True
                    End If
                    ' After Yes the result is True regardless of what the refreshed cursor holds.
                    BigMasterValidation = True
                Else
                    MsgBox("Value does not exist in master module..")
                    BigMasterValidation = False
                End If
            ElseIf "ACCGRPMST" = UCase(Alltrim(cTable)) Then
                If MsgBox("Account Group does not exist in master module" & vbCrLf & " Are you sure to add in master ? ", MessageBoxButtons.YesNo) = MsgBoxResult.Yes Then
                    Account.AccountBase.ShowAccGrpmst(cValue)
                    oCursor.Refresh()
                    If UCase(TypeName(pObject)) = "TEXTGET" Then
                        pObject.Cargo = oCursor("EntryId")
                        BigMasterValidation = True
                    End If
                    BigMasterValidation = True
                Else
                    MsgBox("Value does not exist in master module..")
                    BigMasterValidation = False
                End If
            Else
                ' For any other table, Yes accepts the value without adding anything to a master,
                ' and No rejects it.
                If MsgBox("Value does not exist in master module" & vbCrLf & " Are you sure to add in master ? ", MessageBoxButtons.YesNo) = MsgBoxResult.Yes Then
                    BigMasterValidation = True
                Else
                    MsgBox("Value does not exist in master module..")
                    BigMasterValidation = False
                End If
            End If
        Else
            ' An existing value passes, and Cargo is left as it was.
            BigMasterValidation = True
        End If
        Donil(oCursor)
    End Function

    ''' <summary>
    ''' Returns True for a date the server also accepts, or for an entry that is blank apart from
    ''' slashes. When lMsg is True, a rejected value is reported with "Invalid Date...".
    ''' </summary>
    Public Shared Function CheckDateValidation(ByVal dDate As Object, Optional ByVal lMsg As Boolean = True) As Boolean
        Try
            If IsDate(dDate) Then
                ' A value that .NET accepts as a date is checked again with the server's IsDate,
                ' so a date the server cannot read under its own settings is rejected.
                Dim cSql As String = " Select IsDate( " & SqlDate(dDate) & ") as Date "
                Dim oCursor As sqlCursor = odDatabase.SqlCursor(cSql)
                If oCursor("Date") = 0 Then
                    If lMsg Then MsgBox("Invalid Date...", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Hand)
                    CheckDateValidation = False
                Else
                    CheckDateValidation = True
                End If
                Donil(oCursor)
            Else
                ' A non-date that is empty once slashes and outer spaces are removed, such as a
                ' blank "  /  /    " mask, counts as a valid empty date.
                If Alltrim(Replace(dDate, "/", "")) = "" Then
                    CheckDateValidation = True
                Else
                    If lMsg Then MsgBox("Invalid Date...", MessageBoxButtons.OK, "GARRETRA", MessageBoxIcon.Hand)
                    CheckDateValidation = False
                End If
            End If
        Catch ex As Exception
            ' After an exception the result is never assigned, so the function returns False once
            ' the message and stack trace have been shown.
            MsgBox(ex.Message & vbCrLf & ex.StackTrace)
        End Try
    End Function

    ''' <summary>
    ''' Creates the form whose type is named "&lt;entry assembly name&gt;.&lt;cModule&gt;", ignoring
    ''' case, so the form class must sit in the namespace equal to the entry assembly's name. If the
    ''' instance is not a SuperClassExt, the cast throws InvalidCastException, and the Catch builds
    ''' a second instance cast to SuperClass; the first instance is dropped. An unknown name returns
    ''' Nothing, because CreateInstance returns Nothing and casting Nothing does not throw.
    ''' </summary>
    Public Shared Function GetSuperFormByName(ByVal cModule As String) As Form
        Dim oAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetEntryAssembly()
        Dim cAssemblyName As String = oAssembly.GetName().Name
        Dim oForm As Form
        Try
            oForm = CType(oAssembly.CreateInstance(cAssemblyName & "." & cModule, True), SuperClassExt)
        Catch ex As Exception
            oForm = CType(oAssembly.CreateInstance(cAssemblyName & "." & cModule, True), SuperClass)
        End Try
        GetSuperFormByName = oForm
        ' Clearing the local after the assignment leaves the returned reference untouched.
        oForm = Nothing
    End Function

    ''' <summary>
    ''' Performs the same lookup as GetSuperFormByName without the fallback. A type that is not a
    ''' Form throws InvalidCastException, and an unknown name returns Nothing.
    ''' </summary>
    Public Shared Function GetFormByName(ByVal cModule As String) As Form
        Dim oAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetEntryAssembly()
        Dim cAssemblyName As String = oAssembly.GetName().Name
        Dim oForm As Form = CType(oAssembly.CreateInstance(cAssemblyName & "." & cModule, True), Form)
        GetFormByName = oForm
        oForm = Nothing
    End Function

    ''' <summary>
    ''' Collects the ToolTipText of every leaf item beneath each top-level item whose text is
    ''' "Transaction" in any letter case. Items are walked depth first in menu order.
    ''' </summary>
    Public Shared Function GetTransactionMenuList() As ArrayList
        With oMenuBar
            aTransactionMenu.Clear()
            Dim nItem As Integer
            For nItem = 0 To .Items.Count - 1
                If UCase(.Items(nItem).Text) = "TRANSACTION" Then
                    GetTransSubMenuList(.Items(nItem))
                End If
            Next
        End With
        Return aTransactionMenu
    End Function

    ''' <summary>
    ''' Recurses only into drop-down items that are ToolStripMenuItem, which skips separators and
    ''' other item types. Only items with no drop-down contribute, so a submenu's own tooltip is
    ''' never added.
    ''' </summary>
    Private Shared Sub GetTransSubMenuList(ByVal oToolStripItem As ToolStripMenuItem)
        If oToolStripItem.HasDropDownItems Then
            Dim nItem As Integer
            For nItem = 0 To oToolStripItem.DropDownItems.Count - 1
                If TypeOf oToolStripItem.DropDownItems(nItem) Is ToolStripMenuItem Then
                    GetTransSubMenuList(oToolStripItem.DropDownItems(nItem))
                End If
            Next
        Else
            aTransactionMenu.Add(oToolStripItem.ToolTipText)
        End If
    End Sub

    ''' <summary>
    ''' Casting DialogResult to MsgBoxResult keeps the meaning, because both enums give OK, Cancel,
    ''' Abort, Retry, Ignore, Yes and No the same numbers; Yes is 6 in both. That is why callers
    ''' here pass MessageBoxButtons and compare the answer with MsgBoxResult.Yes.
    ''' </summary>
    Public Shared Function MsgBox(ByVal cMsg As String, Optional ByVal ButtonType As MessageBoxButtons = MessageBoxButtons.OK, Optional ByVal cCaption As String = "GARRETRA", Optional ByVal Icon As MessageBoxIcon = MessageBoxIcon.Asterisk) As MsgBoxResult
        Return CType(MessageBox.Show(cMsg, cCaption, ButtonType, Icon), MsgBoxResult)
    End Function

    ''' <summary>
    ''' Compares after trimming and upper-casing both strings, so " abc" and "ABC" give 0. Any other
    ''' result follows String.Compare's culture-sensitive order.
    ''' </summary>
    Public Shared Function StrCompare(ByVal cStr1 As String, ByVal cStr2 As String) As Integer
        Return String.Compare(Alltrim(UCase(cStr1)), Alltrim(UCase(cStr2)))
    End Function

    Public Shared Function IsBigOffice() As Boolean
        ' True when the machine name, compared as StrCompare does, equals any one of three fixed
        ' names.
        If StrCompare(My.Computer.Name, "BIG1") = 0 Or StrCompare(My.Computer.Name, "BIG2") = 0 Or StrCompare(My.Computer.Name, "BIG3") = 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Shared Function ImportExcel2SQL(ByVal cFile As String, ByVal cSheet As String, ByVal cTmpTable As String) As Boolean
        Try
            ' The server opens the workbook through OPENDATASOURCE, so cFile must be a path that
            ' the server can reach. Single quotes in the path are doubled to stay inside the
            ' string literal. "]" in the sheet name is doubled inside the bracketed name, which
            ' gets the "$" suffix the provider uses for worksheets. SELECT INTO creates cTmpTable,
            ' so that table must not exist yet.
            Dim cSql As String = " SELECT * INTO " & cTmpTable & " FROM OPENDATASOURCE('Microsoft.Jet.OLEDB.4.0',  'Data Source=" & Replace(cFile, "'", "''") & ";Extended Properties=Excel 8.0')...[" & Replace(cSheet, "]", "]]") & "$] "
            ImportExcel2SQL = DatabaseExecute(odDatabase, cSql)
        Catch ex As Exception
            ' No result is assigned on this path, so after the message the function returns False.
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Joins the items with a "#" after each one, so ["A", "B"] gives "A#B#". An empty list has an
    ''' upper bound of -1, skips the loop and gives "".
    ''' </summary>
    Public Shared Function ArrToStr(ByVal aArray As ArrayList) As String
        Dim [cStr] As String = ""
        Dim nIndex As Integer
        For nIndex = 0 To UBound(aArray.ToArray(), 1)
            [cStr] = [cStr] + (aArray(nIndex) + "#")
        Next
        Return [cStr]
    End Function
End Class
