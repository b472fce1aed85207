Imports System.IO
Imports System.Globalization

''' <summary>
''' The small helpers that the rest of Class1 and the forms of this library call unqualified:
''' text trimming, SQL literals, statement building, new ids, INI files and the session values.
''' </summary>
Partial Public Class Class1

    ''' <summary>The MDI main form of the program; progress and master forms open inside it.</summary>
    Public Shared MainForm As Form
    ''' <summary>Status item showing the logged-in user; the main form places it on its status bar.</summary>
    Public Shared oLogInFo As New ToolStripStatusLabel
    Public Shared cUserName As String = ""
    Public Shared nUserId As Integer = 0
    Public Shared oUserInfo As UserInfo
    ''' <summary>Journal poster used by the forms that carry a BSAccBin.</summary>
    Public Shared oAccounts As New AccJournal

    ''' <summary>Text of a value with the spaces at both ends removed. Nothing and DBNull give "".</summary>
    Public Shared Function Alltrim(ByVal oValue As Object) As String
        If oValue Is Nothing OrElse IsDBNull(oValue) Then Return ""
        Return Trim(CStr(oValue))
    End Function

    ''' <summary>
    ''' A value as an SQL literal: numbers bare with a point as decimal sign, True/False as 1/0,
    ''' dates as 'yyyy-MM-dd HH:mm:ss', Nothing/DBNull as NULL, and any other value as a quoted
    ''' string with its quotes doubled (O'Neil gives 'O''Neil').
    ''' </summary>
    Public Shared Function V2C(ByVal oValue As Object) As String
        If oValue Is Nothing OrElse IsDBNull(oValue) Then Return "NULL"
        Select Case Type.GetTypeCode(oValue.GetType)
            Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32,
                 TypeCode.Int64, TypeCode.UInt64, TypeCode.Single, TypeCode.Double, TypeCode.Decimal
                Return Convert.ToString(oValue, CultureInfo.InvariantCulture)
            Case TypeCode.Boolean
                Return If(CBool(oValue), "1", "0")
            Case TypeCode.DateTime
                Return "'" & CDate(oValue).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & "'"
        End Select
        If TypeOf oValue Is [Enum] Then Return Convert.ToInt64(oValue).ToString(CultureInfo.InvariantCulture)
        Return "'" & Replace(CStr(oValue), "'", "''") & "'"
    End Function

    ''' <summary>
    ''' Releases a cursor, form or other disposable object and clears the variable.
    ''' </summary>
    Public Shared Sub Donil(ByRef oObject As Object)
        If oObject Is Nothing Then Exit Sub
        If TypeOf oObject Is sqlCursor Then
            CType(oObject, sqlCursor).Close()
        ElseIf TypeOf oObject Is Form Then
            CType(oObject, Form).Close()
            CType(oObject, Form).Dispose()
        ElseIf TypeOf oObject Is IDisposable Then
            CType(oObject, IDisposable).Dispose()
        End If
        oObject = Nothing
    End Sub

    ''' <summary>The folder the program runs from, without a closing separator.</summary>
    Public Shared Function AppPath() As String
        Return Application.StartupPath
    End Function

    ''' <summary>
    ''' True when a value counts as blank for its type: "C" blank text, "N" zero, "D" no date
    ''' (blank or only the slashes of a date mask). Nothing and DBNull are always blank.
    ''' </summary>
    Public Shared Function Empty(ByVal oValue As Object, Optional ByVal cKind As String = "C") As Boolean
        If oValue Is Nothing OrElse IsDBNull(oValue) Then Return True
        Select Case UCase(Alltrim(cKind))
            Case "N"
                Return Val(CStr(oValue)) = 0
            Case "D"
                If TypeOf oValue Is Date Then Return CDate(oValue) = Date.MinValue
                Return Alltrim(Replace(Replace(CStr(oValue), "/", ""), "-", "")) = ""
            Case Else
                Return Alltrim(oValue) = ""
        End Select
    End Function

    ''' <summary>Shows a value with its caption, for checking what a form has built.</summary>
    Public Shared Sub VarMsg(ByVal oValue As Object, Optional ByVal cCaption As String = "")
        MessageBox.Show(Alltrim(oValue), IIf(cCaption = "", "GARRETRA", cCaption), MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Builds one insert or update from field rows {name, value, decimals, update type, data type}.
    ''' Data type "D" gives SqlDate of the value, "N" or decimals above 0 a bare number, anything
    ''' else a quoted string. In an update, update type 1 adds the value to the field and -1
    ''' subtracts it (Stock = Stock + 5); 0 sets it. cCond is appended to an update as given.
    ''' Example: PrepareStatement(True, "T", {{"Name","A","0","0"}}, "") gives
    ''' "Insert Into T ( Name ) Values ( 'A' )".
    ''' </summary>
    Public Shared Function PrepareStatement(ByVal lInsert As Boolean, ByVal cTable As String, ByVal aField()() As String, Optional ByVal cCond As String = "") As String
        Dim cNames As String = "", cValues As String = "", cSets As String = ""
        If aField Is Nothing Then Return ""
        For Each aRow As String() In aField
            If aRow Is Nothing Then Continue For
            Dim cName As String = Alltrim(aRow(0))
            Dim cValue As String = If(aRow.Length > 1, aRow(1), "")
            Dim nDecimal As Integer = If(aRow.Length > 2, CInt(Val(aRow(2))), 0)
            Dim nUpdt As Integer = If(aRow.Length > 3, CInt(Val(aRow(3))), 0)
            Dim cKind As String = If(aRow.Length > 4, UCase(Alltrim(aRow(4))), "")
            Dim cLiteral As String
            If cKind = "D" Then
                cLiteral = SqlDate(cValue)
            ElseIf cKind = "N" OrElse nDecimal > 0 OrElse (nUpdt <> 0 AndAlso Not lInsert) Then
                cLiteral = Val(cValue).ToString(CultureInfo.InvariantCulture)
            Else
                cLiteral = V2C(If(cValue, ""))
            End If
            If lInsert Then
                cNames &= IIf(cNames = "", "", ", ") & cName
                cValues &= IIf(cValues = "", "", ", ") & cLiteral
            Else
                cSets &= IIf(cSets = "", "", ", ") & cName & " = "
                If nUpdt > 0 Then
                    cSets &= cName & " + " & cLiteral
                ElseIf nUpdt < 0 Then
                    cSets &= cName & " - " & cLiteral
                Else
                    cSets &= cLiteral
                End If
            End If
        Next
        If lInsert Then
            Return "Insert Into " & Alltrim(cTable) & " ( " & cNames & " ) Values ( " & cValues & " )"
        End If
        Return "Update " & Alltrim(cTable) & " Set " & cSets & " " & If(cCond, "")
    End Function

    ''' <summary>
    ''' Next number of the id counter PrimeMst.PrimeId, a system table of the years database
    ''' (odSystem), so ids stay unique over every table and company. The counter row is made on
    ''' first use, so the first id is 1.
    ''' </summary>
    Public Shared Function GetnewId() As Integer
        Dim oCursor As sqlCursor = odSystem.SqlCursor(" Select PrimeId From PrimeMst ")
        If oCursor.RecordCount = 0 Then
            odSystem.Execute(" Insert Into PrimeMst ( PrimeId ) Values ( 1 ) ", CommandType.Text)
        Else
            odSystem.Execute(" Update PrimeMst Set PrimeId = PrimeId + 1 ", CommandType.Text)
        End If
        oCursor.Close()
        oCursor = odSystem.SqlCursor(" Select PrimeId From PrimeMst ")
        GetnewId = CInt(oCursor("PrimeId"))
        oCursor.Close()
    End Function

    ''' <summary>
    ''' A list as an SQL value list: "( 1,2,'A' )", each item as V2C gives it. An empty or
    ''' missing list gives "".
    ''' </summary>
    Public Shared Function ArrayToStrList(ByVal aList As IEnumerable) As String
        If aList Is Nothing Then Return ""
        Dim cList As String = ""
        For Each oItem As Object In aList
            cList &= IIf(cList = "", "", ",") & V2C(oItem)
        Next
        If cList = "" Then Return ""
        Return "( " & cList & " )"
    End Function

    ''' <summary>Runs a statement whose values are given as parameters @p0, @p1, ...; returns the rows changed.</summary>
    Public Shared Function ExecuteParams(ByVal oConnection As SLSqlConnection, ByVal cSql As String, ByVal ParamArray aValues As Object()) As Integer
        Using oCommand As IDbCommand = oConnection.oConnection.CreateCommand()
            oCommand.CommandText = cSql
            sqlCursor.AddParameters(oCommand, aValues)
            Return oCommand.ExecuteNonQuery()
        End Using
    End Function

#Region "INI files"
    ''' <summary>
    ''' Reads Keyname of Section from an INI file (names compared without regard to case).
    ''' A missing file, section or key gives cDefault. The value, cut to nSize - 1 characters, is
    ''' put in cBuffer, and its length is returned.
    ''' </summary>
    Public Shared Function GetPrivateProfileString(ByVal Section As String, ByVal Keyname As String, ByVal cDefault As String, ByRef cBuffer As String, ByVal nSize As Integer, ByVal IniFilePath As String) As Integer
        Dim cValue As String = cDefault
        Dim cFile As String = IniPath(IniFilePath)
        If File.Exists(cFile) Then
            Dim cCurrent As String = ""
            For Each cLine As String In File.ReadAllLines(cFile)
                Dim cTrim As String = cLine.Trim
                If cTrim.StartsWith("[") AndAlso cTrim.EndsWith("]") Then
                    cCurrent = cTrim.Substring(1, cTrim.Length - 2).Trim
                ElseIf String.Compare(cCurrent, Section.Trim, True) = 0 AndAlso cTrim.Contains("=") Then
                    Dim nPos As Integer = cTrim.IndexOf("="c)
                    If String.Compare(cTrim.Substring(0, nPos).Trim, Keyname.Trim, True) = 0 Then
                        cValue = cTrim.Substring(nPos + 1).Trim
                        Exit For
                    End If
                End If
            Next
        End If
        If nSize > 0 AndAlso cValue.Length > nSize - 1 Then cValue = cValue.Substring(0, nSize - 1)
        cBuffer = cValue
        Return cValue.Length
    End Function

    ''' <summary>
    ''' Writes Keyname = lpString into Section of an INI file, replacing the key if present and
    ''' adding the section or the file when missing. Returns 1 when written.
    ''' </summary>
    Public Shared Function WritePrivateProfileString(ByVal Section As String, ByVal Keyname As String, ByVal lpString As String, ByVal IniFilePath As String) As Integer
        Dim cFile As String = IniPath(IniFilePath)
        Dim aLines As New List(Of String)
        If File.Exists(cFile) Then aLines.AddRange(File.ReadAllLines(cFile))
        Dim cCurrent As String = "", nSection As Integer = -1, nInsert As Integer = -1
        For i As Integer = 0 To aLines.Count - 1
            Dim cTrim As String = aLines(i).Trim
            If cTrim.StartsWith("[") AndAlso cTrim.EndsWith("]") Then
                If nSection >= 0 AndAlso nInsert < 0 Then nInsert = i
                cCurrent = cTrim.Substring(1, cTrim.Length - 2).Trim
                If String.Compare(cCurrent, Section.Trim, True) = 0 Then nSection = i
            ElseIf nSection >= 0 AndAlso nInsert < 0 AndAlso cTrim.Contains("=") Then
                If String.Compare(cTrim.Substring(0, cTrim.IndexOf("="c)).Trim, Keyname.Trim, True) = 0 Then
                    aLines(i) = Keyname & "=" & lpString
                    File.WriteAllLines(cFile, aLines)
                    Return 1
                End If
            End If
        Next
        If nSection < 0 Then
            aLines.Add("[" & Section & "]")
            aLines.Add(Keyname & "=" & lpString)
        ElseIf nInsert < 0 Then
            aLines.Add(Keyname & "=" & lpString)
        Else
            aLines.Insert(nInsert, Keyname & "=" & lpString)
        End If
        File.WriteAllLines(cFile, aLines)
        Return 1
    End Function

    Private Shared Function IniPath(ByVal cPath As String) As String
        Return cPath.Replace("\"c, Path.DirectorySeparatorChar).Replace(Path.DirectorySeparatorChar & Path.DirectorySeparatorChar, Path.DirectorySeparatorChar)
    End Function
#End Region

End Class
