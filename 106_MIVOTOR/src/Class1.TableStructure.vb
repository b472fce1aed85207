' Rebuilds and creates SQL Server tables from a structure array in which each element holds a
' column name, a type code, a size, a decimal count and an optional primary-key flag. The two
' flags pick where the structure comes from: GetSysTableStr, GetCurrentTableStr or GetTableStr.
' lCommon also chooses odSystem or odDatabase as the connection. ModifyStructure copies a table
' aside and drops it, lets CreateTable rebuild it from the structure, then copies back only the
' columns both versions share. GetCurrentCommonTableList returns a fixed list of table names.
Partial Public Class Class1

#Region "Declartions..."

#End Region

    ''' <summary>
    ''' Moves the rows into Tmp_&lt;name&gt; with SELECT INTO and drops the original before
    ''' recreating it. Until the copy-back near the end, the old data exists only in that temporary
    ''' table. Returns True once every step has run.
    ''' </summary>
    Public Shared Function ModifyStructure(ByVal cTableName As String, ByVal lCommon As Boolean, ByVal lCommonTable As Boolean) As Boolean
        Dim lResult As Boolean = False
        Dim nCount As Integer
        Dim cColumn, cSql, cColumns As String
        Dim oCursor As sqlCursor
        Dim aStruct As Object

        If lCommon Then
            aStruct = oSqlTable.GetSysTableStr(cTableName)
        Else
            If lCommonTable Then
                aStruct = GetCurrentTableStr(cTableName)
            Else
                aStruct = oSqlTable.GetTableStr(cTableName)
            End If
        End If

        cSql = " Select * into Tmp_" & cTableName & " From " & cTableName
        DatabaseExecute(IIf(lCommon, odSystem, odDatabase), cSql)

        cSql = " Drop Table " & cTableName
        DatabaseExecute(IIf(lCommon, odSystem, odDatabase), cSql)

        ' The table was just dropped, so this normally rebuilds it from the same structure array
        ' read above.
        If Not IsTableExists(cTableName, lCommon) Then CreateTable(cTableName, lCommon, lCommonTable)

        cColumns = ""
        ' A column is kept only if syscolumns shows it on the Tmp_ table. Columns removed from the
        ' structure are discarded, and new columns take their defaults. For example, old columns
        ' A,B and structure B,C copy back only [B].
        For nCount = LBound(aStruct, 1) To UBound(aStruct, 1)
            cColumn = CStr(aStruct(nCount)(0))
            cSql = "Select Syscolumns.Name from sysobjects  Left Join SysColumns on SysColumns.Id = Sysobjects.Id  Where SysObjects.Type = 'U'  And SysObjects.Name = " & V2C("Tmp_" & cTableName) & " And SysColumns.Name = " & V2C(cColumn)
            If lCommon Then
                oCursor = odSystem.SqlCursor(cSql)
            Else
                oCursor = odDatabase.SqlCursor(cSql)
            End If
            If oCursor.RecordCount > 0 Then cColumns = cColumns & "[" & cColumn & "], "
            oCursor.Close()
        Next

        ' This strips the trailing ", ". If no column matched, cColumns is empty and no rows
        ' are copied back.
        If cColumns <> "" Then
            cColumns = Left(cColumns, Len(cColumns) - 2)
            cSql = " Insert into " & cTableName & " ( " & cColumns & " ) Select " & cColumns & " From Tmp_" & cTableName
            DatabaseExecute(IIf(lCommon, odSystem, odDatabase), cSql)
        End If

        ' The temporary copy is dropped only after the copy-back, because until then it is the
        ' sole holder of the old rows.
        cSql = " Drop Table Tmp_" & cTableName
        DatabaseExecute(IIf(lCommon, odSystem, odDatabase), cSql)

        lResult = True
        Return lResult
    End Function

    Public Shared Function CreateTable(ByVal cTablename As String, ByVal lCommon As Boolean, ByVal lCommonTable As Boolean) As Boolean
        Dim cSql As String
        Dim aStruct As Object

        If lCommon Then
            aStruct = oSqlTable.GetSysTableStr(cTablename)
        Else
            If lCommonTable Then
                aStruct = GetCurrentTableStr(cTablename)
            Else
                aStruct = oSqlTable.GetTableStr(cTablename)
            End If
        End If

        ' Each element becomes a bracketed column. Type N with size 12 and decimals 2 gives "[AMT]
        ' Numeric(12,2) Default(0) ", C gives VarChar(size) defaulting to '', D gives DateTime,
        ' and any other code adds no type.
        cSql = "Create Table " & Trim(cTablename) & " ( "
        Dim nCount As Integer
        For nCount = LBound(aStruct, 1) To UBound(aStruct, 1)
            cSql = cSql & "[" & Trim(CStr(aStruct(nCount)(0))) & "] "
            If Trim(CStr(aStruct(nCount)(1))) = "N" Then
                cSql &= "Numeric(" & aStruct(nCount)(2) & "," & aStruct(nCount)(3) & ") Default(0) "
            ElseIf Trim(CStr(aStruct(nCount)(1))) = "C" Then
                cSql &= "VarChar(" & aStruct(nCount)(2) & ") Default('') "
            ElseIf Trim(CStr(aStruct(nCount)(1))) = "D" Then
                cSql &= "DateTime"
            End If
            ' The primary-key flag is read only when the element has exactly five entries, and it
            ' is compared against TRUE regardless of case.
            If CType(aStruct(nCount), Array).Length = 5 AndAlso UCase(aStruct(nCount)(4).ToString()) = "TRUE" Then cSql &= " Primary Key "
            cSql &= ", "
        Next

        ' Removes the final ", " left by the loop and closes the column list.
        cSql = Left(cSql, Len(cSql) - 2) & " ) "
        If lCommon Then
            odSystem.Execute(cSql, CommandType.Text)
        Else
            odDatabase.Execute(cSql, CommandType.Text)
        End If
        Return True
    End Function

    Public Shared Function GetCurrentCommonTableList() As ArrayList
        Dim nPos As Integer = 0
        ' Every name is inserted at index 0, so the list comes back in reverse order. It holds 35
        ' names, with BSINVOICESUBDET first and USERGRPMST last.
        Dim aList As New ArrayList()
        aList.Insert(nPos, "USERGRPMST")
        aList.Insert(nPos, "JOURNAL")
        aList.Insert(nPos, "JOURNAL2")
        aList.Insert(nPos, "FASMAST")
        aList.Insert(nPos, "AccGrpMst")
        aList.Insert(nPos, "FOOTERNOTE")
        aList.Insert(nPos, "TDS16AMST")
        aList.Insert(nPos, "TDS16ADET")
        aList.Insert(nPos, "OPNRECONCHQ")
        aList.Insert(nPos, "ACCPARAM")
        aList.Insert(nPos, "TRANSACTIONLOG")
        aList.Insert(nPos, "CLOSESTKDET")
        aList.Insert(nPos, "PAYMST")
        aList.Insert(nPos, "PAYDET")
        aList.Insert(nPos, "PAYSUBDET")
        aList.Insert(nPos, "PAYRETURN")
        aList.Insert(nPos, "RECPAYMST")
        aList.Insert(nPos, "RECPAYDET")
        aList.Insert(nPos, "RECPAYSUBDET")
        aList.Insert(nPos, "RECRETURN")
        aList.Insert(nPos, "USERACTIVITYLOG")
        aList.Insert(nPos, "TDSMNGMST")
        aList.Insert(nPos, "BRSMST")
        aList.Insert(nPos, "TDSTABLE")
        aList.Insert(nPos, "LSTYEARJRNL")
        aList.Insert(nPos, "JVMST")
        aList.Insert(nPos, "JVDET")
        aList.Insert(nPos, "BANKMST")
        aList.Insert(nPos, "NOTEMST")
        aList.Insert(nPos, "SCHEDULES")
        aList.Insert(nPos, "ALSETTINGS")
        aList.Insert(nPos, "ADDLESSDET")
        aList.Insert(nPos, "BSINVOICEMST")
        aList.Insert(nPos, "BSINVOICEDET")
        aList.Insert(nPos, "BSINVOICESUBDET")
        Return aList
    End Function

End Class
