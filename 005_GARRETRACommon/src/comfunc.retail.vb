Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid

''' <summary>
''' Members of comfunc that the sale challan (047) and the retail purchase (098) call: challan
''' numbers, the excise check, the barcode editor move, units, the stock check of a challan row and
''' the unique barcodes of a purchase's lines.
''' </summary>
Partial Public Class comfunc

    ''' <summary>
    ''' The challan number for a new voucher of the menu: one above the highest numeric challan
    ''' (bill) of the company and menu, but never below the voucher number.
    ''' </summary>
    Public Function GetNewChallanNumber(ByVal pVoucherNo As Object, ByVal pMenuType As Integer, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection) As String
        Dim last As Long = 0
        Try
            Using cmd As New MySqlCommand("SELECT IFNULL(MAX(CAST(bill AS SIGNED)),0) FROM billmaster WHERE coid=@co AND menutype=@mt;", mySqlConn)
                cmd.Parameters.AddWithValue("@co", pCompanyID)
                cmd.Parameters.AddWithValue("@mt", pMenuType)
                last = CLng(cmd.ExecuteScalar())
            End Using
        Catch ex As Exception
            ShowError("GetNewChallanNumber", ex)
        End Try
        Return Math.Max(last + 1, CLng(Val(pVoucherNo))).ToString
    End Function

    ''' <summary>True when the company master holds an excise number for the company.</summary>
    Public Function IsCompanyExciseNoExist(ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection) As Boolean
        Try
            Using cmd As New MySqlCommand("SELECT IFNULL(coexciseno,'') FROM companymaster WHERE TrnasID=@co;", mySqlConn)
                cmd.Parameters.AddWithValue("@co", pCompanyID)
                Dim o As Object = cmd.ExecuteScalar()
                Return o IsNot Nothing AndAlso Not IsDBNull(o) AndAlso o.ToString.Trim.Length > 0
            End Using
        Catch ex As Exception
            ShowError("IsCompanyExciseNoExist", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Puts the grid's cursor on the named column; with pNewRow, on the last row, adding a row first
    ''' when the last row's cell in that column already holds a value (the next barcode scan).
    ''' </summary>
    Public Sub MoveEntryEditorNextColumn(ByVal pGrid As C1FlexGrid, ByVal pColumnName As String, ByVal pNewRow As Boolean)
        Dim col As Column = pGrid.Cols(pColumnName)
        If col Is Nothing Then Exit Sub
        If pNewRow Then
            If pGrid.Rows.Count <= 1 OrElse pGrid.GetDataDisplay(pGrid.Rows.Count - 1, col.Index).Trim.Length > 0 Then pGrid.Rows.Add()
            pGrid.Row = pGrid.Rows.Count - 1
        End If
        pGrid.Col = col.Index
    End Sub

    ''' <summary>
    ''' Quantity of a row from its pieces: pieces times the checked metres for MTRS, times the
    ''' checked kilos for KG, the pieces themselves for any other unit.
    ''' </summary>
    Public Function UnitCalculation(ByVal pCheckMtrs As Double, ByVal pCheckKgs As Double, ByVal pUnit As Enumerations.Units, ByVal pPieces As Double) As Double
        Select Case pUnit
            Case Enumerations.Units.MTRS
                Return pPieces * pCheckMtrs
            Case Enumerations.Units.KG
                Return pPieces * pCheckKgs
            Case Else
                Return pPieces
        End Select
    End Function

    ''' <summary>A typed measure brought to the three decimals the unit columns hold.</summary>
    Public Function ConvertValueToUnit(ByVal pValue As Double) As Double
        Return Math.Round(pValue, 3, MidpointRounding.AwayFromZero)
    End Function

    ''' <summary>
    ''' The unit letter of an item from its PER in the item master ("P" pieces, "M" metres, "K"
    ''' kilos), "" for an unknown item.
    ''' </summary>
    Public Function GetItemMasterUnit(ByVal pItemID As Object, ByVal mySqlConn As MySqlConnection) As String
        Try
            Using cmd As New MySqlCommand("SELECT UPPER(SUBSTRING(IFNULL(per,''),1,1)) FROM itemmaster WHERE TrnasID=@it;", mySqlConn)
                cmd.Parameters.AddWithValue("@it", Val(pItemID))
                Dim o As Object = cmd.ExecuteScalar()
                If o IsNot Nothing AndAlso Not IsDBNull(o) Then Return o.ToString
            End Using
        Catch ex As Exception
            ShowError("GetItemMasterUnit", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' True when the company's stock of the item covers pQty: pieces (purchased less sold) for unit
    ''' "P", quantity for any other unit. pBalance receives that stock.
    ''' </summary>
    Public Function IsStockAvailableInChallan(ByVal pItemID As Object, ByVal pUnit As String, ByVal pMenuType As Integer, ByVal pCompanyID As Integer,
                                              ByRef pBalance As Double, ByVal pQty As Double, ByVal mySqlConn As MySqlConnection) As Boolean
        pBalance = 0
        Dim unit As String = If(pUnit = "P", "pcs", "qty")
        Dim sql As String = "SELECT IFNULL(SUM(p" & unit & "),0)-IFNULL(SUM(s" & unit & "),0) FROM btrans WHERE itemcode=@it AND companyid=@co;"
        Using cmd As New MySqlCommand(sql, mySqlConn)
            cmd.Parameters.AddWithValue("@it", Val(pItemID))
            cmd.Parameters.AddWithValue("@co", pCompanyID)
            pBalance = CDbl(cmd.ExecuteScalar())
        End Using
        Return pBalance >= pQty
    End Function

    ''' <summary>
    ''' Gives each item line (btrans) of the bill that has no unique barcode yet (ubar empty or 0) the
    ''' next unique number of the company, in line order, so every piece bought can be scanned back.
    ''' </summary>
    Public Sub SaveUniqBarcodeTag(ByVal pBillID As Integer, ByVal pCompanyID As Integer, ByVal mySqlConn As MySqlConnection)
        Try
            Dim nextNo As Long
            Using cmd As New MySqlCommand("SELECT IFNULL(MAX(CAST(ubar AS UNSIGNED)),0) FROM btrans WHERE companyid=@co;", mySqlConn)
                cmd.Parameters.AddWithValue("@co", pCompanyID)
                nextNo = CLng(cmd.ExecuteScalar()) + 1
            End Using
            Dim ids As New List(Of String)
            Using cmd As New MySqlCommand("SELECT trnasid FROM btrans WHERE billtransid=@b AND companyid=@co AND IFNULL(ubar,'') IN ('','0') ORDER BY srno, trnasid;", mySqlConn)
                cmd.Parameters.AddWithValue("@b", pBillID)
                cmd.Parameters.AddWithValue("@co", pCompanyID)
                Using rd As MySqlDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        ids.Add(rd(0).ToString)
                    End While
                End Using
            End Using
            For Each id As String In ids
                Using cmd As New MySqlCommand("UPDATE btrans SET ubar=@u WHERE trnasid=@id;", mySqlConn)
                    cmd.Parameters.AddWithValue("@u", nextNo.ToString)
                    cmd.Parameters.AddWithValue("@id", id)
                    cmd.ExecuteNonQuery()
                End Using
                nextNo += 1
            Next
        Catch ex As Exception
            ShowError("SaveUniqBarcodeTag", ex)
        End Try
    End Sub

End Class
