Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

''' <summary>
''' Members of comfunc that the agency purchase (057) calls: the grid column of a stored field,
''' the companies a user works in, and the add/less rows that the items of a bill bring with them.
''' </summary>
Partial Public Class comfunc

    ''' <summary>
    ''' The index of the grid column named pColumnName (case and outer spaces ignored), or -1 when
    ''' the grid has none, so a stored field with no column is skipped.
    ''' </summary>
    Public Function GetEntryPadGridColumnIndex(ByVal pGrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal pColumnName As String) As Integer
        If IsNothing(pGrid) OrElse IsNothing(pColumnName) Then Return -1
        For i As Integer = 0 To pGrid.Cols.Count - 1
            If Not IsNothing(pGrid.Cols(i).Name) AndAlso pGrid.Cols(i).Name.Trim.ToUpper = pColumnName.Trim.ToUpper Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' The companies (TrnasID, CoName) the user can pick. The year database keeps no list of
    ''' companies per user, so every company is given, in the order they were made.
    ''' </summary>
    Public Function GetCompaniesBasedOnUser(ByVal pUserID As Integer, ByVal mySqlConn As MySqlConnection) As DataTable
        Dim dt As New DataTable
        Try
            Using adp As New MySqlDataAdapter("SELECT TrnasID, CoName FROM companymaster ORDER BY TrnasID;", mySqlConn)
                adp.Fill(dt)
            End Using
        Catch ex As Exception
            XtraMessageBox.Show("[GetCompaniesBasedOnUser]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' Fills the add/less grid of a new bill with the charges that its items carry: each item row
    ''' of pEntryGrid with an add/less id (column al_id, as the product lister gives it) adds one
    ''' row of that add/less entry, once per entry, based on the amount of its items (or on their
    ''' pieces when pPcsInSoleQty is set and the entry is worked per piece). The add/less grid's
    ''' columns are found by the names bill_add_less_trans gives its fields. Rows already on the
    ''' grid are kept. Returns True when a row was added; the caller then works out the net amount.
    ''' </summary>
    Public Function SetStaticALData(ByVal pAddLessGrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal pEntryGrid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal pMenuType As Integer, _
                                    ByVal pPartyID As Integer, ByVal pGrossAmount As Double, ByVal pCompanyID As Integer, ByVal pAcYear As String, ByVal pPartyName As String, _
                                    Optional ByVal pTotalPcs As Double = 0, Optional ByVal mySqlConn As MySqlConnection = Nothing, Optional ByRef pTDSApplied As Object = False, _
                                    Optional ByVal pBillID As Integer = 0, Optional ByVal pNetAmount As Double = 0, Optional ByVal pInvoiceType As String = "", _
                                    Optional ByVal pReplaceRows As Boolean = False, Optional ByVal pPcsInSoleQty As Boolean = False) As Boolean
        Dim added As Boolean = False
        Try
            Dim alCol As Integer = GetEntryPadGridColumnIndex(pEntryGrid, "al_id")
            Dim descCol As Integer = GetEntryPadGridColumnIndex(pAddLessGrid, "Description")
            Dim idCol As Integer = GetEntryPadGridColumnIndex(pAddLessGrid, "ALTransID")
            If alCol < 0 OrElse descCol < 0 OrElse idCol < 0 OrElse IsNothing(mySqlConn) Then Return False
            Dim amtCol As Integer = GetEntryPadGridColumnIndex(pEntryGrid, "amount")
            Dim pcsCol As Integer = GetEntryPadGridColumnIndex(pEntryGrid, "pcs")
            ' Base amount and pieces of the items of each add/less id, in the order first met.
            Dim bases As New Dictionary(Of Integer, Double())
            For r As Integer = 1 To pEntryGrid.Rows.Count - 1
                Dim alid As Integer = CInt(Val(pEntryGrid.GetDataDisplay(r, alCol)))
                If alid <= 0 Then Continue For
                If Not bases.ContainsKey(alid) Then bases(alid) = New Double() {0, 0}
                If amtCol >= 0 Then bases(alid)(0) += Val(pEntryGrid.GetDataDisplay(r, amtCol))
                If pcsCol >= 0 Then bases(alid)(1) += Val(pEntryGrid.GetDataDisplay(r, pcsCol))
            Next
            If bases.Count = 0 Then Return False
            With pAddLessGrid
                For Each alid As Integer In bases.Keys
                    Dim present As Boolean = False
                    For r As Integer = 1 To .Rows.Count - 1
                        If CInt(Val(.GetDataDisplay(r, idCol))) = alid Then present = True
                    Next
                    If present Then Continue For
                    Dim entry As New DataTable
                    Using cmd As New MySqlCommand("SELECT * FROM addless_master WHERE TrnasID=@id;", mySqlConn)
                        cmd.Parameters.AddWithValue("@id", alid)
                        Using adp As New MySqlDataAdapter(cmd)
                            adp.Fill(entry)
                        End Using
                    End Using
                    If entry.Rows.Count = 0 Then Continue For
                    Dim m As DataRow = entry.Rows(0)
                    ' A blank last row is filled; otherwise a row is added.
                    Dim row As Integer = .Rows.Count - 1
                    If row < 1 OrElse .GetDataDisplay(row, descCol).Trim.Length > 0 Then row = .Rows.Add().Index
                    SetCellByName(pAddLessGrid, row, "SrNo", row.ToString("000"))
                    SetCellByName(pAddLessGrid, row, "Description", m("ALDescptn"))
                    SetCellByName(pAddLessGrid, row, "ALTransID", alid)
                    SetCellByName(pAddLessGrid, row, "ACTransID", m("AcTrnasID"))
                    SetCellByName(pAddLessGrid, row, "RateAmount", m("RateAmount"))
                    SetCellByName(pAddLessGrid, row, "Expression", m("ALFormula"))
                    SetCellByName(pAddLessGrid, row, "Behavior", m("ALBehavior"))
                    SetCellByName(pAddLessGrid, row, "CalWithBill", m("ALCalWithBillAmt"))
                    SetCellByName(pAddLessGrid, row, "ALOutput", m("ALOutput"))
                    SetCellByName(pAddLessGrid, row, "SourceValue", m("ALSourceVal"))
                    SetCellByName(pAddLessGrid, row, "Remark", m("ALRemark"))
                    Dim perPiece As Boolean = pPcsInSoleQty AndAlso m("ALOutput").ToString.Trim.ToUpper.StartsWith("P")
                    SetCellByName(pAddLessGrid, row, "OnAmount", IIf(perPiece, bases(alid)(1), bases(alid)(0)))
                    Dim postCol As Integer = GetEntryPadGridColumnIndex(pAddLessGrid, "PostInAccount")
                    If postCol >= 0 Then .SetCellCheck(row, postCol, IIf(m("ALAcPosting").ToString = "1", C1.Win.C1FlexGrid.CheckEnum.Checked, C1.Win.C1FlexGrid.CheckEnum.None))
                    If m("ALBehavior").ToString.ToUpper = "TDS" Then pTDSApplied = True
                    added = True
                Next
            End With
        Catch ex As Exception
            added = False
            XtraMessageBox.Show("[SetStaticALData]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Return added
    End Function

    Private Sub SetCellByName(ByVal grid As C1.Win.C1FlexGrid.C1FlexGrid, ByVal row As Integer, ByVal colName As String, ByVal value As Object)
        Dim c As Integer = GetEntryPadGridColumnIndex(grid, colName)
        If c >= 0 Then grid(row, c) = value
    End Sub

End Class
