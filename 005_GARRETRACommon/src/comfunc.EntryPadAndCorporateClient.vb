Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid

''' <summary>
''' Members of comfunc that the corporate part (023: work orders, sales invoice) and the sales
''' part's mill gate pass call: the corporate client id by its combo text, and the entry pad grids
''' laid out from an entry pad template.
''' </summary>
Partial Public Class comfunc

    ''' <summary>
    ''' The trnasid of the client account (ac_tr_type 'CLNT') whose combo text, "NAME [CITY]" as
    ''' ControlBindings.SetCorporateClientCombo lists it, is pClientText; 0 when there is none.
    ''' </summary>
    Public Function GetCorporateClientID(ByVal pClientText As String, ByVal mySqlConn As MySqlConnection) As Integer
        Dim text As String = If(pClientText, "").Trim
        If text.Length = 0 Then Return 0
        Dim id As Object = GetScalar("select trnasid from accountmaster where (ac_tr_type='CLNT') and (concat(acname,' [',cityname,']')=@p0) limit 1;", mySqlConn, text)
        Return If(IsNothing(id) OrElse IsDBNull(id), 0, CInt(id))
    End Function

    ''' <summary>
    ''' Lays out the entry grid and its totals grid from entry pad template pEPTID: column 0 for the
    ''' serial number, then one column per template column (inputdesign_child, in ColOrder) with its
    ''' caption, field name, width, editability and data type; the totals grid gets the same columns.
    ''' Throws when the template (inputdesign_master) or its columns are missing, for the caller's
    ''' handler to report. The callers' fixed flags (round off net amount at 7, single posting at
    ''' 14) and the other flags and texts are taken as given; this layout does not read them.
    ''' </summary>
    Public Sub SetEntryPad(ByVal pEntry As C1FlexGrid, ByVal pTotal As C1FlexGrid, ByVal pEPTID As Integer, ByVal mySqlConn As MySqlConnection, ByVal pMenuType As Integer,
                           ByVal pFlag1 As Boolean, ByVal pRoundOffNetAmount As Boolean, ByVal pFlag2 As Boolean,
                           ByVal pText1 As String, ByVal pText2 As String, ByVal pText3 As String,
                           ByVal pFlag3 As Boolean, ByVal pFlag4 As Boolean, ByVal pSinglePosting As Boolean,
                           ByVal pFlag5 As Boolean, ByVal pFlag6 As Boolean, ByVal pFlag7 As Boolean)
        If IsNothing(GetScalar("select trnasid from inputdesign_master where (trnasid=@p0);", mySqlConn, pEPTID)) Then Throw New ApplicationException("Entry Pad Template reference does not exist." & vbCrLf & "Set an EPT for this Menu from Menu Point.")
        Dim cols As New DataTable
        Using cmd As New MySqlCommand("select * from inputdesign_child where (MasterTransID=@id) order by ColOrder;", mySqlConn)
            cmd.Parameters.AddWithValue("@id", pEPTID)
            Using da As New MySqlDataAdapter(cmd)
                da.Fill(cols)
            End Using
        End Using
        If cols.Rows.Count = 0 Then Throw New ApplicationException("The Entry Pad Template has no columns.")
        pEntry.Redraw = False
        pEntry.Rows.Count = 1 : pTotal.Rows.Count = 1
        pEntry.Cols.Count = cols.Rows.Count + 1 : pTotal.Cols.Count = pEntry.Cols.Count
        pEntry(0, 0) = "Sr.No" : pEntry.Cols(0).Name = "SrNo" : pEntry.Cols(0).Width = 45
        pTotal(0, 0) = "" : pTotal.Cols(0).Name = "SrNo" : pTotal.Cols(0).Width = 45
        Dim c As Integer = 1
        For Each dr As DataRow In cols.Rows
            pEntry(0, c) = StrConv(Convert.ToString(dr("ColText")), VbStrConv.ProperCase)
            pEntry.Cols(c).Name = Convert.ToString(dr("ColDBField"))
            pTotal.Cols(c).Name = pEntry.Cols(c).Name
            pEntry.Cols(c).UserData = dr("TrnasID") & "|" & dr("Editable") & "|" & dr("ShowSum") & "|" & dr("ColFormula") & "|" & dr("ShowInBill")
            pEntry.Cols(c).Width = CInt(Val(dr("ColWidth_Other"))) : pTotal.Cols(c).Width = pEntry.Cols(c).Width
            pEntry.Cols(c).AllowEditing = (Convert.ToString(dr("Editable")) = "1")
            ' The template's data type is read by its first three letters: int, dou(ble), tin(yint).
            Select Case Left(Convert.ToString(dr("ColDataType")), 3).ToUpper
                Case "INT"
                    pEntry.Cols(c).DataType = GetType(Integer) : pTotal.Cols(c).DataType = GetType(Integer)
                Case "DOU"
                    pEntry.Cols(c).DataType = GetType(Double) : pTotal.Cols(c).DataType = GetType(Double)
                    Dim dec As Integer = CInt(Val(dr("decimals")))
                    pEntry.Cols(c).Format = If(dec > 0, "0." & New String("0"c, dec), "0") : pTotal.Cols(c).Format = pEntry.Cols(c).Format
                Case "TIN"
                    pEntry.Cols(c).DataType = GetType(Boolean)
                Case Else
                    pEntry.Cols(c).DataType = GetType(String)
            End Select
            c += 1
        Next
        pEntry.Rows.Count = 2
        pEntry(1, 0) = "1"
        pEntry.Redraw = True
    End Sub

    ''' <summary>Gives column pColName of the entry grid the width the other columns leave free, in both grids.</summary>
    Public Sub SetEntryEditorColumnWidth(ByVal pEntry As C1FlexGrid, ByVal pTotal As C1FlexGrid, ByVal pColName As String)
        Dim col As Integer = pEntry.Cols.IndexOf(pColName)
        If col < 0 Then Exit Sub
        SetEntryEditorColumnWidth(pEntry, col)
        ResizeEntryEditorColumns(pEntry, pTotal)
    End Sub

    ''' <summary>Gives every column of the totals grid the width and visibility of the entry grid's column, so totals stay under their columns.</summary>
    Public Sub ResizeEntryEditorColumns(ByVal pEntry As C1FlexGrid, ByVal pTotal As C1FlexGrid)
        For c As Integer = 0 To Math.Min(pEntry.Cols.Count, pTotal.Cols.Count) - 1
            pTotal.Cols(c).Width = pEntry.Cols(c).Width
            pTotal.Cols(c).Visible = pEntry.Cols(c).Visible
        Next
    End Sub

End Class
