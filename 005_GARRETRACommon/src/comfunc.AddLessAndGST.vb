Imports MySql.Data.MySqlClient

''' <summary>
''' Members of comfunc that the handwork inward form (066 hndwinwardform) calls.
''' </summary>
Partial Public Class comfunc

    ''' <summary>
    ''' Rounds an add/less amount the way its add/less master (addless_master, by trnasid) says:
    ''' rndmode (NONE/ROUNDOFF/ROUNDUP, by name or number) at rmddesml places, then cut to
    ''' pFormat. An add/less that is not found keeps the value, cut to pFormat.
    ''' </summary>
    Public Function GetAddlessRoundedValue(ByVal pAddLessID As Integer, ByVal pValue As Double, ByVal pConn As MySqlConnection, ByVal pFormat As String) As Double
        Dim mode As Enumerations.RndMode = Enumerations.RndMode.NONE
        Dim places As Integer = 0
        Using cmd As New MySqlCommand("SELECT rndmode, rmddesml FROM addless_master WHERE trnasid=@id", pConn)
            cmd.Parameters.AddWithValue("@id", pAddLessID)
            Using rdr As MySqlDataReader = cmd.ExecuteReader()
                If rdr.Read() Then
                    Dim sMode As String = rdr("rndmode").ToString.Trim
                    If Not [Enum].TryParse(sMode, True, mode) Then mode = Enumerations.RndMode.NONE
                    places = CInt(Val(rdr("rmddesml")))
                End If
            End Using
        End Using
        Return GetRoundedValue(mode, places, pValue, pFormat)
    End Function

    ''' <summary>
    ''' True when the account has a GST number (accountmaster.AcGSTTin not blank); the form sets
    ''' reverse charge (RCM) for parties that are not registered.
    ''' </summary>
    Public Function IsThisGSTRegisteredDealer(ByVal pAccountID As Object, ByVal pConn As MySqlConnection) As Boolean
        Using cmd As New MySqlCommand("SELECT IFNULL(AcGSTTin,'') FROM accountmaster WHERE TrnasID=@id", pConn)
            cmd.Parameters.AddWithValue("@id", CInt(Val(pAccountID)))
            Dim o As Object = cmd.ExecuteScalar()
            Return o IsNot Nothing AndAlso Not IsDBNull(o) AndAlso o.ToString.Trim.Length > 0
        End Using
    End Function

    ''' <summary>
    ''' The base amount of a GST add/less row: a GST row that follows another GST row (CGST then
    ''' SGST) is charged on the same base as that row; otherwise on the running total before it
    ''' (pPrevOutPut). The grid's columns are named as the forms name them ("OnAmount", "Behavior").
    ''' </summary>
    Public Function GetGSTOnAmount(ByVal pGrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal pRow As Integer, ByVal pOnAmount As Double, ByVal pPrevOutPut As Double) As Double
        Dim prev As Integer = pRow - 1
        If prev >= pGrid.Rows.Fixed AndAlso CStr(pGrid.Item(prev, "Behavior") & "").ToUpper.Contains("GST") Then
            Return Val(pGrid.Item(prev, "OnAmount"))
        End If
        Return pPrevOutPut
    End Function
End Class
