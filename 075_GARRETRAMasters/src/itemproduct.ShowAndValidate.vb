' Item/quality master entry form: it opens its own MySQL connection, loads company options and
' lookup lists, then saves a new item or updates an existing one. ShowMeNow opens a blank entry
' form; LoadAndShow opens as an MDI child and loads a named item. The two share conn, Services,
' _appopt and _CompanyID, and cmb_Items.Tag carries the record id used by the duplicate check and
' the update. A save click runs the field validators, then ValidateEntry and IsItemExistInGroup,
' then SaveItemMaster or UpdateItemMaster, then SaveImage. Closing the form disposes the datasets
' and closes the connection.
Imports RaldaDor
Imports RaldaDor.Services
Imports GARRETRA.Options
Imports MySql.Data.MySqlClient
Imports System.Data
Imports GARRETRA.Common
Imports System.IO
Imports DevExpress.XtraEditors

Partial Public Class itemproduct

    Inherits System.Windows.Forms.Form

#Region " <<<<<<<<<<<<<<<<<<<------------Variables--------->>>>>>>>>>>>>>>>>>>> "


    ' variable to store company id
    Private _CompanyID As Integer = 0

    'item addition 

    'item code - change the value if the last item code of the company has changed - create procedure to 
    'do the job.

    Private _COMN As comfunc = New comfunc
    Private ADDLESS_ID As Integer = 0
    Private ADDLESS_AC_ID As Integer = 0
    Private ADDLESS_KIND As String = ""
    Private ADDLESS_CALWITHBILL As String = ""
    Private ADDLESS_POSTING As String = ""

    ' this is to control the visiblity of the stock columns	
    Private _CO_OMS_STOCK_COL_VISIBILITY As String


    'item Image dirrectory
    Private _IMG_PATH As String = My.Application.Info.DirectoryPath & "\images\items\"
    Private _SOURCE_IMG_PATH As String = ""
    ''' <summary>
    ''' Only ShowMeNow assigns this, so when LoadAndShow builds GetOption the field still holds its
    ''' earlier value, which is empty on a fresh form.
    ''' </summary>
    Private _ACYear As String = ""

#End Region


    '/////////////////////////////////////////////////////////////////
    '////////////// --- Private Sub-Routines --- /////////////
    '///////////////////////////////////////////////////////////////

