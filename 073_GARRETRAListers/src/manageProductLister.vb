Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid

''' <summary>
''' Item code (barcode) entry of the entry grids of the sales invoice (050), the sale challan (047)
''' and the orders (080): finds the product by the code typed or scanned into the current row and
''' fills that row's columns from it.
''' </summary>
Public Class manageProductLister

    ''' <summary>
    ''' Fills the grid's current row from the item whose code is pCode: the item columns the grid
    ''' has, the rate at the rate level pRateLevel when one is given (else the item's own rate, also
    ''' into AcItemRate) and the discount pDiscount into DISPER when above 0. False with a message
    ''' when the code is empty or no item has it. pGridRow is set to 0: no other row is touched.
    ''' pRateType, pMode, pEditMode and pOnBundle are not needed for a code lookup.
    ''' </summary>
    Public Function GetItemCodeData(ByVal pParent As Form, ByVal pGrid As C1FlexGrid, ByVal pCode As String, ByVal pCompanyID As Integer,
                                    Optional ByVal pPartyID As Integer = 0, Optional ByVal pGroupID As Integer = 0, Optional ByVal pRateType As Integer = 0,
                                    Optional ByVal mysqlConn As MySqlConnection = Nothing,
                                    Optional ByVal pMode As GARRETRA.Common.Enumerations.ProductManageMode = GARRETRA.Common.Enumerations.ProductManageMode.NORMAL,
                                    Optional ByVal pRateLevel As String = "", Optional ByRef pGridRow As Integer = 0, Optional ByVal pEditMode As Boolean = False,
                                    Optional ByVal pDiscount As Double = 0, Optional ByVal pOnBundle As Boolean = False) As Boolean
        pGridRow = 0
        If pCode Is Nothing OrElse pCode.Trim.Length = 0 Then
            MessageBox.Show("Product Code not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Dim services As New RaldaDor.Services.Fetch
        Using dt As DataTable = services.GetRetailItemDataOnCode(pCode.Trim, pCompanyID, mysqlConn, False)
            If dt.Rows.Count = 0 Then
                MessageBox.Show("Product Code does not exist. [Item code : " & pCode & "]", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            Dim r As DataRow = dt.Rows(0)
            Dim row As Integer = pGrid.Row
            For Each c As DataColumn In dt.Columns
                Dim col As Column = pGrid.Cols(c.ColumnName)
                If col Is Nothing OrElse c.ColumnName.ToUpper = "ITCODE" Then Continue For
                pGrid.Item(row, col.Index) = If(IsDBNull(r(c)), Nothing, r(c))
            Next
            If pGrid.Cols("Rate") IsNot Nothing Then
                If Val(pRateLevel) > 0 AndAlso pGrid.Cols("ItemCode") IsNot Nothing Then
                    Dim screenName As String = ""
                    Dim rate As Double = New GARRETRA.Common.comfunc().GetRateLevelRate(pGrid.Item(row, "ItemCode"), CInt(Val(pRateLevel)), Val(pGrid.Item(row, "Rate")), screenName, mysqlConn, True, pPartyID)
                    pGrid.Item(row, "Rate") = rate
                End If
                If pGrid.Cols("AcItemRate") IsNot Nothing Then pGrid.Item(row, "AcItemRate") = pGrid.Item(row, "Rate")
            End If
            If pDiscount > 0 AndAlso pGrid.Cols("DISPER") IsNot Nothing Then pGrid.Item(row, "DISPER") = pDiscount
        End Using
        Return True
    End Function

End Class
