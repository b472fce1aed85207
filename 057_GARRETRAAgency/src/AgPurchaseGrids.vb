Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors

''' <summary>
''' The add/less grid of the agency purchase detail entry and of the purchase order, which lay it
''' out alike: columns 0 to 15 in the order of their AddLessCols, named as bill_add_less_trans
''' names its fields, so a stored bill loads back by column name.
''' </summary>
Friend Module AgPurchaseGrids

    Friend ReadOnly AddLessNames() As String = {"SrNo", "Description", "PostInAccount", "RateAmount", "OnAmount", "Amount", "OutPutAmount", "Remark", _
                                               "ALTransID", "ACTransID", "Expression", "Behavior", "CalWithBill", "ALOutput", "SourceValue", "recpay_id"}

    ''' <summary>
    ''' Lays out the add/less grid; columns after Remark are kept for the program and hidden.
    ''' </summary>
    Friend Sub InitAddLessGrid(ByVal flx As C1FlexGrid, ByVal lockedColor As Color)
        Dim captions() As String = {"Sr.No", "Description", "Post", "Rate/Amount", "On Amount", "Amount", "OutPut", "Remark", _
                                    "TransID", "ACTransID", "Expression", "Behavior", "CalWithBill", "Kind", "SourceValue", "recpay_id"}
        With flx
            .AllowEditing = True
            .Rows.Count = 1
            .Rows.Fixed = 1
            .Cols.Count = AddLessNames.Length
            .Cols.Fixed = 1
            For i As Integer = 0 To AddLessNames.Length - 1
                .Cols(i).Name = AddLessNames(i)
                .Item(0, i) = captions(i)
                .Cols(i).Visible = (i <= 7)
            Next
            .Cols("SrNo").Width = 50
            .Cols("Description").Width = 180
            .Cols("PostInAccount").Width = 35
            .Cols("RateAmount").Width = 90
            .Cols("OnAmount").Width = 100
            .Cols("Amount").Width = 90
            .Cols("OutPutAmount").Width = 100
            .Cols("Remark").Width = 120
            ' The worked-out amount and the running output are never typed.
            .Cols("Amount").StyleNew.BackColor = lockedColor
            .Cols("OutPutAmount").StyleNew.BackColor = lockedColor
        End With
    End Sub

    ''' <summary>
    ''' Fills add/less row mRow from the master entry (addless_master, as
    ''' Fetch.GetAddLessDescriptionInfo gives it) its Description names. Returns True when the row
    ''' is left with nothing to work out: the description names no entry or stands on another row
    ''' already, and the row is cleared. False means the row is filled and the net amount is to be
    ''' worked out again.
    ''' </summary>
    Friend Function FillAddLessRow(ByVal flx As C1FlexGrid, ByVal master As DataTable, ByVal mRow As Integer, ByVal lockedColor As Color) As Boolean
        With flx
            Dim descCol As Integer = .Cols("Description").Index
            Dim desc As String = .GetDataDisplay(mRow, descCol).Trim
            Dim found As DataRow = Nothing
            If Not IsNothing(master) Then
                For Each row As DataRow In master.Rows
                    If row("ALDescptn").ToString.Trim.ToUpper = desc.ToUpper Then found = row : Exit For
                Next
            End If
            Dim duplicate As Boolean = False
            For r As Integer = 1 To .Rows.Count - 1
                If r <> mRow AndAlso .GetDataDisplay(r, descCol).Trim.ToUpper = desc.ToUpper Then duplicate = True
            Next
            If IsNothing(found) OrElse duplicate OrElse desc.Length = 0 Then
                For c As Integer = 1 To .Cols.Count - 1
                    .Item(mRow, c) = Nothing
                Next
                .Item(mRow, "ALTransID") = 0
                If desc.Length > 0 Then
                    XtraMessageBox.Show(IIf(duplicate, "Add/Less description already entered.", "Referred Add/Less Description does not exist."), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Return True
            End If
            .Item(mRow, "ALTransID") = found("TrnasID")
            .Item(mRow, "Description") = found("ALDescptn")
            .Item(mRow, "Behavior") = found("ALBehavior")
            .Item(mRow, "Expression") = found("ALFormula")
            .Item(mRow, "SourceValue") = found("ALSourceVal")
            .Item(mRow, "RateAmount") = found("RateAmount")
            .Item(mRow, "Remark") = found("ALRemark")
            .Item(mRow, "ACTransID") = found("AcTrnasID")
            .Item(mRow, "ALOutput") = found("ALOutput")
            .Item(mRow, "CalWithBill") = found("ALCalWithBillAmt")
            .Item(mRow, "OnAmount") = 0
            ' Only a formula based on OnAmount lets the base be typed.
            Dim baseName As String = found("ALFormula").ToString.Split(";"c)(0)
            .GetCellRange(mRow, .Cols("OnAmount").Index).StyleNew.BackColor = IIf(baseName.ToUpper = "ONAMOUNT", Color.White, lockedColor)
            Dim postCol As Integer = .Cols("PostInAccount").Index
            If found("ALAcPosting").ToString = "1" Then
                .SetCellCheck(mRow, postCol, CheckEnum.Checked)
            Else
                .SetCellCheck(mRow, postCol, CheckEnum.None)
                .GetCellRange(mRow, postCol).StyleNew.BackColor = lockedColor
            End If
        End With
        Return False
    End Function

    ''' <summary>
    ''' Takes a stored bill's billmaster row out before the bill is written again under its id and
    ''' gives back what the payments and the tally set on it (upd, tallied, slips, signrecd), so
    ''' that the new row keeps them. Its item, add/less and agency ledger rows are replaced by their
    ''' own savers, the ledger rows keeping their slip and paid marks.
    ''' </summary>
    Friend Function TakeOutBillMaster(ByVal billid As Integer, ByVal conn As MySql.Data.MySqlClient.MySqlConnection) As String()
        Dim status() As String = {"0", "0", "", "0"}
        Using cmd As New MySql.Data.MySqlClient.MySqlCommand("SELECT upd, tallied, slips, signrecd FROM billmaster WHERE TrnasID=@id;", conn)
            cmd.Parameters.AddWithValue("@id", billid)
            Using rd As MySql.Data.MySqlClient.MySqlDataReader = cmd.ExecuteReader()
                If rd.Read() Then
                    For i As Integer = 0 To 3
                        If Not rd.IsDBNull(i) Then status(i) = rd(i).ToString
                    Next
                End If
            End Using
        End Using
        Using cmd As New MySql.Data.MySqlClient.MySqlCommand("DELETE FROM billmaster WHERE TrnasID=@id;", conn)
            cmd.Parameters.AddWithValue("@id", billid)
            cmd.ExecuteNonQuery()
        End Using
        Return status
    End Function

    ''' <summary>
    ''' Puts the tally mark and slips taken by TakeOutBillMaster back on the rewritten row.
    ''' </summary>
    Friend Sub PutBackBillStatus(ByVal billid As Integer, ByVal status() As String, ByVal conn As MySql.Data.MySqlClient.MySqlConnection)
        Using cmd As New MySql.Data.MySqlClient.MySqlCommand("UPDATE billmaster SET tallied=@tallied, slips=@slips WHERE TrnasID=@id;", conn)
            cmd.Parameters.AddWithValue("@tallied", status(1))
            cmd.Parameters.AddWithValue("@slips", status(2))
            cmd.Parameters.AddWithValue("@id", billid)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Module
