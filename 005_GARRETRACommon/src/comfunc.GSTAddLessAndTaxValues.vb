Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid

''' <summary>
''' The shorter calls of the taka-wise purchase return (045, pReturnTaka), which keeps no state
''' code and no reverse-charge box.
''' </summary>
Partial Public Class comfunc

    ''' <summary>The item-wise GST to post, without a party state code (0).</summary>
    Public Function GetGSTAddLessData(ByVal pCompanyID As Integer, ByVal pBillID As Object, ByVal pEntryGrid As C1FlexGrid, ByVal mySqlConn As MySqlConnection,
                                      ByVal pBillDate As String, ByVal pItemwise As Boolean) As DataTable
        Return GetGSTAddLessData(pCompanyID, pBillID, pEntryGrid, mySqlConn, pBillDate, pItemwise, 0)
    End Function

    ''' <summary>The bill's GST totals kept in billmaster, not under reverse charge.</summary>
    Public Sub UpdateTaxValuesInBillMaster(ByVal pBillID As Object, ByVal mySqlConn As MySqlConnection)
        UpdateTaxValuesInBillMaster(pBillID, mySqlConn, False)
    End Sub

End Class
