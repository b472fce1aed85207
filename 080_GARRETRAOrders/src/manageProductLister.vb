Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid

Namespace Global.GARRETRA.Listers

    ''' <summary>
    ''' Item code entry of the order grid: finds the product by the code scanned into the current
    ''' row and fills that row's columns from it. No part of the checkout declares this lister, so
    ''' the order screen keeps its own copy (as the sale challan, 047, does) with what its item code entry uses.
    ''' </summary>
    Friend Class manageProductLister

        ''' <summary>
        ''' Fills the grid's current row from the item whose code is pCode (item columns that the
        ''' grid has; the rate column also into AcItemRate). False with a message when the code is
        ''' empty or no item has it. pGridRow is set to 0: no other row is touched.
        ''' </summary>
        Public Function GetItemCodeData(ByVal pParent As Form, ByVal pGrid As C1FlexGrid, ByVal pCode As String, ByVal pCompanyID As Integer,
                                        Optional ByVal pPartyID As Integer = 0, Optional ByVal pGroupID As Integer = 0, Optional ByVal pRateType As Integer = 0,
                                        Optional ByVal mysqlConn As MySqlConnection = Nothing,
                                        Optional ByVal pMode As GARRETRA.Common.Enumerations.ProductManageMode = GARRETRA.Common.Enumerations.ProductManageMode.NORMAL,
                                        Optional ByVal pRateLevel As String = "", Optional ByRef pGridRow As Integer = 0, Optional ByVal pEditMode As Boolean = False,
                                        Optional ByVal pDiscount As Double = 0, Optional ByVal pOnBundle As Boolean = False) As Boolean
            pGridRow = 0
            If pCode Is Nothing OrElse pCode.Trim.Length = 0 Then
                MessageBox.Show("Product Code not valid.", Global.GARRETRA.Orders.My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            Dim services As New RaldaDor.Services.Fetch
            Using dt As DataTable = services.GetRetailItemDataOnCode(pCode.Trim, pCompanyID, mysqlConn, False)
                If dt.Rows.Count = 0 Then
                    MessageBox.Show("Product Code does not exist. [Item code : " & pCode & "]", Global.GARRETRA.Orders.My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If
                Dim r As DataRow = dt.Rows(0)
                Dim row As Integer = pGrid.Row
                For Each c As DataColumn In dt.Columns
                    Dim col As Column = pGrid.Cols(c.ColumnName)
                    If col Is Nothing OrElse c.ColumnName.ToUpper = "ITCODE" Then Continue For
                    pGrid.Item(row, col.Index) = If(IsDBNull(r(c)), Nothing, r(c))
                Next
                If pGrid.Cols("AcItemRate") IsNot Nothing AndAlso pGrid.Cols("Rate") IsNot Nothing Then pGrid.Item(row, "AcItemRate") = pGrid.Item(row, "Rate")
            End Using
            Return True
        End Function

    End Class

End Namespace
