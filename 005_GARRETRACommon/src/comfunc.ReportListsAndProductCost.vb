Imports System.IO
Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

''' <summary>
''' Members of comfunc that the report windows of the printing parts (083, 086, 087) call besides
''' those of comfunc.ReportLayoutsAndFilters.vb: the layout a report was last left with, and party-group and menu
''' lists for IN (...) conditions, the cost of an item by a valuation method, and Dispose for the
''' windows that release their helpers on closing.
''' </summary>
Partial Public Class comfunc
    Implements IDisposable

    ''' <summary>comfunc holds no resources of its own; this lets a window release it like its other helpers.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        GC.SuppressFinalize(Me)
    End Sub

#Region "Saved filter values"
    ''' <summary>
    ''' The layout the report pRepTag was last left with, by any user of this database: the
    ''' #LAYOUT value of the newest file SetWinRepCtrlData wrote for the tag; "" when there is none.
    ''' </summary>
    Public Function GetLastUsedRepxFile(ByVal pRepTag As Integer, ByVal mySqlConn As MySqlConnection) As String
        Try
            Dim folder As String = Path.GetDirectoryName(WinRepCtrlFile(pRepTag, 0, mySqlConn))
            If Not Directory.Exists(folder) Then Return ""
            Dim db As String = If(mySqlConn Is Nothing, "", mySqlConn.Database)
            Dim newest As FileInfo = New DirectoryInfo(folder).GetFiles(db & "_" & pRepTag & "_*.xml") _
                                         .OrderByDescending(Function(f) f.LastWriteTimeUtc).FirstOrDefault()
            If newest Is Nothing Then Return ""
            Dim t As New DataTable()
            t.ReadXml(newest.FullName)
            For Each r As DataRow In t.Rows
                If Convert.ToString(r("NAME")) = "#LAYOUT" Then Return Convert.ToString(r("VALUE")).Trim
            Next
        Catch ex As Exception
            ShowError("GetLastUsedRepxFile", ex)
        End Try
        Return ""
    End Function
#End Region

#Region "Lists for IN (...)"

    ''' <summary>The parties of the picked party main groups (see GetPartyGroupIDs).</summary>
    Public Function GetPartiesFromPartyMainGroup(ByVal pGroupIDs As Object, ByVal mySqlConn As MySqlConnection) As String
        Return GetPartyGroupIDs(pGroupIDs, mySqlConn)
    End Function

    ''' <summary>
    ''' The menu types (menumaster.menutype) of the companies pCompanyIDs (a comma list; all when
    ''' empty) whose books are sales (RECEIVABLE: trans_type OUTWARD) or purchases (PAYABLE: INWARD),
    ''' comma separated, with pCondition added to the WHERE; "0" when there are none, so that an
    ''' IN (...) stays valid. The previous-year kinds of the year-end import (103 xtraimport_pending)
    ''' name the previous year's database in pCondition and give the menus there of the documents
    ''' that the import carries: stock 5200-5299 and 8200-8299, orders 200001-200099, sale and
    ''' inward challans 2201-2299; it carries no outstanding (CashBank) documents; "" when none.
    ''' </summary>
    Public Function GetMenusTypes(ByVal pFor As Enumerations.MenuTypeFor, ByVal pCompanyIDs As Object, ByVal mySqlConn As MySqlConnection,
                                  ByVal pCondition As String) As String
        Dim types As New List(Of String)
        Dim prevYear As String = ""
        Select Case pFor
            Case Enumerations.MenuTypeFor.CashBankFromPrevYear : Return ""
            Case Enumerations.MenuTypeFor.StockFromPrevYear : prevYear = "(menutype BETWEEN 5200 AND 5299) OR (menutype BETWEEN 8200 AND 8299)"
            Case Enumerations.MenuTypeFor.OrderFromPrevYear : prevYear = "(menutype BETWEEN 200001 AND 200099)"
            Case Enumerations.MenuTypeFor.SaleChallanFromPrevYear, Enumerations.MenuTypeFor.InwardChallanFromPrevYear : prevYear = "(menutype BETWEEN 2201 AND 2299)"
        End Select
        Try
            Using cmd As New MySqlCommand("", mySqlConn)
                If prevYear.Length > 0 Then
                    cmd.CommandText = "SELECT DISTINCT menutype FROM `" & ("" & pCondition).Replace("`", "``") & "`.menumaster WHERE (" & prevYear & ") ORDER BY menutype;"
                    Using rd As MySqlDataReader = cmd.ExecuteReader()
                        While rd.Read()
                            types.Add(Convert.ToString(rd(0)))
                        End While
                    End Using
                    Return String.Join(",", types)
                End If
                Dim sql As String = "SELECT DISTINCT menutype FROM menumaster WHERE (trans_type=@tr)"
                cmd.Parameters.AddWithValue("@tr", If(pFor = Enumerations.MenuTypeFor.PAYABLE, "INWARD", "OUTWARD"))
                Dim names As New List(Of String)
                For Each part As String In Convert.ToString(pCompanyIDs).Split(","c)
                    If part.Trim.Length = 0 Then Continue For
                    names.Add("@c" & names.Count)
                    cmd.Parameters.AddWithValue(names(names.Count - 1), CInt(Val(part.Trim)))
                Next
                If names.Count > 0 Then sql &= " AND (companyid IN (" & String.Join(",", names) & "))"
                If ("" & pCondition).Trim.Length > 0 Then sql &= " AND (" & pCondition & ")"
                cmd.CommandText = sql & " ORDER BY menutype;"
                Using rd As MySqlDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        types.Add(Convert.ToString(rd(0)))
                    End While
                End Using
            End Using
        Catch ex As Exception
            ShowError("GetMenusTypes", ex)
        End Try
        Return If(types.Count = 0, "0", String.Join(",", types))
    End Function

#End Region

#Region "Item cost"
    ''' <summary>
    ''' The rate of item pItemID by the valuation method pMethod, over the rows of pTable (btrans or
    ''' ctrans) of the companies pCompanyIDs (comma list; all when empty) in the menus pSourceMenus
    ''' (comma list), or, when none are given, in the menus of pOf (PURCHSE: opening -100 and
    ''' purchases 100-199, OPENING: -100, SALES: 200-299). Rows count in entry order (voucher, then
    ''' line): FIFO the first rate, LIFO and LAST_COST the last, LOWER_COST/HIGHER_COST the lowest/
    ''' highest, AVERAGE_COST the quantity-weighted average; MASTER_COST is itemmaster.itemrate.
    ''' 0 when no row fits.
    ''' </summary>
    Public Function GetProductCost(ByVal pMethod As Enumerations.CostMethod, ByVal pOf As Enumerations.CostOf, ByVal pItemID As Integer,
                                   ByVal pCompanyIDs As Object, ByVal mySqlConn As MySqlConnection, ByVal pSourceMenus As Object,
                                   ByVal pTable As String) As Double
        Try
            Using cmd As New MySqlCommand("", mySqlConn)
                cmd.Parameters.AddWithValue("@item", pItemID)
                If pMethod = Enumerations.CostMethod.MASTER_COST Then
                    cmd.CommandText = "SELECT itemrate FROM itemmaster WHERE (trnasid=@item);"
                Else
                    Dim tbl As String = If(("" & pTable).Trim.ToLower = "ctrans", "ctrans", "btrans")
                    Dim where As String = "(itemcode=@item)"
                    Dim cos As New List(Of String)
                    For Each part As String In Convert.ToString(pCompanyIDs).Split(","c)
                        If part.Trim.Length = 0 Then Continue For
                        cos.Add("@c" & cos.Count)
                        cmd.Parameters.AddWithValue(cos(cos.Count - 1), CInt(Val(part.Trim)))
                    Next
                    If cos.Count > 0 Then where &= " AND (companyid IN (" & String.Join(",", cos) & "))"
                    Dim mnus As New List(Of String)
                    For Each part As String In Convert.ToString(pSourceMenus).Split(","c)
                        If part.Trim.Length = 0 Then Continue For
                        mnus.Add("@m" & mnus.Count)
                        cmd.Parameters.AddWithValue(mnus(mnus.Count - 1), CInt(Val(part.Trim)))
                    Next
                    If mnus.Count > 0 Then
                        where &= " AND (menu_type IN (" & String.Join(",", mnus) & "))"
                    Else
                        Select Case pOf
                            Case Enumerations.CostOf.OPENING : where &= " AND (menu_type=-100)"
                            Case Enumerations.CostOf.SALES : where &= " AND (menu_type BETWEEN 200 AND 299)"
                            Case Else : where &= " AND ((menu_type=-100) OR (menu_type BETWEEN 100 AND 199))"
                        End Select
                    End If
                    Dim order As String = " ORDER BY CAST(billtransid AS SIGNED), srno"
                    Select Case pMethod
                        Case Enumerations.CostMethod.FIFO
                            cmd.CommandText = "SELECT rate FROM " & tbl & " WHERE " & where & order & " LIMIT 1;"
                        Case Enumerations.CostMethod.LIFO, Enumerations.CostMethod.LAST_COST
                            cmd.CommandText = "SELECT rate FROM " & tbl & " WHERE " & where & " ORDER BY CAST(billtransid AS SIGNED) DESC, srno DESC LIMIT 1;"
                        Case Enumerations.CostMethod.LOWER_COST
                            cmd.CommandText = "SELECT MIN(rate) FROM " & tbl & " WHERE " & where & ";"
                        Case Enumerations.CostMethod.HIGHER_COST
                            cmd.CommandText = "SELECT MAX(rate) FROM " & tbl & " WHERE " & where & ";"
                        Case Else
                            cmd.CommandText = "SELECT SUM(qty*rate)/NULLIF(SUM(qty),0) FROM " & tbl & " WHERE " & where & ";"
                    End Select
                End If
                Dim o As Object = cmd.ExecuteScalar()
                If o Is Nothing OrElse IsDBNull(o) Then Return 0
                Return Math.Round(Convert.ToDouble(o), 2)
            End Using
        Catch ex As Exception
            ShowError("GetProductCost", ex)
        End Try
        Return 0
    End Function
#End Region

End Class
