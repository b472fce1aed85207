' A Windows Forms dialog for creating, editing and deleting rows of the designmaster table,
' working over one MySQL connection that is opened in the constructor and closed when the form
' closes. ShowMeNow fills the colour, fabric-type and item lists, proposes the next design number,
' and shows the form modally only if the item list loads. Entering a design number runs a
' duplicate check, and a match can switch the form into edit mode through LoadDesign(Integer).
' Save then calls the insert or the update stored procedure, depending on the save button's
' caption. Button captions, the Tag values on the design and item combos, and the error provider's
' messages carry the form's mode and validation state from one handler to the next.
Imports GARRETRA.Common
Imports RaldaDor.Services
Imports MySql.Data.MySqlClient
Imports System.ComponentModel

Public Class DesignMasterForm
    ''' <summary>
    ''' Item master rows loaded by RefreshItem. They fill cmb_item and back GetItemName's lookup by
    ''' TRNASID, and the close handler disposes them.
    ''' </summary>
    Private DTBLE_ITEMS As New DataTable
    Private Services As Fetch
    ''' <summary>
    ''' Opened in the constructor and shared by every query, by the transactions in SaveDesign and
    ''' UpdateDesign, and by the account lister.
    ''' </summary>
    Private conn As MySqlConnection
    ''' <summary>
    ''' Company id set by ShowMeNow. It is passed to every account lister opened from TXT_ACCOUNT,
    ''' so ShowMeNow must run before any account lookup.
    ''' </summary>
    Private _COID As Integer

    ''' <summary>
    ''' Reports an error with a short tag naming the failing step. Callers carry on after the
    ''' message and return their failure defaults.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbNewLine & _
                        "Please contact the Software Vendor to inform about this exception." & vbNewLine & _
                        "Sorry for the inconvenience." & vbNewLine & vbNewLine & _
                        "Exception Description: [ " & ErrGeneratedIN & " ]" & vbNewLine & ErrMsg, _
                        My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

    ''' <summary>
    ''' The constructor has no Try, so an exception from Open reaches whoever creates the form.
    ''' Delete stays hidden until LoadDesign(Integer) loads an existing record.
    ''' </summary>
    Public Sub New(ByVal pDatabaseName As String)
        InitializeComponent()

        btn_delete.Visible = False
        Services = New Fetch(pDatabaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()
    End Sub

    ''' <summary>
    ''' Setting cmbCatType.SelectedIndex raises its SelectedIndexChanged handler, which queries the
    ''' design list; this works because the constructor has already opened conn. Save starts
    ''' disabled and is enabled only once the design number passes cmb_dno_Validating.
    ''' </summary>
    Public Sub ShowMeNow(ByVal pParent As Form, ByVal pCompanyID As Integer)
        Me.Text = "Design [New]"
        cmb_per.SelectedIndex = 0
        cmbCatType.SelectedIndex = 0
        btn_Save.Enabled = False
        cmbCatType.Select()

        _COID = pCompanyID
        LoadColours()
        LoadFabricsType()

        IncreaseDesign()
        If RefreshItem() Then
            Call ShowDialog(pParent)
        Else
            DesigrMastrFrm_FormClosed(Nothing, Nothing)
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Closed is zero in ConnectionState, so any other state counts as true here. The Finally
    ''' closes the connection even when one of the disposals throws.
    ''' </summary>
    Private Sub DesigrMastrFrm_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            DTBLE_ITEMS.Dispose()
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
            Call Exceptions(ex.Message, "FCLOSED")
        Finally
            If conn.State Then conn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+Delete works only while Delete is visible, that is, in edit mode. F9 goes through
    ''' btn_close, so it either closes or cancels depending on that button's caption.
    ''' </summary>
    Private Sub mstr_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control And Not e.Shift And e.KeyCode = Keys.Delete Then
            If btn_delete.Visible Then
                btn_delete.PerformClick()
            End If
        End If

        If Not e.Control And Not e.Shift And e.KeyCode = Keys.F9 Then
            btn_close.PerformClick()
        End If

        If e.Control And Not e.Shift And e.KeyCode = Keys.S Then
            btn_Save.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the item table has loaded and the combo has been filled. Any failure,
    ''' such as a row whose name or id can't be converted, shows the message and returns False, and
    ''' ShowMeNow then skips showing the dialog.
    ''' </summary>
    Private Function RefreshItem() As Boolean
        RefreshItem = False
        Dim DT As New DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            DTBLE_ITEMS = Services.GetItemMaster(0, conn).Tables(0)

            With cmb_item
                .BeginUpdate()
                .Items.Clear()
                For Each lrow As DataRow In DTBLE_ITEMS.Rows
                    ' Each entry pairs the item name with its TRNASID. Autocomplete then suggests
                    ' from these list entries.
                    .Items.Add(New ItemData2(CStr(lrow("ITEMNAME")), CInt(lrow("TRNASID"))))
                Next
                .AutoCompleteMode = AutoCompleteMode.Suggest
                .AutoCompleteSource = AutoCompleteSource.ListItems
                .EndUpdate()
            End With

            RefreshItem = True
        Catch ex As Exception
            Call Exceptions(ex.Message, "RefreshItem")
        Finally
            DT.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' The caption tells the mode. "Close [F9]" means new entry; LoadDesign(Integer) sets "Cancel
    ''' [F9]" for edit mode, and in that mode this button only clears back to a new entry.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_close.Click
        If btn_close.Text = "Close [F9]" Then
            If txt_imgpath.Text.Trim.Length > 0 Then
                ' A captured image is written to images\designs under the name held in
                ' txt_imgpath. Leaving without saving would orphan that file, so the user is asked
                ' before it is deleted.
                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\images\designs\" & txt_imgpath.Text) Then
                    If MessageBox.Show("You are about to close the Design Master Entry." & vbNewLine & _
                                          "You have already been generated the image but going to close without " & vbNewLine & _
                                          "saving data! Your generated image will be lost." & vbNewLine & vbNewLine & _
                                          "Are you sure you want to close?", My.Application.Info.Title & " - Confirm close", _
                                          MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                        ' The picture box's image is disposed before the delete, so the file is
                        ' released first.
                        If picdesgn.Image IsNot Nothing Then picdesgn.Image.Dispose()
                        System.IO.File.Delete(My.Application.Info.DirectoryPath & "\images\designs\" & txt_imgpath.Text)
                        Me.Close()
                    Else
                        cmb_dno.Focus()
                    End If
                Else
                    Me.Close()
                End If
            Else
                Me.Close()
            End If
        Else
            Call ClearCtrls()
        End If
    End Sub

    ''' <summary>
    ''' A design number is required because it is passed to the capture form. The file name that
    ''' form reports is stored in txt_imgpath and later saved as pIMAGE.
    ''' </summary>
    Private Sub btn_browse_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btn_browse.Click
        Me.Cursor = Cursors.WaitCursor
        Dim fpath As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "images\designs\")
        Dim fImg As String = ""
        If cmb_dno.Text.Trim.Length = 0 Then
            MessageBox.Show("Design Number should be provided.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cmb_dno.Focus()
        Else
            Dim frm As New GARRETRA.Common.XtraCaptureImage
            frm.ImageLocation = fpath
            frm.XShowMe(Me, cmb_dno.Text)
            txt_imgpath.Text = frm.ImageOutputFileName
            fImg = IO.Path.Combine(fpath, txt_imgpath.Text)
            ' The preview is loaded only if the reported file exists. If the capture produced
            ' nothing, the picture box keeps its previous image.
            If IO.File.Exists(fImg) Then
                Using fs As New System.IO.FileStream(fImg, IO.FileMode.Open, IO.FileAccess.Read)
                    picdesgn.Image = Image.FromStream(fs)
                End Using
            End If
            frm = Nothing
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Highlights the focused button. It is wired to four buttons through btn_browse_Enter.
    ''' </summary>
    Private Sub ChangeBtnColorOnEnter(ByVal btn As System.Windows.Forms.Button)
        Try
            btn.ForeColor = Color.Red
        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' Restores the normal caption colour when a button loses focus.
    ''' </summary>
    Private Sub ChangeBtnColorOnLeave(ByVal btn As System.Windows.Forms.Button)
        Try
            btn.ForeColor = Color.Black
        Catch ex As Exception

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' One handler for four buttons. The sender is each button itself, passed on as a Button.
    ''' </summary>
    Private Sub btn_browse_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_browse.Enter, _
                                                                                  btn_close.Enter, btn_delete.Enter, btn_Save.Enter
        Call ChangeBtnColorOnEnter(sender)
    End Sub

    Private Sub btn_browse_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_browse.Leave, _
                                                                                  btn_close.Leave, btn_delete.Leave, btn_Save.Leave
        Call ChangeBtnColorOnLeave(sender)
    End Sub

    ''' <summary>
    ''' Enter in the design or item combo moves focus as Tab would.
    ''' </summary>
    Private Sub cmb_dno_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmb_dno.KeyDown, cmb_item.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' Emptying the design number resets the whole form. Because ClearCtrls ends with
    ''' IncreaseDesign, the box is then refilled with the next proposed number whenever the most
    ''' recent design is numeric.
    ''' </summary>
    Private Sub cmb_dno_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmb_dno.TextChanged
        If cmb_dno.Text.Trim.Length = 0 Then
            Call ClearCtrls()
        End If
    End Sub

    ''' <summary>
    ''' Duplicate check for the design number. A selected category (any index above 0) and a filled
    ''' item each add a condition, which gives four query forms. TRNASID&lt;&gt;Tag leaves out the
    ''' record being edited; in new mode the Tag is 0 or empty, and Val turns either into 0. For
    ''' example, design "105" with category X, item Tag 7 while editing record 12 checks CATTYPE='X'
    ''' AND DESIGN='105' AND QUALITYID=7 AND TRNASID&lt;&gt;12. The argument e is never read, which
    ''' is why btn_Save_Click can pass Nothing.
    ''' </summary>
    Private Sub cmb_dno_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmb_dno.Validating
        Dim pTrnasID As Integer = 0
        If cmb_dno.Text.Trim.Length = 0 Then
            errProvdr.SetError(cmb_dno, "Design Number should be provided.")
        Else
            ' The design text is escaped before it is placed inside the quoted SQL literal.
            Dim pDesign As String = MySqlHelper.EscapeString(cmb_dno.Text.Trim)
            If cmbCatType.SelectedIndex > 0 Then
                If cmb_item.Text.Trim.Length > 0 Then
                    pTrnasID = Services.EntryExist("designmaster", "CATTYPE='" & cmbCatType.Text & "' AND DESIGN='" & pDesign & _
                                                   "' AND QUALITYID=" & Val(cmb_item.Tag) & " AND TRNASID<>" & Val(cmb_dno.Tag), Nothing, False)
                Else
                    pTrnasID = Services.EntryExist("designmaster", "CATTYPE='" & cmbCatType.Text & "' AND DESIGN='" & pDesign & _
                                                   "' AND TRNASID<>" & Val(cmb_dno.Tag), Nothing, False)
                End If
            Else
                If cmb_item.Text.Trim.Length > 0 Then
                    pTrnasID = Services.EntryExist("designmaster", "DESIGN='" & pDesign &
                                                   "' AND QUALITYID=" & Val(cmb_item.Tag) & " AND TRNASID<>" & Val(cmb_dno.Tag), Nothing, False)
                Else
                    pTrnasID = Services.EntryExist("designmaster", "DESIGN='" & pDesign & _
                                                 "' AND TRNASID<>" & Val(cmb_dno.Tag), Nothing, False)
                End If
            End If
            ' A positive result is used as the id of the matching record. Yes loads that record
            ' for editing; No disables Save and sets an error that btn_Save_Click checks.
            If pTrnasID > 0 Then
                If MessageBox.Show("This Design number already exists with this Quality/Catalogue Type." & vbNewLine & _
                                   "Do you want to load it for edit?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Call LoadDesign(pTrnasID)
                Else
                    btn_Save.Enabled = False
                    errProvdr.SetError(cmb_dno, "Design Number already exist.")
                End If
            Else
                errProvdr.SetError(cmb_dno, "")
                btn_Save.Enabled = True

            End If
        End If
    End Sub

    ''' <summary>
    ''' Both validations run again because the user may click Save without leaving a field. If the
    ''' user accepts loading an existing record during that check, LoadDesign switches the caption
    ''' to Update, so this same click goes on to UpdateDesign with the loaded values.
    ''' </summary>
    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Call cmb_dno_Validating(cmb_dno, Nothing)
        Call cmb_item_Validating(cmb_item, Nothing)
        If errProvdr.GetError(cmb_dno) <> "" Then
            MessageBox.Show("Check the Design Number.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cmb_dno.Focus()
        ElseIf errProvdr.GetError(cmb_item) <> "" Then
            MessageBox.Show("Check the Item/Quality.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cmb_item.Focus()
        ElseIf btn_Save.Text = "Save [Ctrl+S]" Then
            If SaveDesign() Then
                If MessageBox.Show("Design Number " & cmb_dno.Text & " has been saved successfully." & vbNewLine & _
                                   "Do you want to add more Designs?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Call ClearCtrls()
                    ' Colours are reloaded because GetColourID may have added a new colour during
                    ' the save.
                    Call LoadColours()
                    IncreaseDesign()
                Else
                    Me.Close()
                End If
            End If
        Else
            If UpdateDesign(CInt(cmb_dno.Tag)) Then
                If MessageBox.Show("Design Number " & cmb_dno.Text & " has been updated successfully." & vbNewLine & _
                                   "Do you want to add any Designs as new?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    Call ClearCtrls()
                    Call LoadColours()
                    IncreaseDesign()
                Else
                    Me.Close()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inserts a design through the insert_designmaster stored procedure inside a transaction. It
    ''' returns True only after the commit. Any exception rolls back, shows the message and returns
    ''' False.
    ''' </summary>
    Private Function SaveDesign() As Boolean
        SaveDesign = False
        Dim cmd As MySqlCommand = Nothing
        Dim tran As MySqlTransaction = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            cmd = conn.CreateCommand
            tran = conn.BeginTransaction
            cmd.CommandTimeout = conn.ConnectionTimeout
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "insert_designmaster"
            cmd.Transaction = tran

            ' The new id comes from Services.GetMaxNo, read on the same connection after the
            ' transaction has begun.
            cmd.Parameters.AddWithValue("pTRNASID", Services.GetMaxNo("designmaster", "TRNASID", "", conn))
            cmd.Parameters.AddWithValue("pCATTYPE", cmbCatType.Text.ToUpper)
            ' Mid is 1-based, so only the first 20 upper-cased characters are stored. A
            ' 25-character number keeps characters 1 to 20.
            cmd.Parameters.AddWithValue("pDESIGN", Mid(cmb_dno.Text.Trim.ToUpper, 1, 20))
            cmd.Parameters.AddWithValue("pCUT", numedt_cut.Text)
            ' With no item chosen, the design is stored with quality id 0 and an empty quality
            ' name.
            cmd.Parameters.AddWithValue("pQUALITYID", IIf(cmb_item.Text.Trim.Length = 0, 0, cmb_item.Tag))
            cmd.Parameters.AddWithValue("pQUALITY", IIf(cmb_item.Text.Trim.Length = 0, "", cmb_item.Text.Trim))
            cmd.Parameters.AddWithValue("pPER", cmb_per.Text.Trim.ToUpper)
            cmd.Parameters.AddWithValue("pDESCRIPTION", txt_desc.Text.Trim)
            ' Val reads leading digits and gives 0 for text that isn't numeric, so "12abc" is
            ' stored as 12 and blank as 0.
            cmd.Parameters.AddWithValue("pRATE", Val(num_rate.Text))
            cmd.Parameters.AddWithValue("pCOSTRATE", Val(numEdtCost.Text))
            cmd.Parameters.AddWithValue("pPACK", numedt_pack.Text)
            cmd.Parameters.AddWithValue("pIMAGE", IIf(txt_imgpath.Text.Trim.Length = 0, "default.png", txt_imgpath.Text.Trim))
            cmd.Parameters.AddWithValue("pBARCTAG", txt_bartag.Text.Trim)
            ' A new design starts with zero rates, balances and stock movements.
            cmd.Parameters.AddWithValue("pLRATE", 0) 'last rate
            cmd.Parameters.AddWithValue("pOPBAL", 0) 'opening bal
            cmd.Parameters.AddWithValue("pINWARD", 0) 'inward
            cmd.Parameters.AddWithValue("pOUTWARD", 0) 'outward
            cmd.Parameters.AddWithValue("pBALANCE", 0) 'balance
            cmd.Parameters.AddWithValue("pAMOUNT", 0) 'amount
            cmd.Parameters.AddWithValue("pdtype", txt_dType.Text.Trim)
            cmd.Parameters.AddWithValue("pdwork", txt_work.Text.Trim)
            ' Each colour name becomes an id through GetColourID. A blank name gives 0, and a name
            ' not yet in colormst is inserted there first.
            cmd.Parameters.AddWithValue("pTPCOLR", GetColourID(CMB_TOPCLR.Text))
            cmd.Parameters.AddWithValue("pBTMCOLR", GetColourID(CMB_BTMCLR.Text))
            cmd.Parameters.AddWithValue("pDPTACOLR", GetColourID(CMB_DUPTACLR.Text))
            cmd.Parameters.AddWithValue("pACID", Val(TXT_ACCOUNT.Tag))
            cmd.Parameters.AddWithValue("pITMRATE", Val(TXT_ITEMRATE.Text))
            cmd.Parameters.AddWithValue("pMARGIN", Val(TXT_MARGIN.Text))
            cmd.Parameters.AddWithValue("pSTICH_CST", Val(TXT_STICH_CST.Text))
            cmd.Parameters.AddWithValue("pMISC_COST", Val(TXT_MIS_CST.Text))
            cmd.Parameters.AddWithValue("pHNDWK_COST", Val(TXT_HNDW_CST.Text))
            cmd.Parameters.AddWithValue("pFBRC_TYPE", CMB_FAB_TYPE.Text.Trim.ToUpper)
            cmd.Parameters.AddWithValue("pSTOCK", Val(txtStock.Text))
            cmd.ExecuteNonQuery()
            tran.Commit()
            SaveDesign = True
        Catch ex As Exception
            If tran IsNot Nothing Then tran.Rollback()
            Call Exceptions(ex.Message, "SaveDesign")
        Finally
            cmd.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Updates the record with id pid through Update_designmaster, using the same transaction and
    ''' failure handling as SaveDesign. It sends no stock-movement parameters.
    ''' </summary>
    Private Function UpdateDesign(ByVal pid As Integer) As Boolean
        UpdateDesign = False
        Dim cmd As MySqlCommand = Nothing
        Dim tran As MySqlTransaction = Nothing
        Try
            Me.Cursor = Cursors.WaitCursor
            cmd = conn.CreateCommand
            tran = conn.BeginTransaction
            cmd.CommandTimeout = conn.ConnectionTimeout
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "Update_designmaster"
            cmd.Transaction = tran

            cmd.Parameters.AddWithValue("pTRNASID", pid)
            cmd.Parameters.AddWithValue("pCATTYPE", cmbCatType.Text.ToUpper)
            cmd.Parameters.AddWithValue("pDESIGN", Mid(cmb_dno.Text.Trim.ToUpper, 1, 20))
            cmd.Parameters.AddWithValue("pCUT", numedt_cut.Text)
            ' Unlike SaveDesign, the item Tag and Text are passed exactly as they stand, with no
            ' blank-item substitution.
            cmd.Parameters.AddWithValue("pQUALITYID", cmb_item.Tag)
            cmd.Parameters.AddWithValue("pQUALITY", cmb_item.Text)
            cmd.Parameters.AddWithValue("pPER", cmb_per.Text.Trim.ToUpper)
            cmd.Parameters.AddWithValue("pDESCRIPTION", txt_desc.Text.Trim)
            cmd.Parameters.AddWithValue("pRATE", Val(num_rate.Text))
            cmd.Parameters.AddWithValue("pCOSTRATE", Val(numEdtCost.Text))
            cmd.Parameters.AddWithValue("pPACK", numedt_pack.Text)
            cmd.Parameters.AddWithValue("pIMAGE", IIf(txt_imgpath.Text.Trim.Length = 0, "default.png", txt_imgpath.Text.Trim))
            cmd.Parameters.AddWithValue("pBARCTAG", txt_bartag.Text.Trim)
            cmd.Parameters.AddWithValue("pdtype", txt_dType.Text.Trim)
            cmd.Parameters.AddWithValue("pdwork", txt_work.Text.Trim)
            cmd.Parameters.AddWithValue("pTPCOLR", GetColourID(CMB_TOPCLR.Text))
            cmd.Parameters.AddWithValue("pBTMCOLR", GetColourID(CMB_BTMCLR.Text))
            cmd.Parameters.AddWithValue("pDPTACOLR", GetColourID(CMB_DUPTACLR.Text))
            cmd.Parameters.AddWithValue("pACID", Val(TXT_ACCOUNT.Tag))
            cmd.Parameters.AddWithValue("pITMRATE", Val(TXT_ITEMRATE.Text))
            cmd.Parameters.AddWithValue("pMARGIN", Val(TXT_MARGIN.Text))
            cmd.Parameters.AddWithValue("pSTICH_CST", Val(TXT_STICH_CST.Text))
            cmd.Parameters.AddWithValue("pMISC_COST", Val(TXT_MIS_CST.Text))
            cmd.Parameters.AddWithValue("pHNDWK_COST", Val(TXT_HNDW_CST.Text))
            cmd.Parameters.AddWithValue("pFBRC_TYPE", CMB_FAB_TYPE.Text.Trim.ToUpper)
            cmd.Parameters.AddWithValue("pSTOCK", Val(txtStock.Text))
            cmd.ExecuteNonQuery()
            tran.Commit()
            UpdateDesign = True
        Catch ex As Exception
            If tran IsNot Nothing Then tran.Rollback()
            Call Exceptions(ex.Message, "UpdateDesign")
        Finally
            cmd.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Returns the colormst id for a colour name, and 0 for a blank name or any failure. An unknown
    ''' name is inserted upper-cased under the id returned by GetMaxNo; if that gives 15 for "navy",
    ''' the row (15,'NAVY') is inserted and 15 is returned.
    ''' </summary>
    Private Function GetColourID(ByVal pColor As String) As Integer
        GetColourID = 0
        Dim pQry As String = ""
        Dim dt As New DataTable
        Try
            If pColor.Trim.Length = 0 Then Exit Function
            GetColourID = Services.EntryExist("colormst", "color='" & MySqlHelper.EscapeString(pColor) & "'", conn, False)
            If GetColourID <= 0 Then
                GetColourID = Services.GetMaxNo("colormst", "TrnasID", "", conn)
                pQry = "insert into colormst (TrnasID,color) values (" & GetColourID & ",'" & MySqlHelper.EscapeString(pColor.Trim.ToUpper) & "'); commit;"
                ' If the insert reports failure, 0 is returned, so the design is stored with no
                ' colour.
                If Not Services.ExecuteQuery(pQry, True, conn) Then GetColourID = 0
            End If
        Catch ex As Exception
            GetColourID = 0
            Call Exceptions(ex.Message, "UpdateDesign")
        Finally
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Fills all three colour combos with the same colormst names in name order. The combos stay
    ''' editable, so a new name can be typed and is added by GetColourID on save.
    ''' </summary>
    Private Sub LoadColours()
        Dim pQry As String = ""
        Dim dt As New DataTable
        Try
            pQry = "select * from colormst order by color;"

            dt = Services.ExecuteQuery(pQry, conn).Tables(0)
            CMB_TOPCLR.Items.Clear()
            CMB_BTMCLR.Items.Clear()
            CMB_DUPTACLR.Items.Clear()

            CMB_TOPCLR.BeginUpdate()
            CMB_BTMCLR.BeginUpdate()
            CMB_DUPTACLR.BeginUpdate()

            For Each row As DataRow In dt.Rows()
                CMB_TOPCLR.Items.Add(row("color"))
                CMB_BTMCLR.Items.Add(row("color"))
                CMB_DUPTACLR.Items.Add(row("color"))
            Next

            CMB_TOPCLR.EndUpdate()
            CMB_BTMCLR.EndUpdate()
            CMB_DUPTACLR.EndUpdate()

        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadColours")
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Lists each fabric type already used in designmaster once, since GROUP BY folds duplicates.
    ''' Only ShowMeNow calls this, so a newly typed type appears in the list the next time the form
    ''' is shown.
    ''' </summary>
    Private Sub LoadFabricsType()
        Dim pQry As String = ""
        Dim dt As New DataTable
        Try
            pQry = "select fbrc_type from designmaster group by fbrc_type order by fbrc_type;"

            dt = Services.ExecuteQuery(pQry, conn).Tables(0)
            CMB_FAB_TYPE.Items.Clear()
            CMB_FAB_TYPE.BeginUpdate()

            For Each row As DataRow In dt.Rows()
                CMB_FAB_TYPE.Items.Add(row("fbrc_type"))
            Next

            CMB_FAB_TYPE.EndUpdate()
        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadFabricsType")
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the form to new-entry mode. Resetting the captions is what makes Save insert and
    ''' Close close again, and zeroing the Tags makes the duplicate check exclude no record.
    ''' Category type, the per-unit selection and the item rate keep their values.
    ''' </summary>
    Private Sub ClearCtrls()
        Me.Text = "Design [New]"
        cmb_dno.Text = ""
        cmb_dno.Tag = 0
        cmb_item.Text = ""
        cmb_item.Tag = 0
        txt_desc.Clear()
        txt_dType.Clear()
        txt_work.Clear()
        numedt_cut.Text = 0
        numedt_pack.Text = 1
        num_rate.Text = 0
        numEdtCost.Text = 0
        txtStock.Text = 0
        TXT_HNDW_CST.Text = 0
        TXT_STICH_CST.Text = 0
        TXT_MIS_CST.Text = 0
        TXT_MARGIN.Text = 0
        CMB_TOPCLR.Text = ""
        CMB_BTMCLR.Text = ""
        CMB_DUPTACLR.Text = ""
        CMB_FAB_TYPE.Text = ""
        TXT_ACCOUNT.Clear()
        TXT_ACCOUNT.Tag = 0
        txt_bartag.Clear()
        btn_Save.Text = "Save [Ctrl+S]"
        btn_close.Text = "Close [F9]"
        btn_delete.Visible = False
        txt_imgpath.Clear()
        picdesgn.Image = Nothing
        cmbCatType.Focus()
        ' Proposes the next design number, which replaces the blank set above.
        IncreaseDesign()
    End Sub

    ''' <summary>
    ''' SelectedIndex is -1 when the typed text matches no entry, so nothing changes then. A real
    ''' selection stores the entry's value in Tag, refreshes the item rate, and narrows the design
    ''' list to that item.
    ''' </summary>
    Private Sub cmb_item_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmb_item.SelectedIndexChanged
        If cmb_item.SelectedIndex < 0 Then Exit Sub
        Dim row As ItemData2 = CType(cmb_item.Items(cmb_item.SelectedIndex), ItemData2)
        cmb_item.Tag = row.a
        Call GetItemRate()
        Call LoadDesign()
    End Sub

    ''' <summary>
    ''' Copies itemsalerate for the item in cmb_item.Tag into TXT_ITEMRATE. If no row matches, the
    ''' old rate stays. Callers use it only for that effect.
    ''' </summary>
    Private Function GetItemRate() As Double
        Dim pQuery As String = ""
        Dim dt As New DataTable
        Try
            pQuery = "select itemsalerate from itemmaster where (trnasid=" & Val(cmb_item.Tag) & ");"
            dt = Services.ExecuteQuery(pQuery, conn).Tables(0)
            If dt.Rows.Count > 0 Then
                TXT_ITEMRATE.Text = Val(dt.Rows(0)("itemsalerate"))
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "GetItemRate")
        Finally
            dt.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Loads one designmaster row by id into the form and switches to edit mode. The loop runs once
    ''' for a match; with no match nothing changes. The left joins with ifnull put a single space in
    ''' place of a null colour or account, so a design stored with colour id 0 or account 0 still
    ''' loads.
    ''' </summary>
    Private Sub LoadDesign(ByVal ptrnsid As Integer)
        Dim dt As New DataTable
        Dim p_Query As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            p_Query = "select designmaster.*," & _
                    "ifnull(accountmaster.AcName,space(1)) as party, " & _
                    "ifnull(accountmaster.TRNASID,0) as partyid, " & _
                    "ifnull(tp.color,space(1)) as TPCLR," & _
                    "ifnull(bt.color,space(1)) as BTCLR," & _
                    "ifnull(du.color,space(1)) AS DUCLR " & _
                    "from designmaster " & _
                    "left join colormst tp on (tp.TrnasID=designmaster.TPCOLR) " & _
                    "left join colormst bt on (bt.TrnasID=designmaster.BTMCOLR) " & _
                    "left join colormst du on (du.TrnasID=designmaster.DPTACOLR) " & _
                    "left join accountmaster on (accountmaster.TrnasID=designmaster.ACID) " & _
                    "where designmaster.TRNASID=" & ptrnsid & ";"
            dt = Services.ExecuteQuery(p_Query, conn).Tables(0)

            For Each ro As DataRow In dt.Rows
                cmb_dno.Text = ro("DESIGN")
                cmb_dno.Tag = ro("TRNASID")
                cmb_item.Text = ro("QUALITY")
                cmb_item.Tag = ro("QUALITYID")
                cmbCatType.Text = ro("CATTYPE")
                txt_desc.Text = ro("DESCRIPTION")
                numedt_cut.Text = ro("CUT")
                numedt_pack.Text = ro("PACK")
                num_rate.Text = ro("RATE")
                numEdtCost.Text = Val(ro("COSTRATE"))
                cmb_per.Text = ro("PER")
                txt_imgpath.Text = ro("IMAGE")
                txt_bartag.Text = ro("BARCTAG")
                txt_dType.Text = ro("dtype")
                txt_work.Text = ro("dwork")
                CMB_TOPCLR.Text = ro("TPCLR")
                CMB_BTMCLR.Text = ro("BTCLR")
                CMB_DUPTACLR.Text = ro("DUCLR")
                TXT_ACCOUNT.Text = ro("party")
                TXT_ACCOUNT.Tag = ro("partyid")
                TXT_ITEMRATE.Text = Val(ro("ITMRATE"))
                TXT_MARGIN.Text = Val(ro("MARGIN"))
                TXT_STICH_CST.Text = Val(ro("STICH_CST"))
                TXT_MIS_CST.Text = Val(ro("MISC_COST"))
                TXT_HNDW_CST.Text = Val(ro("HNDWK_COST"))
                CMB_FAB_TYPE.Text = ro("FBRC_TYPE")
                txtStock.Text = ro("STOCK")

                ' Image fallback order is the stored file, then images\designs\default.png, then a
                ' warning and an empty picture.
                If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\images\designs\" + ro("IMAGE")) Then
                    Using sr As New System.IO.FileStream(My.Application.Info.DirectoryPath & "\images\designs\" + ro("IMAGE"), System.IO.FileMode.Open)
                        picdesgn.Image = Image.FromStream(sr)
                    End Using
                ElseIf System.IO.File.Exists(My.Application.Info.DirectoryPath & "\images\designs\" & "default.png") Then
                    Using sr As New System.IO.FileStream(My.Application.Info.DirectoryPath & "\images\designs\" & "default.png", System.IO.FileMode.Open)
                        picdesgn.Image = Image.FromStream(sr)
                    End Using
                Else
                    MessageBox.Show("Design image does not exist. It maybe renamed, moved or deleted.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    picdesgn.Image = Nothing
                End If

                ' Showing Delete and changing the captions is what makes Ctrl+Delete available,
                ' Save update, and Close cancel.
                If Not btn_delete.Visible Then btn_delete.Visible = True
                If btn_Save.Text = "Update [Ctrl+S]" Then
                Else
                    btn_Save.Text = "Update [Ctrl+S]"
                    btn_close.Text = "Cancel [F9]"
                End If
                Me.Text = "Design [Edit]"
                ' Both errors are cleared because the loaded values come from an existing record.
                errProvdr.SetError(cmb_dno, "")
                errProvdr.SetError(cmb_item, "")
                btn_Save.Enabled = True
            Next
        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadDesign")
            ' Clearing the path means btn_close_Click can't treat a partly loaded record's stored
            ' image as a fresh capture and offer to delete it.
            txt_imgpath.Clear()
        Finally
            dt.Dispose()
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Looks up an item name in the cached item table by TRNASID, and returns an empty string when
    ''' there is no match or the lookup fails.
    ''' </summary>
    Private Function GetItemName(ByVal pitemid As Integer) As String
        GetItemName = ""
        Dim Rows() As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor
            Rows = DTBLE_ITEMS.Select("TRNASID=" & pitemid)
            If Rows.Length > 0 Then
                GetItemName = Rows(0)("ITEMNAME")
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "GetItemName")
        Finally
            Rows = Nothing
            Me.Cursor = Cursors.Default
        End Try
    End Function

    Private Sub btn_delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_delete.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Deletion is refused when Services.EntryExist reports a positive result for the
            ' design number in btrans (bills), and then in ctrans (challans).
            If Services.EntryExist("btrans", "DESG", cmb_dno.Text.Trim, conn, False) > 0 Then
                MessageBox.Show("This design can not be deleted." & vbNewLine & _
                                "There are some trasactions with this design number in Bills.", _
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ElseIf Services.EntryExist("ctrans", "DESG", cmb_dno.Text.Trim, conn, False) > 0 Then
                MessageBox.Show("This design can not be deleted." & vbNewLine & _
                                "There are some trasactions with this design number in Challans.", _
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Else
                ' The default button is No, so pressing Enter doesn't delete.
                If MessageBox.Show("Are you sure you want to delete this Design?", My.Application.Info.Title & " - Confirm Delete", _
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    ' The row is deleted by the id loaded into cmb_dno.Tag.
                    If Services.ExecuteQuery("DELETE FROM designmaster WHERE TRNASID=" & cmb_dno.Tag & ";", True, conn) Then
                        ' The case-insensitive comparison keeps the shared default.png from being
                        ' removed along with a design that uses it.
                        If txt_imgpath.Text.ToUpper <> "default.png".ToUpper Then
                            If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\images\designs\" & txt_imgpath.Text) Then
                                System.IO.File.Delete(My.Application.Info.DirectoryPath & "\images\designs\" & txt_imgpath.Text)
                            End If
                        End If
                        Call ClearCtrls()
                    End If
                End If
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "delete_click")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' In these fields, Enter acts as Tab. The character code of Enter is 13, which is also the
    ''' value of Keys.Enter.
    ''' </summary>
    Private Sub txt_desc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txt_imgpath.KeyPress, _
                                                    txt_desc.KeyPress, txt_bartag.KeyPress, num_rate.KeyPress, cmb_per.KeyPress, txt_dType.KeyPress, txt_work.KeyPress, _
                                                    numedt_cut.KeyPress, numedt_pack.KeyPress, numEdtCost.KeyPress, TXT_ITEMRATE.KeyPress, TXT_MARGIN.KeyPress, _
                                                    TXT_MIS_CST.KeyPress, TXT_STICH_CST.KeyPress, TXT_HNDW_CST.KeyPress
        If Asc(e.KeyChar) = CInt(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' A blank item is allowed, for a design with no quality. Otherwise the text must match a list
    ''' entry; FindStringExact ignores case. The error set here is what btn_Save_Click checks.
    ''' </summary>
    Private Sub cmb_item_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmb_item.Validating
        If cmb_item.Text.Trim.Length > 0 Then
            If cmb_item.FindStringExact(cmb_item.Text) < 0 Then
                errProvdr.SetError(cmb_item, "Specified Quality/Item does not exist. Select only from the listed items." & vbNewLine & _
                                              "If you have no Quality/Item to refer with this design, leave blank.")
            Else
                errProvdr.SetError(cmb_item, "")
            End If
        Else
            errProvdr.SetError(cmb_item, "")
        End If
    End Sub

    Private Sub cmbCatType_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cmbCatType.KeyPress
        If Asc(e.KeyChar) = CInt(Keys.Enter) Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    ''' <summary>
    ''' Refills the design number dropdown, filtered by category when an index above 0 is selected
    ''' and by the item's Tag when item text is present. Only the list is replaced; the typed design
    ''' number stays.
    ''' </summary>
    Private Sub LoadDesign()
        Dim Strquery As String = ""
        Dim dt As New DataTable
        Try
            If cmbCatType.SelectedIndex > 0 Then
                If cmb_item.Text.Trim.Length = 0 Then
                    Strquery = "SELECT DESIGN FROM DESIGNMASTER WHERE CATTYPE='" & cmbCatType.Text & "' ORDER BY DESIGN;"
                Else
                    Strquery = "SELECT DESIGN FROM DESIGNMASTER WHERE CATTYPE='" & cmbCatType.Text & "' AND QUALITYID=" & Val(cmb_item.Tag) & " ORDER BY DESIGN;"
                End If
            Else
                If cmb_item.Text.Trim.Length = 0 Then
                    Strquery = "SELECT DESIGN FROM DESIGNMASTER ORDER BY DESIGN;"
                Else
                    Strquery = "SELECT DESIGN FROM DESIGNMASTER WHERE QUALITYID=" & Val(cmb_item.Tag) & " ORDER BY DESIGN;"
                End If
            End If
            If Strquery.Trim.Length > 0 Then
                Using da As New MySqlDataAdapter(Strquery, conn)
                    da.Fill(dt)
                End Using

                With cmb_dno
                    .BeginUpdate()
                    .Items.Clear()
                    For Each lrow As DataRow In dt.Rows
                        .Items.Add(lrow("DESIGN"))
                    Next
                    .EndUpdate()
                End With
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "LoadDesign")
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Colour choices are enabled only from the third category onward. Disabling the combos doesn't
    ''' clear them, and any text they still hold is saved.
    ''' </summary>
    Private Sub cmbCatType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbCatType.SelectedIndexChanged
        CMB_BTMCLR.Enabled = cmbCatType.SelectedIndex >= 2
        CMB_DUPTACLR.Enabled = cmbCatType.SelectedIndex >= 2
        CMB_TOPCLR.Enabled = cmbCatType.SelectedIndex >= 2
        ' The design list follows the category filter.
        Call LoadDesign()
    End Sub

    ''' <summary>
    ''' Enter moves focus in a fixed order: fabric type, top, bottom, CMB_DUPTACLR, then the account
    ''' field.
    ''' </summary>
    Private Sub CMB_TOPCLR_KeyDown(sender As Object, e As KeyEventArgs) Handles CMB_TOPCLR.KeyDown
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Enter Then
            CMB_BTMCLR.Focus()
        End If
    End Sub

    Private Sub CMB_BTMCLR_KeyDown(sender As Object, e As KeyEventArgs) Handles CMB_BTMCLR.KeyDown
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Enter Then
            CMB_DUPTACLR.Focus()
        End If
    End Sub

    Private Sub CMB_DUPTACLR_KeyDown(sender As Object, e As KeyEventArgs) Handles CMB_DUPTACLR.KeyDown
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Enter Then
            TXT_ACCOUNT.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The key is upper-cased before its code is taken, so lowercase letters also fall in the A to
    ''' Z case. A period clears the account text and its Tag.
    ''' </summary>
    Private Sub TXT_WORKER_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TXT_ACCOUNT.KeyPress
        Dim pAsc As Integer = Asc(e.KeyChar.ToString.ToUpper)
        Select Case pAsc
            Case Asc("."), Keys.Delete
                TXT_ACCOUNT.Text = ""
                TXT_ACCOUNT.Tag = 0
            ' A letter opens the account lister seeded with that letter. e.Handled stops the
            ' letter from being typed into the box. A Nothing result means no choice was made, and
            ' the previous account is kept.
            Case Asc("A") To Asc("Z")
                e.Handled = True
                Dim frm As New GARRETRA.Listers.acLister(conn)
                Dim dt As DataTable = frm.xShow(Me.MdiParent, e.KeyChar, Enumerations.ACCOUNTTYPES.WorkerOrParty, 0, _COID, True, 0, "")
                If Not IsNothing(dt) Then
                    ' The first row of the returned table supplies the name shown and the id kept
                    ' in Tag, which SaveDesign and UpdateDesign send as pACID.
                    TXT_ACCOUNT.Text = CStr(dt.Rows(0)("PARTY"))
                    TXT_ACCOUNT.Tag = dt.Rows(0)("P_ID")
                End If
                Call frm.Dispose()
                SendKeys.Send("{TAB}")
            ' Space opens the lister seeded with the current text.
            Case Keys.Space
                e.Handled = True
                Dim frm As New GARRETRA.Listers.acLister(conn)
                Dim dt As DataTable = frm.xShow(Me.MdiParent, TXT_ACCOUNT.Text, Enumerations.ACCOUNTTYPES.WorkerOrParty, 0, _COID, True, 0, "")
                If Not IsNothing(dt) Then
                    TXT_ACCOUNT.Text = CStr(dt.Rows(0)("PARTY"))
                    TXT_ACCOUNT.Tag = dt.Rows(0)("P_ID")
                End If
                Call frm.Dispose()
                SendKeys.Send("{TAB}")
            ' Enter opens the lister only when no account id is set yet. Either way, focus then
            ' moves on.
            Case Keys.Enter
                If Val(TXT_ACCOUNT.Tag) = 0 Then
                    e.Handled = True
                    Dim frm As New GARRETRA.Listers.acLister(conn)
                    Dim dt As DataTable = frm.xShow(Me.MdiParent, TXT_ACCOUNT.Text, Enumerations.ACCOUNTTYPES.WorkerOrParty, 0, _COID, True, 0, "")
                    If Not IsNothing(dt) Then
                        TXT_ACCOUNT.Text = CStr(dt.Rows(0)("PARTY"))
                        TXT_ACCOUNT.Tag = dt.Rows(0)("P_ID")
                    End If
                    Call frm.Dispose()
                End If
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' Sale rate = (item rate + cost + stitching + misc + handwork) × margin / 100, rounded by the
    ''' "0" format. For example, 200+50+30+10+10 = 300 at margin 120 gives 360. Margin 100 gives the
    ''' cost itself. A blank or zero margin leaves the rate as it was.
    ''' </summary>
    Private Sub CalculateCostRate()
        Try
            If Val(TXT_MARGIN.Text) > 0 Then
                num_rate.Text = ((Val(TXT_ITEMRATE.Text) + Val(numEdtCost.Text) + Val(TXT_STICH_CST.Text) + Val(TXT_MIS_CST.Text) + Val(TXT_HNDW_CST.Text)) * Val(TXT_MARGIN.Text) / 100).ToString("0")
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "CalculateCostRate")
        End Try
    End Sub

    ''' <summary>
    ''' Recalculated when focus leaves any of the six inputs the formula uses.
    ''' </summary>
    Private Sub TXT_ITEMRATE_Leave(sender As Object, e As EventArgs) Handles TXT_ITEMRATE.Leave, TXT_MARGIN.Leave, TXT_MIS_CST.Leave, TXT_STICH_CST.Leave, TXT_HNDW_CST.Leave, numEdtCost.Leave
        Call CalculateCostRate()
    End Sub

    ''' <summary>
    ''' Proposes the number after the most recently created design, the highest TRNASID, not the
    ''' highest design number. "0099" becomes 100; a non-numeric number such as "A12" leaves the box
    ''' blank; an empty table gives "1".
    ''' </summary>
    Private Sub IncreaseDesign()
        Dim Strquery As String = ""
        Dim dt As New DataTable
        Try
            Strquery = "select design from designmaster order by trnasid desc limit 1;"
            dt = Services.ExecuteQuery(Strquery, conn).Tables(0)
            If dt.Rows.Count > 0 Then
                If IsNumeric(dt.Rows(0)("design")) Then
                    cmb_dno.Text = Val(dt.Rows(0)("design")) + 1
                Else
                    cmb_dno.Text = ""
                End If
            Else
                cmb_dno.Text = "1"
            End If
        Catch ex As Exception
            Call Exceptions(ex.Message, "IncreaseDesign")
        Finally
            dt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Enter on the fabric type moves to the top colour.
    ''' </summary>
    Private Sub CMB_FAB_TYPE_KeyDown(sender As Object, e As KeyEventArgs) Handles CMB_FAB_TYPE.KeyDown
        If Not e.Control And Not e.Shift And Not e.Alt And e.KeyCode = Keys.Enter Then
            CMB_TOPCLR.Focus()
        End If
    End Sub

End Class
