Imports MySql.Data.MySqlClient

''' <summary>
''' Members of comfunc that the agency parts (054 lister, 055, 084, 086) and the final ledger (020)
''' call: party groups and comma lists for IN (...) conditions.
''' </summary>
Partial Public Class comfunc

    ''' <summary>
    ''' The ids of every account in the party groups of pAccountIDs (one id or a comma list, as a
    ''' checked combo gives it), for an IN (...) list. A party's group is headed by the account its
    ''' accountmaster.AcGrpID names, or by the party itself when that is 0; the list holds each
    ''' head and every account whose AcGrpID is that head. Ids that name no account stay in the
    ''' list, so the result is never empty for a non-empty argument.
    ''' </summary>
    Public Function GetPartyGroupIDs(ByVal pAccountIDs As Object, ByVal mySqlConn As MySqlConnection) As String
        Dim ids As New List(Of String)
        Try
            Dim given As New List(Of Long)
            For Each part As String In Convert.ToString(pAccountIDs).Split(","c)
                If part.Trim.Length = 0 Then Continue For
                given.Add(CLng(Val(part.Trim)))
            Next
            If given.Count = 0 Then Return ""
            Using cmd As New MySqlCommand("", mySqlConn)
                Dim names As New List(Of String)
                For i As Integer = 0 To given.Count - 1
                    names.Add("@id" & i)
                    cmd.Parameters.AddWithValue("@id" & i, given(i))
                Next
                cmd.CommandText = "SELECT a.TrnasID FROM accountmaster a WHERE a.TrnasID IN (" & String.Join(",", names) & ") " &
                                  "OR a.AcGrpID IN (SELECT IF(h.AcGrpID > 0, h.AcGrpID, h.TrnasID) FROM accountmaster h WHERE h.TrnasID IN (" & String.Join(",", names) & ")) " &
                                  "OR a.TrnasID IN (SELECT h.AcGrpID FROM accountmaster h WHERE h.TrnasID IN (" & String.Join(",", names) & ") AND h.AcGrpID > 0) " &
                                  "ORDER BY a.TrnasID;"
                Using rd As MySqlDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        ids.Add(Convert.ToString(rd(0)))
                    End While
                End Using
            End Using
            For Each id As Long In given
                If Not ids.Contains(id.ToString) Then ids.Add(id.ToString)
            Next
        Catch ex As Exception
            ShowError("GetPartyGroupIDs", ex)
        End Try
        Return String.Join(",", ids)
    End Function

    ''' <summary>
    ''' True when pAccountID heads a party group, that is when another account names it in its
    ''' AcGrpID.
    ''' </summary>
    Public Function IsPartyMainGroup(ByVal pAccountID As Object, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Using cmd As New MySqlCommand("SELECT COUNT(*) FROM accountmaster WHERE (AcGrpID = @id) AND (TrnasID <> @id);", mySqlConn)
                cmd.Parameters.AddWithValue("@id", CLng(Val(Convert.ToString(pAccountID))))
                Return Convert.ToInt64(cmd.ExecuteScalar()) > 0
            End Using
        Catch ex As Exception
            ShowError("IsPartyMainGroup", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Every value of pField in pTable joined with commas, e.g. "1,2,3" for the TrnasID of
    ''' companymaster, for an IN (...) list. With pQuoted each value is put in single quotes
    ''' (escaped), for text columns. pTable and pField are names the callers write in code.
    ''' </summary>
    Public Function GetComaSeperatedString(ByVal pTable As String, ByVal pField As String, ByVal mySqlConn As MySqlConnection, ByVal pQuoted As Boolean) As String
        Dim values As New List(Of String)
        Try
            Using cmd As New MySqlCommand("SELECT `" & pField.Replace("`", "") & "` FROM `" & pTable.Replace("`", "") & "`;", mySqlConn)
                Using rd As MySqlDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        If IsDBNull(rd(0)) Then Continue While
                        If pQuoted Then
                            values.Add("'" & MySqlHelper.EscapeString(Convert.ToString(rd(0))) & "'")
                        Else
                            values.Add(Convert.ToString(rd(0)))
                        End If
                    End While
                End Using
            End Using
        Catch ex As Exception
            ShowError("GetComaSeperatedString", ex)
        End Try
        Return String.Join(",", values)
    End Function

End Class
