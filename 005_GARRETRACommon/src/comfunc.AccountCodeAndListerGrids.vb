Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors

''' <summary>
''' Members of comfunc that the listers (072, 073) and the account master (074) call: the account
''' code of a new account, the unit combo of the product add page, the grid border colour and the
''' stock lister's grid copied from an entry grid.
''' </summary>
Partial Public Class comfunc

    ''' <summary>
    ''' The code of an account: in edit mode a non-empty pCurrentCode stays as it is. Otherwise the
    ''' code is the group prefix plus the first letter of the name, and a number: pNumber when it is
    ''' above 0, else one above the highest acd_num of the accounts whose code starts with that
    ''' prefix. The number is zero-padded so that the code is pLength characters long, as
    ''' verify.GetAccode formats it. Returns "" for a blank name.
    ''' </summary>
    Public Function GenerateAccountCode(ByVal pEditMode As Boolean, ByVal pCurrentCode As String, ByVal pGroupPrefix As Object,
                                        ByVal pAccountName As String, ByVal pLength As Integer, ByVal pNumber As Object,
                                        ByVal mySqlConn As MySqlConnection) As String
        Dim code As String = If(pCurrentCode, "").Trim
        If pEditMode AndAlso code.Length > 0 Then Return code
        Dim name As String = If(pAccountName, "").Trim
        If name.Length = 0 Then Return ""
        Try
            Dim prefix As String = (Convert.ToString(pGroupPrefix) & name.Substring(0, 1)).Trim.ToUpper
            Dim number As Long = CLng(Val(Convert.ToString(pNumber)))
            If number <= 0 Then
                Using cmd As New MySqlCommand("select ifnull(max(cast(acd_num as unsigned)),0) from accountmaster where (accode like @accode);", mySqlConn)
                    cmd.Parameters.AddWithValue("@accode", prefix & "%")
                    number = CLng(Val(Convert.ToString(cmd.ExecuteScalar()))) + 1
                End Using
            End If
            Dim digits As Integer = Math.Max(pLength - prefix.Length, 0)
            Return prefix & number.ToString(New String("0"c, digits))
        Catch ex As Exception
            ShowError("GenerateAccountCode", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The border colour of the program's flex grids (their Styles.Normal.Border.Color).
    ''' </summary>
    Public ReadOnly Property GetVisualGridBoarderColour As Color
        Get
            Return Color.LightGray
        End Get
    End Property

    ''' <summary>
    ''' Fills pCombo with the units of unitmst (upper case, sorted): the common ones (actrnasid 0)
    ''' and those kept for the party pPartyID. The text typed before stays in the box.
    ''' </summary>
    Public Sub SetUnitCombo(ByVal pCombo As ComboBoxEdit, ByVal mySqlConn As MySqlConnection, ByVal pPartyID As Object)
        Dim text As String = pCombo.Text
        Try
            pCombo.Properties.Items.Clear()
            Using cmd As New MySqlCommand("select distinct upper(unit) as unit from unitmst where (actrnasid=0 or actrnasid=@acid) and (trim(unit)<>'') order by unit;", mySqlConn)
                cmd.Parameters.AddWithValue("@acid", CLng(Val(Convert.ToString(pPartyID))))
                Using rd As MySqlDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        pCombo.Properties.Items.Add(Convert.ToString(rd(0)))
                    End While
                End Using
            End Using
            pCombo.Text = text
        Catch ex As Exception
            ShowError("SetUnitCombo", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lays pChild out from the entry grid pParent for a lister of its rows: column 0 stays the
    ''' fixed column, column 1 is the check column "selcheck", then each column of pParent with its
    ''' name, caption, width, visibility, type and format. Columns that pParent does not let the
    ''' user edit, and every column up to and including pLastFixedColumn, are shown in
    ''' pReadOnlyColour (the lister cancels edits there). Hidden columns xpcs and xqty are added
    ''' when pParent has none, to keep the available quantities. False when pParent is Nothing or
    ''' lacks pLastFixedColumn.
    ''' </summary>
    Public Function SetChildGridFromParentGrid(ByVal pParent As C1.Win.C1FlexGrid.C1FlexGrid, ByVal pChild As C1.Win.C1FlexGrid.C1FlexGrid,
                                               ByVal pLastFixedColumn As String, ByVal pReadOnlyColour As Color) As Boolean
        Try
            If pParent Is Nothing OrElse Not IsGridColumnExist(pParent, pLastFixedColumn) Then Return False
            Dim fixedTo As Integer = pParent.Cols(pLastFixedColumn).Index
            With pChild
                .Rows.Count = 1
                .Cols.Count = 2
                .Cols(1).Name = "selcheck"
                .Cols(1).Caption = "SELECT"
                .Cols(1).DataType = GetType(Boolean)
                .Cols(1).Width = 50
                For c As Integer = pParent.Cols.Fixed To pParent.Cols.Count - 1
                    Dim src = pParent.Cols(c)
                    Dim col = .Cols.Add()
                    col.Name = src.Name
                    col.Caption = src.Caption
                    col.Width = src.Width
                    col.Visible = src.Visible
                    col.DataType = src.DataType
                    col.Format = src.Format
                    col.TextAlign = src.TextAlign
                    If c <= fixedTo OrElse Not src.AllowEditing Then col.StyleNew.BackColor = pReadOnlyColour
                Next
                For Each hidden As String In New String() {"xpcs", "xqty"}
                    If Not IsGridColumnExist(pChild, hidden) Then
                        Dim col = .Cols.Add()
                        col.Name = hidden
                        col.DataType = GetType(Double)
                        col.Visible = False
                    End If
                Next
            End With
            Return True
        Catch ex As Exception
            ShowError("SetChildGridFromParentGrid", ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Accounts for a search look-up (columns trnasid, acname, accode, location, city, phone), sorted
    ''' by name. pType picks them by their trade code accountmaster.ac_tr_type: LOCATION the
    ''' stock locations (LOCA), DEBTORS SALE, CREDITORS PURC, BROKER BRKR, CASH, BANK, LOANSADVANCES
    ''' LADV, TDS TDSA, VAT VATA, OTHERS OTHR; any other type lists every account. Unless
    ''' pAllCompanies, only the accounts of pCompanyID are listed.
    ''' </summary>
    Public Function GetSearchLookUpAccountData(ByVal pType As RaldaDor.Services.ACCOUNTTRTYPES, ByVal pCompanyID As Integer,
                                               ByVal mySqlConn As MySqlConnection, ByVal pAllCompanies As Boolean) As DataTable
        Dim dt As New DataTable
        Dim code As String = ""
        Select Case pType
            Case RaldaDor.Services.ACCOUNTTRTYPES.LOCATION : code = "LOCA"
            Case RaldaDor.Services.ACCOUNTTRTYPES.DEBTORS : code = "SALE"
            Case RaldaDor.Services.ACCOUNTTRTYPES.CREDITORS : code = "PURC"
            Case RaldaDor.Services.ACCOUNTTRTYPES.BROKER : code = "BRKR"
            Case RaldaDor.Services.ACCOUNTTRTYPES.CASH : code = "CASH"
            Case RaldaDor.Services.ACCOUNTTRTYPES.BANK : code = "BANK"
            Case RaldaDor.Services.ACCOUNTTRTYPES.LOANSADVANCES : code = "LADV"
            Case RaldaDor.Services.ACCOUNTTRTYPES.TDS : code = "TDSA"
            Case RaldaDor.Services.ACCOUNTTRTYPES.VAT : code = "VATA"
            Case RaldaDor.Services.ACCOUNTTRTYPES.OTHERS : code = "OTHR"
        End Select
        Try
            Using cmd As New MySqlCommand("select trnasid,acname,accode,acname as location,cityname as city," &
                                          "trim(concat(ifnull(acphone,''),space(1),ifnull(mobile,''))) as phone from accountmaster " &
                                          "where (@code='' or ac_tr_type=@code) and (@all=1 or companyid=@coid) order by acname;", mySqlConn)
                cmd.Parameters.AddWithValue("@code", code)
                cmd.Parameters.AddWithValue("@all", If(pAllCompanies, 1, 0))
                cmd.Parameters.AddWithValue("@coid", pCompanyID)
                Using da As New MySqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
            End Using
        Catch ex As Exception
            ShowError("GetSearchLookUpAccountData", ex)
        End Try
        Return dt
    End Function

    ''' <summary>
    ''' How many other vouchers of company pCompanyID and menu pMenuType carry the number pVoucherNo:
    ''' counted in every table of the open year database that keeps vouchers by coid, menutype,
    ''' vhno and trnasid (e.g. ppfab_pro_mst), leaving out the voucher pCurrentID being edited.
    ''' Above 0 means the number is taken. pParentMenu is not needed for these tables.
    ''' </summary>
    Public Function CheckDuplicateVoucher(ByVal pVoucherNo As Integer, ByVal pCompanyID As Integer, ByVal pMenuType As Integer,
                                          ByVal pParentMenu As Object, ByVal pCurrentID As Integer, ByVal mySqlConn As MySqlConnection) As Integer
        Dim found As Integer = 0
        Try
            Dim tables As New List(Of String)
            Using cmd As New MySqlCommand("select table_name from information_schema.columns where (table_schema=database()) " &
                                          "and (column_name in ('coid','menutype','vhno','trnasid')) group by table_name having count(*)=4;", mySqlConn)
                Using rd As MySqlDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        tables.Add(Convert.ToString(rd(0)))
                    End While
                End Using
            End Using
            For Each table As String In tables
                Using cmd As New MySqlCommand("select count(*) from `" & table.Replace("`", "") & "` where (coid=@coid) and (menutype=@menu) and (vhno=@vhno) and (trnasid<>@id);", mySqlConn)
                    cmd.Parameters.AddWithValue("@coid", pCompanyID)
                    cmd.Parameters.AddWithValue("@menu", pMenuType)
                    cmd.Parameters.AddWithValue("@vhno", pVoucherNo.ToString)
                    cmd.Parameters.AddWithValue("@id", pCurrentID)
                    found += CInt(cmd.ExecuteScalar())
                End Using
            Next
        Catch ex As Exception
            ShowError("CheckDuplicateVoucher", ex)
        End Try
        Return found
    End Function

End Class