#Region " -----------------------Exceptions--------------------- "

    ''' <summary>
    ''' Shared by the Catch blocks below, so an error is shown to the user with a short location tag
    ''' instead of being thrown to the caller.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." & vbCrLf & "Please contact the Software Vendor to inform about this exception." & vbCrLf & "Sorry for the inconvenience." & vbCrLf & vbCrLf & _
             "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & _
             ErrMsg.ToString, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub

#End Region

    '/////////////////////////////////////////////////////////////////
    '////////////// --- New Sub-Routines --- /////////////////
    '///////////////////////////////////////////////////////////////

#Region " -----------------------New Item ADD--------------------- "

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

#End Region

    '/////////////////////////////////////////////////////////////////
    '////////////// --- Public Sub-Routines --- ///////////
    '///////////////////////////////////////////////////////////////
#Region " -----------------------Show Methods--------------------- "

    ''' <summary>
    ''' Steps run in a fixed order: the connection must be open before GetOption uses it, and the
    ''' lookup lists are loaded before their SelectedIndex is set. The form's Load event, which
    ''' creates the datasets and calls RefreshData, fires on the first Show, so it runs after these
    ''' lists are loaded.
    ''' </summary>
    Public Sub ShowMeNow(ByVal ParentFrm As Form, ByVal DatabaseName As String, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal acyear As String, ByVal pCompanyType As String)

        Services = New Fetch(DatabaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()

        _CompanyID = CompanyID
        _ACYear = acyear
        ItemCode = 0


        ' GetOption is given the open connection, so it must come after conn.Open.
        _appopt = New GetOption(_CompanyID, _ACYear, conn, "defaultsas")


        ' Makes sure the item image folder under the application directory exists before any image
        ' is saved there.
        If Not System.IO.Directory.Exists(_IMG_PATH) Then
            System.IO.Directory.CreateDirectory(_IMG_PATH)
        End If

        cmb_subgroup.Enabled = True
        LoadItemSubGrp()
        LoadCompanies()

        '(for service box) 
        LoadGStSlabs()
        LoadGSTCessAddLess()

        ' Tag 0 means no stored record is loaded; IsItemExistInGroup excludes the row whose
        ' trnasid equals this value.
        cmb_Items.Tag = 0
        EnableVATCtrls(False)
        ' Setting index 0 needs at least one entry in each combo, otherwise it throws.
        CMB_GSTSLB.SelectedIndex = 0
        CMB_GCESS.SelectedIndex = 0
        Me.Show(ParentFrm)
        cmb_PER.Text = "PCS"


    End Sub

    ''' <summary>
    ''' Unlike ShowMeNow, this skips the lookup loading and the image folder check. The form becomes
    ''' an MDI child, and LoadItemData runs only after Show, so the Load event has already created
    ''' the datasets.
    ''' </summary>
    Public Sub LoadAndShow(ByVal ParentFrm As Form, ByVal DatabaseName As String, ByVal CompanyID As Integer, ByVal UserID As Integer, ByVal ItemName As String)

        Services = New Fetch(DatabaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        conn.Open()

        _CompanyID = CompanyID
        ItemCode = 0

        _appopt = New GetOption(_CompanyID, _ACYear, conn, "defaultsas")

        Me.MdiParent = ParentFrm
        Me.Show()
        LoadItemData(ItemName)

    End Sub

    ' Control Key Bindings for NavigatorBar
    Private Sub NewItemBasic_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' A key pressed inside a child control reaches the form's KeyDown only when KeyPreview is
        ' set. Each shortcut goes through PerformClick, so it runs the same handler as clicking
        ' the button.
        If e.Control = False And e.KeyCode = Keys.F9 Then ' Code for Close Button
            btn_Close.PerformClick()
        End If

        If e.Control = False And e.KeyCode = Keys.F5 Then ' Code for Refresh Button
            btn_Refresh.PerformClick()
        End If

        ' PerformClick does nothing while the button is disabled, so Ctrl+S cannot start a second
        ' save while one is running.
        If e.Control = True And e.KeyCode = Keys.S Then ' Code for Save Button
            btn_save.PerformClick()
        End If

        If e.Control = True And e.KeyCode = Keys.D Then ' Code for Delete Button
            btn_delete.PerformClick()
        End If

        ' Browse needs Ctrl+F8 with neither Shift nor Alt held.
        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F8 Then
            BTN_BROWSE.PerformClick()
        End If

    End Sub

    ' Closing Event only
    Private Sub AddItemQulty_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The Finally block closes the connection even if one of the disposals throws.
        Try
            _appopt = Nothing
            dset_Items.Dispose()
            dsItemGp.Dispose()
            Services.Dispose()
            _COMN = Nothing
            MyBase.Dispose()
        Catch ex As Exception
            Exceptions(ex.Message, "FCLSED")
        Finally
            If conn.State = ConnectionState.Open Then
                conn.Close()
            End If
        End Try

    End Sub

#End Region

    '////////////////////////////////////////////////////////////////////
    '////////////// --- Private Functions --- ////////////
    '////////////////////////////////////////////////////////////////

#Region " -------------------------Form Load---------------------- "

    ''' <summary>
    ''' The datasets are created here, so any code that uses dset_Items or dsItemGp must run after
    ''' the first Show.
    ''' </summary>
    Private Sub AddItemQulty_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.Text = "New Item/Quality"
        cmb_Items.Tag = 0

        dset_Items = New DataSet("ItmDSet")
        dsItemGp = New DataSet

        RefreshData()

    End Sub

#End Region


#Region " -------------------Key Borad Naviagtion----------------------- "

    ''' <summary>
    ''' Enter without Alt or Ctrl moves focus on as Tab would.
    ''' </summary>
    Private Sub cmb_Gp_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If e.Alt = False And e.Control = False And e.KeyCode = Keys.Enter Then
            ' IF ENTER KEY IS PRESSED THEN SEND TAB KEY VIA CODING
            SendKeys.Send("{TAB}")
        End If

    End Sub

    ''' <summary>
    ''' Ctrl+End moves the caret to the end of the text, so any existing description is extended
    ''' rather than overwritten.
    ''' </summary>
    Private Sub txtDescptn_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescptn.Enter
        ' IF USER JUPMS INTOTHIS FIELD THEN JUST FOCUS THE CURSOR TO END
        SendKeys.Send("^{END}")
    End Sub

    Private Sub txtDescptn_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDescptn.KeyPress
        ' change focus again when ENTER is pressed	
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub NumEdtRate_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumEdtRate.Enter
        ' Selecting the whole value lets the first keystroke replace it.
        NumEdtRate.SelectAll()
    End Sub

    ''' <summary>
    ''' One handler serves the rate, R_01 to R_05 and size fields. Character 13 is the carriage
    ''' return sent by Enter.
    ''' </summary>
    Private Sub NumEdtRate_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumEdtRate.KeyPress, R_01.KeyPress, R_02.KeyPress, R_03.KeyPress, R_04.KeyPress, R_05.KeyPress, TXT_SIZE.KeyPress, TXT_LENGTH.KeyPress, TXT_WIDTH.KeyPress
        ' change focus again when ENTER is pressed	
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub NumEdtVATPerc_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumEdtVATPerc.Enter
        NumEdtVATPerc.SelectAll()
    End Sub

    Private Sub NumEdtVATPerc_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumEdtVATPerc.KeyPress
        ' change focus again when ENTER is pressed	
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub chkBxRateIncVAT_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles chkBxRateIncVAT.KeyPress
        ' change focus again when ENTER is pressed	
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub cmb_NewGp_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' change focus again when ENTER is pressed	
        If Asc(e.KeyChar) = 13 Then SendKeys.Send("{TAB}")
    End Sub

#End Region

#Region " --------------- Validatin --------------- "

    ''' <summary>
    ''' The VAT check runs only when chkbx_EnbleVat.Tag is "1". Val turns blank or non-numeric text
    ''' into 0, so "0.00" or "" both raise the confirmation, which defaults to No. Answering No
    ''' leaves the result False. Any exception also gives False.
    ''' </summary>
    Private Function ValidateEntry() As Boolean
        Dim valTest As Boolean = False

        Try

            ' Check VAT Percentage is above zero or not
            If chkbx_EnbleVat.Tag = "1" Then
                If Val(NumEdtVATPerc.Text) = 0 Then
                    If MessageBox.Show("VAT Percentage is Zero (0). Are you sure you want to continue to save?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                        valTest = True
                    Else
                        cmb_al_desc.Focus()
                    End If
                Else
                    valTest = True
                End If
            Else
                valTest = True
            End If

            ' This check runs whatever the VAT step decided, and a duplicate forces False even
            ' after the user confirmed a zero VAT rate.
            If _appopt.CO_ITMGRP_LISTER = "1" Then
                If IsItemExistInGroup() Then
                    MessageBox.Show("Product already exist in specified Group.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    valTest = False
                End If
            End If

        Catch ex As Exception
            valTest = False
            Exceptions(ex.Message, "ValidateEntry")
        End Try
        Return valTest

    End Function

    ''' <summary>
    ''' The query matches on item name and HSN code only, leaving out the row whose trnasid equals
    ''' cmb_Items.Tag, and any other matching row counts as a duplicate. Example: when editing
    ''' record 15, a row 15 with the same name and code is ignored, but row 22 with them is
    ''' reported. A failed query reports the error and returns False.
    ''' </summary>
    Private Function IsItemExistInGroup() As Boolean
        Dim retVal As Boolean = False
        Dim qry As String = ""
        Dim hsnvalue As String = txt_hsncode.Text
        Dim Itemnmae As String = cmb_Items.Text
        Dim transid As Integer = Val(cmb_Items.Tag)

        Try
            qry = "select * from itemmaster where (itemname=@itemname) and (hsncode=@hsncode) and (trnasid<>@transid);"

            Using cmd As New MySqlCommand(qry, conn)
                cmd.Parameters.AddWithValue("@itemname", Itemnmae)
                cmd.Parameters.AddWithValue("@hsncode", hsnvalue)
                cmd.Parameters.AddWithValue("@transid", transid)
                Using adp As New MySqlDataAdapter(cmd)
                    Dim dtItems As New DataTable
                    adp.Fill(dtItems)
                    retVal = dtItems.Rows.Count <> 0
                End Using
            End Using

        Catch ex As Exception
            retVal = False
            Exceptions(ex.Message, "IsItemExistInGroup")
        End Try
        Return retVal

    End Function

#End Region

    ''' <summary>
    ''' Mode is chosen by the save button's caption: "&amp;Save [Ctrl+S]" inserts a new record, and
    ''' any other caption updates the record whose id is in cmb_Items.Tag. After either path the
    ''' entry fields are reset for the next item.
    ''' </summary>
    Private Sub btn_ItemSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        Dim retval As Integer = 0

        ' The Validating handlers are called directly so ErrProvdr holds fresh errors even if
        ' focus never left these fields; passing Nothing means they must not use e.
        cmb_Items_Validating(cmb_Items, Nothing)
        txt_Code_Validating(txt_Code, Nothing)

        If ErrProvdr.GetError(cmb_Items) = "" Then
        Else
            MessageBox.Show("Invalid Item/Quality name.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cmb_Items.Focus()
            Exit Sub
        End If
        If ErrProvdr.GetError(txt_Code) = "" Then
        Else
            MessageBox.Show("Invalid Item Code.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txt_Code.Focus()
            Exit Sub
        End If

        If ValidateEntry() = True Then
            retval = 0
            ' Disabled during the save so the button and its shortcut cannot trigger it again.
            btn_save.Enabled = False
            ' The comparison must match the caption exactly, including the ampersand, or every
            ' click is treated as an update.
            If btn_save.Text = "&Save [Ctrl+S]" Then

                ' Call Save Module 
                ' ----- i.e. Save Module -----

                retval = SaveItemMaster()

                If retval > 0 Then
                    ' A positive return from SaveItemMaster means the insert succeeded, and that
                    ' value is handed to SaveImage.
                    SaveImage(retval)
                    If MessageBox.Show("Item/Quality has been Saved successfully." & _
                        ControlChars.NewLine & "Do you want to add more Items/Qualities?", _
                        My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                        MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then

                        ' Answering Yes reloads the data and keeps the form open for the next
                        ' entry.
                        RefreshData()
                        ClearCtrls()
                    Else
                        Me.Close()
                    End If
                Else
                    MessageBox.Show("Could not Save Item/Quality Master Details.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.Close()
                End If
                btn_save.Enabled = True

            Else

                ' call Update Module
                ' ----- i.e. Update Moudle -----

                If UpdateItemMaster(cmb_Items.Tag) = True Then


                    SaveImage(cmb_Items.Tag)
                    RefreshData()
                    ClearCtrls()
                Else
                    MessageBox.Show("Could not Update Item/Quality Data.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.Close()
                End If
                ' Restoring the captions returns the form to insert mode for the next click.
                btn_save.Text = "&Save [Ctrl+S]"
                btn_Close.Text = "&Close [F9]"
                btn_save.Enabled = True
            End If

            ' Resetting Tag to 0 stops the next entry from being checked or updated as the record
            ' just saved.
            cmb_Items.Tag = 0
            cmb_Items.Text = ""
            cmb_IT_GpName.Text = ""
            txt_Code.Clear()
            txtDescptn.Clear()

            cmb_Items.Focus()
        End If

    End Sub

End Class
