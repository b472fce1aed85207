Imports MySql.Data.MySqlClient
Imports DevExpress.XtraEditors
Imports C1.Win.C1FlexGrid

''' <summary>
''' Members of comfunc that the masters of 074, 075 and 076 (account master, opening balances,
''' item master, students) call: master ids by name, GSTIN check, the account type combo, the
''' neighbouring year databases and the entry grids' look.
''' </summary>
Partial Public Class comfunc

    ''' <summary>
    ''' The trnasid of the row of pTable whose pNameField is pName; 0 when there is none. With
    ''' pAddIfMissing a non-blank name that is not there is added under the next trnasid, which is
    ''' returned; with a pVICode (the neighbouring year database the account master also saves
    ''' into) the row is added there under the same id as well.
    ''' </summary>
    Public Function GetMasterID(ByVal pTable As String, ByVal pNameField As String, ByVal pName As String, ByVal mySqlConn As MySqlConnection, ByVal pAddIfMissing As Boolean, ByVal pVICode As String) As Integer
        Dim name As String = If(pName, "").Trim
        Try
            If name.Length = 0 Then Return 0
            Dim id As Object = GetScalar("select trnasid from `" & pTable & "` where (`" & pNameField & "`=@p0) limit 1;", mySqlConn, name)
            If Not IsNothing(id) Then Return CInt(id)
            If Not pAddIfMissing Then Return 0
            Dim newID As Integer = CInt(GetMaxNo(pTable, "trnasid", mySqlConn, ""))
            ExecuteParamQry("insert into `" & pTable & "` (trnasid,`" & pNameField & "`) values (@p0,@p1);", mySqlConn, newID, name.ToUpper)
            If If(pVICode, "").Trim.Length > 0 Then
                ExecuteParamQry("insert ignore into `" & pVICode.Trim & "`.`" & pTable & "` (trnasid,`" & pNameField & "`) values (@p0,@p1);", mySqlConn, newID, name.ToUpper)
            End If
            Return newID
        Catch ex As Exception
            ShowError("GetMasterID", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' The id of the account group pGroupName, with its code in pGroupCode; a group that is not
    ''' there is added with type pGroupType under the next trnasid (its code is then blank).
    ''' </summary>
    Public Function GetAccountGroupID(ByVal pGroupName As String, ByVal pGroupType As Integer, ByRef pGroupCode As String, ByVal mySqlConn As MySqlConnection) As Integer
        pGroupCode = ""
        Try
            Dim id As Object = GetScalar("select trnasid from acgroupmaster where (acgpname=@p0) limit 1;", mySqlConn, If(pGroupName, "").Trim)
            If Not IsNothing(id) Then
                pGroupCode = ("" & GetScalar("select grpcode from acgroupmaster where (trnasid=@p0);", mySqlConn, id)).Trim
                Return CInt(id)
            End If
            Dim newID As Integer = CInt(GetMaxNo("acgroupmaster", "trnasid", mySqlConn, ""))
            ExecuteParamQry("insert into acgroupmaster (trnasid,acgpname,acgptype) values (@p0,@p1,@p2);", mySqlConn, newID, If(pGroupName, "").Trim, pGroupType)
            Return newID
        Catch ex As Exception
            ShowError("GetAccountGroupID", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' True for a GSTIN of the form 24ABCDE1234F1Z5: state code, PAN, entity number, Z and a
    ''' check character; blank or any other text is False.
    ''' </summary>
    Public Function ValidateGSTIN(ByVal pGSTIN As Object) As Boolean
        Dim s As String = ("" & If(IsDBNull(pGSTIN), "", pGSTIN)).Trim.ToUpper
        Return System.Text.RegularExpressions.Regex.IsMatch(s, "^[0-9]{2}[A-Z]{5}[0-9]{4}[A-Z][1-9A-Z]Z[0-9A-Z]$")
    End Function

    ''' <summary>
    ''' Chooses in the account type combo (items from GetAccountTransactionString, "SALES [SALE]")
    ''' the item of pType: an AC_TR_TYPES value, or with pIsCode its stored code (e.g. "SALE").
    ''' A code that is no item leaves the selection as it is.
    ''' </summary>
    Public Sub SetAccountTypeComboIndex(ByVal pCombo As ComboBoxEdit, ByVal pType As Object, Optional ByVal pIsCode As Boolean = False)
        Dim code As String
        If pIsCode Then
            code = ("" & If(IsDBNull(pType), "", pType)).Trim.ToUpper
        Else
            code = CType(pType, Enumerations.AC_TR_TYPES).ToString.ToUpper
        End If
        For i As Integer = 0 To pCombo.Properties.Items.Count - 1
            If pCombo.Properties.Items(i).ToString.ToUpper.EndsWith("[" & code & "]") Then
                pCombo.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub

    ''' <summary>
    ''' Gives column pCol of the entry grid the width the other visible columns leave free in the
    ''' grid, so the grid is filled without a horizontal scroll bar.
    ''' </summary>
    Public Sub SetEntryEditorColumnWidth(ByVal pGrid As C1FlexGrid, ByVal pCol As Integer)
        Try
            Dim used As Integer = 0
            For c As Integer = 0 To pGrid.Cols.Count - 1
                If c <> pCol AndAlso pGrid.Cols(c).Visible Then used += pGrid.Cols(c).Width
            Next
            Dim free As Integer = pGrid.ClientSize.Width - used - SystemInformation.VerticalScrollBarWidth
            If free > 20 Then pGrid.Cols(pCol).Width = free
        Catch ex As Exception
            ShowError("SetEntryEditorColumnWidth", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The entry grids' look: no add/delete rows, columns resized only, the given selection mode
    ''' and editing, and sorting, filtering and merging as asked.
    ''' </summary>
    Public Sub SetGridApperance(ByVal pGrid As C1FlexGrid, ByVal pSelectionMode As SelectionModeEnum, ByVal pAllowEditing As Boolean,
                                ByVal pAllowSorting As Boolean, ByVal pAllowFiltering As Boolean, ByVal pAllowMerging As Boolean)
        Try
            With pGrid
                .AllowAddNew = False
                .AllowDelete = False
                .AllowDragging = AllowDraggingEnum.None
                .AllowResizing = AllowResizingEnum.Columns
                .AllowEditing = pAllowEditing
                .AllowSorting = If(pAllowSorting, AllowSortingEnum.SingleColumn, AllowSortingEnum.None)
                .AllowFiltering = pAllowFiltering
                .AllowMerging = If(pAllowMerging, AllowMergingEnum.Free, AllowMergingEnum.None)
                .SelectionMode = pSelectionMode
                .Styles.Fixed.TextAlign = TextAlignEnum.CenterCenter
            End With
        Catch ex As Exception
            ShowError("SetGridApperance", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The database of the year after pDatabase's (garretra20232024 gives garretra20242025) when
    ''' it exists, else "".
    ''' </summary>
    Public Function GetNextYearDatabase(ByVal pDatabase As String, ByVal mySqlConn As MySqlConnection) As String
        Return GetYearDatabase(pDatabase, 1, mySqlConn)
    End Function

    ''' <summary>The database of the year before pDatabase's when it exists, else "".</summary>
    Public Function GetPreviousYearDatabase(ByVal pDatabase As String, ByVal mySqlConn As MySqlConnection) As String
        Return GetYearDatabase(pDatabase, -1, mySqlConn)
    End Function

    Private Function GetYearDatabase(ByVal pDatabase As String, ByVal pShift As Integer, ByVal mySqlConn As MySqlConnection) As String
        Dim m = System.Text.RegularExpressions.Regex.Match(If(pDatabase, ""), "^(.*?)(\d{4})(\d{4})$")
        If Not m.Success Then Return ""
        Dim y As Integer = CInt(m.Groups(2).Value) + pShift
        Dim nm As String = m.Groups(1).Value & y.ToString & (y + 1).ToString
        If IsDatabaseExisted(nm, mySqlConn) Then Return nm
        Return ""
    End Function

    ''' <summary>Whose state GetStateCode asks for.</summary>
    Public Enum STATECODEENUM
        COMPANY
    End Enum

    ''' <summary>
    ''' The GST state code (statemaster.st_code) of the company's state, kept in companymaster.costate
    ''' by name or by the state's id; "" when the company or its state is not found.
    ''' </summary>
    Public Function GetStateCode(ByVal pID As Integer, ByVal pOf As STATECODEENUM, ByVal mySqlConn As MySqlConnection) As String
        Try
            Return ("" & GetScalar("select statemaster.st_code from companymaster inner join statemaster on ((statemaster.stname=companymaster.costate) or (cast(statemaster.trnasid as char)=companymaster.costate)) where (companymaster.trnasid=@p0) limit 1;", mySqlConn, pID)).Trim
        Catch ex As Exception
            ShowError("GetStateCode", ex)
        End Try
        Return ""
    End Function

    ''' <summary>The id of the GST slab of that name (gstslbmst.slab), 0 when there is none.</summary>
    Public Function GetGSTSlabID(ByVal pSlab As Object, ByVal mySqlConn As MySqlConnection) As Integer
        Try
            Return CInt(Val("" & GetScalar("select trnasid from gstslbmst where (slab=@p0) limit 1;", mySqlConn, ("" & pSlab).Trim)))
        Catch ex As Exception
            ShowError("GetGSTSlabID", ex)
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' The file name to store for a picture or document shown from pFile: "" without one; the
    ''' stored name as it is when pFile is still the file loaded with the record (pLoadedFile);
    ''' else pFile is copied into pFolder (created when missing) as pNewName with its own
    ''' extension, replacing an earlier copy, and that name is returned.
    ''' </summary>
    Public Function CopyImage(ByVal pFile As Object, ByVal pNewName As String, ByVal pFolder As String, ByVal pLoadedFile As String) As String
        Dim src As String = ("" & pFile).Trim
        Try
            If src.Length = 0 Then Return ""
            If String.Equals(src, If(pLoadedFile, "").Trim, StringComparison.OrdinalIgnoreCase) Then Return System.IO.Path.GetFileName(src.Replace("\", "/"))
            Dim folder As String = If(pFolder, "").Replace("\", System.IO.Path.DirectorySeparatorChar)
            If Not System.IO.Directory.Exists(folder) Then System.IO.Directory.CreateDirectory(folder)
            Dim name As String = pNewName & System.IO.Path.GetExtension(src)
            System.IO.File.Copy(src.Replace("\", System.IO.Path.DirectorySeparatorChar), System.IO.Path.Combine(folder, name), True)
            Return name
        Catch ex As Exception
            ShowError("CopyImage", ex)
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' The picture pFileName of pFolder, read without keeping the file open; Nothing when no name
    ''' is given or the file is missing (with pShowError an unreadable file is reported).
    ''' </summary>
    Public Function GetImage(ByVal pFileName As Object, ByVal pFolder As String, ByVal pShowError As Boolean) As Image
        Dim name As String = ("" & If(IsDBNull(pFileName), "", pFileName)).Trim
        If name.Length = 0 Then Return Nothing
        Dim full As String = (If(pFolder, "") & name).Replace("\", System.IO.Path.DirectorySeparatorChar)
        Try
            If Not System.IO.File.Exists(full) Then Return Nothing
            Using ms As New System.IO.MemoryStream(System.IO.File.ReadAllBytes(full))
                Return New Bitmap(Image.FromStream(ms))
            End Using
        Catch ex As Exception
            If pShowError Then ShowError("GetImage", ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Asks for a picture file (JPEG, PNG, BMP); its full name, or "" when the dialog is cancelled.
    ''' </summary>
    Public Function SelectImage() As String
        Using dialog As New OpenFileDialog()
            dialog.Multiselect = False
            dialog.RestoreDirectory = True
            dialog.Filter = "JPEG (*.jpg)|*.jpg|PNG (*.png)|*.png|BMP (*.bmp)|*.bmp"
            If dialog.ShowDialog() = DialogResult.OK Then Return dialog.FileName
        End Using
        Return ""
    End Function

    ''' <summary>
    ''' pImage drawn at pSize; with pKeepAspect it is scaled to fit inside pSize and centred on a
    ''' white background.
    ''' </summary>
    Public Function ResizeImage(ByVal pImage As Image, ByVal pSize As Size, Optional ByVal pKeepAspect As Boolean = True) As Image
        Dim bm As New Bitmap(pSize.Width, pSize.Height)
        Using g As Graphics = Graphics.FromImage(bm)
            g.Clear(Color.White)
            g.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            Dim w As Integer = pSize.Width, h As Integer = pSize.Height
            If pKeepAspect Then
                Dim ratio As Double = Math.Min(pSize.Width / pImage.Width, pSize.Height / pImage.Height)
                w = CInt(pImage.Width * ratio) : h = CInt(pImage.Height * ratio)
            End If
            g.DrawImage(pImage, (pSize.Width - w) \ 2, (pSize.Height - h) \ 2, w, h)
        End Using
        Return bm
    End Function

    ''' <summary>
    ''' A new student's code: the first two letters of the name followed by the next number among
    ''' the student codes with those letters, five digits (e.g. RA00003); "" for a blank name.
    ''' </summary>
    Public Function GenerateStudentCode(ByVal pName As String, ByVal mySqlConn As MySqlConnection) As String
        Dim letters As String = New String(If(pName, "").ToUpper.Where(Function(c) Char.IsLetter(c)).Take(2).ToArray)
        If letters.Length = 0 Then Return ""
        Try
            Dim last As Object = GetScalar("select max(cast(substring(code,@p1) as unsigned)) from student where (code like @p0);", mySqlConn, letters & "%", letters.Length + 1)
            Return letters & (CLng(Val("" & last)) + 1).ToString("00000")
        Catch ex As Exception
            ShowError("GenerateStudentCode", ex)
        End Try
        Return ""
    End Function

    ''' <summary>The ledger account (accountmaster) of student pStudentID, 0 when it has none.</summary>
    Public Function GetStudentAccountID(ByVal pStudentID As Integer, ByVal mySqlConn As MySqlConnection) As Integer
        Try
            Return CInt(Val("" & GetScalar("select trnasid from accountmaster where (studnt_id=@p0) limit 1;", mySqlConn, pStudentID)))
        Catch ex As Exception
            ShowError("GetStudentAccountID", ex)
        End Try
        Return 0
    End Function

End Class
