' Inserts rows into the citymaster and itemmaster tables. Each method reads the table's column
' list at run time and emits one literal INSERT statement. Values come from the arguments for
' known columns and from GetDefaultColumnValue for every other column. Each method gets the table
' layout from _Services.GetSchema and takes a new TRNASID from _Services.GetMaxNo. It then builds
' the column list and the value list from the same schema rows in the same order and sends the
' text through _Services.ExecuteQuery. One city overload reuses an existing city's ID instead of
' inserting a second row with the same name, and SaveProductMaster first saves a product group
' through SaveProductGroup when a group name is given. Errors are shown in a DevExpress message
' box and returned as False or 0 instead of being thrown.
Imports System.Data.SqlClient
Imports MySql.Data.MySqlClient
Imports System.Net.Mail

Partial Public Class DataSaver
    Inherits DtaSaverDispose

    ''' <summary>
    ''' Returns True only when the insert statement ran; the new row's TRNASID is not handed back,
    ''' so callers that need the ID use the Integer overload. A call with only a name and a
    ''' connection binds here, because VB prefers the overload that needs no optional argument
    ''' filled in.
    ''' </summary>
    Public Function SaveCityMaster(ByVal CITYNAME As Object, ByVal mysqlconn As MySqlConnection) As Boolean
        Dim returnval As Boolean = False
        Dim query As String = ""
        Dim dt As New DataTable
        Dim str1 As String = ""
        Dim str2 As String = ""
        Dim mtrid As Integer = 0
        Try
            ' The first table from GetSchema has one row per column of citymaster, read through
            ' its colname field. Both loops below walk these rows in the same order, so value n
            ' always lands under column n.
            dt = _Services.GetSchema("citymaster", mysqlconn.Database, mysqlconn).Tables(0)
            query = ""
            str1 = ""
            ' The number GetMaxNo returns becomes the TRNASID of the new row.
            mtrid = _Services.GetMaxNo("citymaster", "TRNASID", "", mysqlconn)
            str2 = "insert into `citymaster` ("
            For Each dRow As DataRow In dt.Rows
                str2 += "`" & dRow("colname").ToString.ToLower & "`,"
            Next
            ' Mid keeps all but the last character, dropping the trailing comma; e.g. "insert into
            ' `citymaster` (`trnasid`,`cityname`," becomes "...`cityname`) values (".
            str2 = Mid(str2, 1, str2.Length - 1) & ") values ("
            For Each dRow As DataRow In dt.Rows
                ' Column names are compared in upper case, so the match does not depend on how the
                ' schema spells them.
                Select Case dRow("colname").ToString.ToUpper
                    Case "TRNASID"
                        str1 += GetValueToSave(dRow("colname"), mtrid, dt) & ","
                    Case "CITYNAME"
                        str1 += GetValueToSave(dRow("colname"), CITYNAME, dt) & ","
                    Case Else
                        ' Columns this method does not set get whatever GetDefaultColumnValue
                        ' produces, so columns added to the table later are still filled.
                        str1 += GetDefaultColumnValue(dRow("colname").ToString, dt) & ","
                End Select
            Next
            ' The batch closes with a commit. With an empty schema str1 stays empty, Mid gets a
            ' length of -1 and raises, and the Catch returns False.
            str1 = Mid(str1, 1, str1.Length - 1) & "); commit;"
            query = str2 & vbCr & str1
            returnval = _Services.ExecuteQuery(query, True, mysqlconn)
        Catch ex As Exception
            returnval = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[DataSaver : SaveCityMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
        Return returnval
    End Function

    ''' <summary>
    ''' Returns the city's TRNASID: the existing one when CityName already has a row, a newly
    ''' inserted one otherwise, and 0 when the insert fails or an exception is raised. With
    ''' inTransaction True the trailing commit is left out, so the caller's open transaction decides
    ''' when the row is committed.
    ''' </summary>
    Public Function SaveCityMaster(ByVal CITYNAME As Object, ByVal mysqlconn As MySqlConnection, Optional ByVal inTransaction As Boolean = False) As Integer
        Dim returnID As Integer = 0
        Dim query As String = ""
        Dim dt As New DataTable
        Dim str1 As String = ""
        Dim str2 As String = ""
        Dim mtrid As Object = Nothing
        Try
            dt = _Services.GetSchema("citymaster", mysqlconn.Database, mysqlconn).Tables(0)
            query = ""
            str1 = ""
            ' IsEntryExist looks up TrnasID by CityName. A non-Nothing result means the city is
            ' already stored, and no second row is written for the same name.
            mtrid = _commonfnc.IsEntryExist("citymaster", "TrnasID", "CityName", CITYNAME, mysqlconn, "")
            If Not IsNothing(mtrid) Then
                ' The Object result is converted to Integer implicitly.
                returnID = mtrid
            Else
                returnID = _Services.GetMaxNo("citymaster", "TrnasID", "", mysqlconn)
                str2 = "insert into `citymaster` ("
                For Each dRow As DataRow In dt.Rows
                    str2 += "`" & dRow("colname").ToString.ToLower & "`,"
                Next
                str2 = Mid(str2, 1, str2.Length - 1) & ") values ("
                For Each dRow As DataRow In dt.Rows
                    Select Case dRow("colname").ToString.ToUpper
                        Case "TRNASID"
                            str1 += GetValueToSave(dRow("colname"), returnID, dt) & ","
                        Case "CITYNAME"
                            str1 += GetValueToSave(dRow("colname"), CITYNAME, dt) & ","
                        Case Else
                            str1 += GetDefaultColumnValue(dRow("colname").ToString, dt) & ","
                    End Select
                Next
                ' Example: with inTransaction False the value list ends in ");  commit;"; with
                ' True it ends at ");".
                str1 = Mid(str1, 1, str1.Length - 1) & ");" & If(inTransaction, "", " commit;")
                query = str2 & vbCr & str1
                ' A failed execution zeroes the ID already taken from GetMaxNo, so a 0 from this
                ' branch means no row was written.
                If Not _Services.ExecuteQuery(query, True, mysqlconn) Then
                    returnID = 0
                End If
            End If
        Catch ex As Exception
            returnID = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[DataSaver : SaveCityMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
        Return returnID
    End Function


    ''' <summary>
    ''' Inserts one itemmaster row and returns True when the statement ran; TRNID is ByRef and
    ''' carries the new row's TRNASID back to the caller. Optional arguments left at their defaults
    ''' still go into their columns; e.g. IMAGE becomes default.png and each RL_ value becomes 0.
    ''' </summary>
    Public Function SaveProductMaster(ByVal ITEMNAME As Object, ByVal ITEMDESC As Object, ByVal ITEMRATE As Double, ByVal ITEMSALERATE As Object, ByVal CUT As Object, ByVal PER As Object, ByVal ITCODE As Object, ByVal CDNUM As Integer, ByRef TRNID As Integer, ByVal mySqlconn As MySqlConnection, Optional ByVal QNAME As String = "", Optional ByVal DESG As String = "", Optional ByVal RL_01 As Double = 0, Optional ByVal RL_02 As Double = 0, Optional ByVal RL_03 As Double = 0, Optional ByVal RL_04 As Double = 0, Optional ByVal RL_05 As Double = 0, Optional ByVal COLOUR As String = "", Optional ByVal BRAND As String = "", Optional ByVal MTRDTAIL As String = "", Optional ByVal IMAGE As String = "default.png", Optional ByVal GPNAME As String = "", Optional ByVal HSNCODE As String = "", Optional ByVal GST_SGR As Integer = 0, Optional ByVal GST_RATE As Double = 0) As Boolean
        Dim returnval As Boolean = False
        Dim query As String = ""
        Dim dt As New DataTable
        Dim str1 As String = ""
        Dim str2 As String = ""
        Dim SBGRPID As Integer = 0
        Try
            ' A non-blank group name is saved first through SaveProductGroup, and the number it
            ' returns is written to SUBGRPID below; a blank name leaves SUBGRPID at 0. GPNAME must
            ' not be Nothing, since Trim is called on it.
            If GPNAME.Trim.Length > 0 Then
                SBGRPID = SaveProductGroup(GPNAME, mySqlconn)
            End If
            dt = _Services.GetSchema("itemmaster", mySqlconn.Database, mySqlconn).Tables(0)
            query = ""
            str1 = ""
            ' TRNID is assigned before the insert runs, so the caller sees it even when
            ' ExecuteQuery returns False; only the Catch resets it to 0.
            TRNID = _Services.GetMaxNo("itemmaster", "TRNASID", "", mySqlconn)
            str2 = "insert into `itemmaster` ("
            For Each dRow As DataRow In dt.Rows
                str2 += "`" & dRow("colname").ToString.ToLower & "`,"
            Next
            str2 = Mid(str2, 1, str2.Length - 1) & ") values ("
            For Each dRow As DataRow In dt.Rows
                Select Case dRow("colname").ToString.ToUpper
                    Case "TRNASID"
                        str1 += GetValueToSave(dRow("colname"), TRNID, dt) & ","
                    Case "ITEMNAME"
                        str1 += GetValueToSave(dRow("colname"), ITEMNAME, dt) & ","
                    Case "ITEMDESC"
                        str1 += GetValueToSave(dRow("colname"), ITEMDESC, dt) & ","
                    Case "ITEMRATE"
                        str1 += GetValueToSave(dRow("colname"), ITEMRATE, dt) & ","
                    Case "ITEMSALERATE"
                        str1 += GetValueToSave(dRow("colname"), ITEMSALERATE, dt) & ","
                    Case "CUT"
                        ' A DBNull CUT is stored as 0.
                        If Not IsDBNull(CUT) Then
                            str1 += GetValueToSave(dRow("colname"), CUT, dt) & ","
                        Else
                            str1 += GetValueToSave(dRow("colname"), 0, dt) & ","

                        End If

                    Case "PER"
                        If Not IsDBNull(PER) Then
                            ' PER is late bound. When its trimmed text is longer than one
                            ' character, only its first character is stored; e.g. "Pcs" is saved
                            ' as "P", and a DBNull PER also becomes "P".
                            If PER.Trim.Length > 1 Then
                                str1 += GetValueToSave(dRow("colname"), Mid(PER, 1, 1), dt) & ","
                            Else
                                str1 += GetValueToSave(dRow("colname"), PER, dt) & ","
                            End If
                        Else
                            str1 += GetValueToSave(dRow("colname"), "P", dt) & ","
                        End If

                    Case "ITCODE"
                        If Not IsDBNull(ITCODE) Then
                            ' A blank or DBNull ITCODE falls back to TRNID padded to seven digits;
                            ' e.g. 42 becomes "0000042".
                            If ITCODE.Trim.Length = 0 Then
                                str1 += GetValueToSave(dRow("colname"), TRNID.ToString("0000000"), dt) & ","
                            Else
                                str1 += GetValueToSave(dRow("colname"), ITCODE, dt) & ","
                            End If
                        Else
                            str1 += GetValueToSave(dRow("colname"), TRNID.ToString("0000000"), dt) & ","
                        End If

                    Case "QNAME"
                        ' A blank QNAME takes the item name instead.
                        If QNAME.Trim.Length = 0 Then
                            str1 += GetValueToSave(dRow("colname"), ITEMNAME, dt) & ","
                        Else
                            str1 += GetValueToSave(dRow("colname"), QNAME, dt) & ","
                        End If
                    Case "DESG"

                        str1 += GetValueToSave(dRow("colname"), DESG, dt) & ","

                    Case "CDNUM"
                        ' A CDNUM of 0 reuses the new TRNID.
                        If CDNUM = 0 Then
                            str1 += GetValueToSave(dRow("colname"), TRNID, dt) & ","
                        Else
                            str1 += GetValueToSave(dRow("colname"), CDNUM, dt) & ","
                        End If

                    Case "IMAGE"
                        str1 += GetValueToSave(dRow("colname"), IMAGE, dt) & ","
                    Case "RL_01"
                        str1 += GetValueToSave(dRow("colname"), RL_01, dt) & ","
                    Case "RL_02"
                        str1 += GetValueToSave(dRow("colname"), RL_02, dt) & ","
                    Case "RL_03"
                        str1 += GetValueToSave(dRow("colname"), RL_03, dt) & ","
                    Case "RL_04"
                        str1 += GetValueToSave(dRow("colname"), RL_04, dt) & ","
                    Case "RL_05"
                        str1 += GetValueToSave(dRow("colname"), RL_05, dt) & ","
                    Case "COLOUR"
                        str1 += GetValueToSave(dRow("colname"), COLOUR, dt) & ","
                    Case "BRAND"
                        str1 += GetValueToSave(dRow("colname"), BRAND, dt) & ","
                    Case "MTRDTAIL"
                        str1 += GetValueToSave(dRow("colname"), MTRDTAIL, dt) & ","
                    Case "SUBGRPID"
                        str1 += GetValueToSave(dRow("colname"), SBGRPID, dt) & ","

                    Case "GPNAME"
                        str1 += GetValueToSave(dRow("colname"), GPNAME, dt) & ","
                    Case "HSNCODE"
                        str1 += GetValueToSave(dRow("colname"), HSNCODE, dt) & ","
                    Case "GST_SGR"
                        str1 += GetValueToSave(dRow("colname"), GST_SGR, dt) & ","
                    ' ITEMVATPER is filled from the GST_RATE argument.
                    Case "ITEMVATPER"
                        str1 += GetValueToSave(dRow("colname"), GST_RATE, dt) & ","
                    Case Else
                        str1 += GetDefaultColumnValue(dRow("colname").ToString, dt) & ","
                End Select
            Next
            str1 = Mid(str1, 1, str1.Length - 1) & "); commit;"
            query = str2 & vbCr & str1
            returnval = _Services.ExecuteQuery(query, True, mySqlconn)
        Catch ex As Exception
            returnval = False
            ' On an exception TRNID is cleared, so the caller does not keep an ID for a row that
            ' was never written.
            TRNID = 0
            DevExpress.XtraEditors.XtraMessageBox.Show("[DataSaver : SaveProductMaster]" & vbCrLf & ex.Message, My.Application.Info.Title, Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Warning)
        Finally
            dt.Dispose()
        End Try
        Return returnval
    End Function

End Class
