' Drives a sales-bill entry form that works only on accounts. It opens a MySQL connection, reads
' company options to decide whether account posting is on, caches the column layout of BTRANS, and
' then starts a new entry or loads an existing voucher. The constructor must run first, because it
' opens CONN, which every option and schema query here uses. ShowMeNow runs SetEPTemplate, then
' GetSchema, then LoadVoucher, and closes the form at the first failure. CheckField, GetFieldSize,
' GetFieldType and GetValue all read the cached schema table. AlignCtrls places the controls
' relative to the form size.
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports accountLister
Imports Infragistics

Imports System.Security.Permissions

Partial Public Class msform
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Every catch block in this file reports through here, naming the method it came from. The
    ''' caller then returns its default result.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." + vbCrLf + "Please contact the Software Vendor to inform about this exception." + vbCrLf + "Sorry for the inconvenience." +
       vbCrLf + vbCrLf + "Exception Description: [ " + ErrGeneratedIN + " ]" + vbCrLf + ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
    End Sub


    ''' <summary>
    ''' Keeps the company, year, user and template ids in fields for later queries. The posting
    ''' flags start from fixed defaults until ShowMeNow reads the options.
    ''' </summary>
    Public Sub New(ByVal databaseName As String, ByVal coid As Integer, ByVal acyear As String, ByVal userid As Integer, ByVal eptid As Integer)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MENU_TYPE = 0
        MENU_TYPE_REAL = 0
        COMPANY_ID = coid
        AC_YEAR = acyear
        USER_ID = userid
        EPT_ID = eptid
        SCREENWIDTH = My.Computer.Screen.Bounds.Width
        SINGLE_ACCOUNT_POSTING = False
        ROUNDOFF_NET_AMT = False
        BCKCOLOR = Color.Wheat
        CASH_SALE = False
        DTBLE_BTRANS_SCHEMA = New DataTable
        LOADED_FRM_LEDGER = False
        ACCOUNT_POST = True
        _COMNFNC = New Common.comfunc
        validator = New Validators.verify


        EvaluatEv = New ExpressionEv.ComputeExpressions
        Services = New RaldaDor.Services.Fetch(databaseName)
        ' The connection opens as soon as the form is built and is not guarded here, so an open
        ' failure reaches the code creating the form.
        CONN = New MySqlConnection(Services.GetConnectionString)
        CONN.Open()

    End Sub
    ''' <summary>
    ''' pvhno of 0 starts a new entry, and any other value loads that voucher for editing. menutype
    ''' is kept in MENU_TYPE_REAL, while MENU_TYPE may be replaced below.
    ''' </summary>
    Public Sub ShowMeNow(ByVal parent As System.Windows.Forms.Form, ByVal menutype As Integer, ByVal menuname As String, ByVal menuacname As String, ByVal menuacid As Integer, Optional ByVal pvhno As Integer = 0)
        Me.MdiParent = parent
        Me.MENU_TYPE = menutype
        Me.MENU_TYPE_REAL = menutype
        Me.probar.Visible = False
        Me.lbl_pro_msg.Text = ""
        Me.SetMasterAccount(menuacname, menuacid)
        ShowACTips(False, 0, 0, 0)


        Using OptionGetter As New Options.GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")

            With OptionGetter
                ' Only the value "1" enables posting. Any other value, including empty, sets
                ' MENU_TYPE to 200, while MENU_TYPE_REAL still holds the caller's value.
                If .CO_POST_IN_ACCOUNTS = "1" Then
                    Me.gp_entry.Text = "Sale Bill Entries   [ACCOUNT POSTING ENABLED]"
                    Me.MENU_TYPE = Me.MENU_TYPE_REAL
                    Me.ACCOUNT_POST = True

                Else
                    Me.gp_entry.Text = "Sale Bill Entries   [ACCOUNT POSTING DISABLED]"
                    Me.MENU_TYPE = 200
                    Me.ACCOUNT_POST = False


                End If
            End With

        End Using


        ' Each failed step calls CloseMe, and Show is reached only after the template and schema
        ' both load and, when editing, the voucher loads too.
        If SetEPTemplate(EPT_ID) Then
            If GetSchema() Then
                If pvhno = 0 Then
                    Me.LOADED_FRM_LEDGER = False
                    Me.Text = "New Sales [Accounts Only] of " + menuname
                Else
                    ' Set before LoadVoucher is called, so the edit state is already in place
                    ' while the voucher fills the form.
                    Me.LOADED_FRM_LEDGER = True
                    Me.Text = "Edit Sales [Accounts Only] of " + menuname
                    If LoadVoucher(pvhno) Then
                        Me.flx_entry.Select()

                    Else
                        MessageBox.Show("Voucher does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        CloseMe()
                        ' Without this exit, execution would fall through to Show on a form that
                        ' was just closed.
                        Exit Sub
                    End If


                End If
                Me.Show()
            Else
                CloseMe()
            End If
        Else
            CloseMe()
        End If
    End Sub
    ''' <summary>
    ''' SHOW FULL COLUMNS returns one row per BTRANS column, with its Field and Type. Returns true
    ''' only when at least one row comes back. The cursor is restored even after an error.
    ''' </summary>
    Private Function GetSchema() As Boolean
        Dim RetEr As Boolean = False
        Dim Sql As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            ' If the query below throws, the table stays reset, so later lookups find no columns.
            DTBLE_BTRANS_SCHEMA.Reset()
            Sql = "SHOW FULL COLUMNS FROM BTRANS;"
            DTBLE_BTRANS_SCHEMA = Services.ExecuteQuery(Sql, CONN).Tables(0)
            If Me.DTBLE_BTRANS_SCHEMA.Rows.Count > 0 Then
                RetEr = True
            End If
        Catch ex As Exception
            RetEr = False
            Me.Exceptions(ex.Message, "GetSchema")
        Finally
            Me.Cursor = Cursors.Default
        End Try
        Return RetEr
    End Function

    ''' <summary>
    ''' True when BTRANS has a column named colname, judged from the cached schema rather than a new
    ''' query.
    ''' </summary>
    Private Function CheckField(ByVal colname As String) As Boolean
        Dim RetEr As Boolean = False
        Dim rows() As DataRow
        Try
            rows = DTBLE_BTRANS_SCHEMA.Select("FIELD='" + colname + "'")
            If rows.Length > 0 Then
                RetEr = True
            End If
        Catch ex As Exception
            RetEr = False
            Me.Exceptions(ex.Message, "CheckField")

        Finally
            rows = Nothing
        End Try
        Return RetEr
    End Function

    ''' <summary>
    ''' Returns the declared length of a BTRANS column from the cached Type text, or 0 if the column
    ''' is not found.
    ''' </summary>
    Private Function GetFieldSize(ByVal colname As String) As Integer
        Dim size As Integer = 0
        Dim rows() As DataRow
        Dim InfoType As String = ""
        Try
            rows = DTBLE_BTRANS_SCHEMA.Select("FIELD='" + colname + "'")
            If rows.Length > 0 Then
                InfoType = rows(0)("TYPE").ToString
                ' Takes the text between the first parentheses, so "varchar(50)" gives 50. A type
                ' with no single length in parentheses, such as "date", "text" or "decimal(10,2)",
                ' gives 0.
                If InfoType.Contains("(") Then
                    Integer.TryParse(InfoType.Split("(")(1).Split(")")(0), size)
                End If
            End If
        Catch ex As Exception
            size = 0
            Me.Exceptions(ex.Message, "GetFieldSize")

        Finally
            rows = Nothing
        End Try
        Return size
    End Function

    ''' <summary>
    ''' Returns the Type text before the first parenthesis, so "varchar(50)" gives "varchar",
    ''' "int(11) unsigned" gives "int", and "date" stays "date". A column that is not found gives an
    ''' empty string.
    ''' </summary>
    Private Function GetFieldType(ByVal colname As String) As String
        Dim ftype As String = ""
        Dim rows() As DataRow
        Dim InfoType As String = ""
        Try
            rows = DTBLE_BTRANS_SCHEMA.Select("FIELD='" + colname + "'")
            If rows.Length > 0 Then
                ftype = rows(0)("TYPE").ToString.Split("(")(0)
            End If
        Catch ex As Exception
            ftype = ""
            Me.Exceptions(ex.Message, "GetFieldSize")

        Finally
            rows = Nothing
        End Try
        Return ftype
    End Function

    ''' <summary>
    ''' Turns a grid cell into a SQL literal based on the first three letters of its column type.
    ''' Types such as tinyint, bigint or decimal do not start with INT or DOU, so they take the
    ''' quoted-text branch.
    ''' </summary>
    Private Function GetValue(ByVal mRow As Integer, ByVal colname As String) As String
        Dim cval As String = ""
        Try
            With flx_entry
                Select Case Mid(GetFieldType(colname).ToUpper, 1, 3)
                    Case "INT", "DOU"
                        ' Val reads the leading number, so "12.5kg" gives 12.5 and an empty cell
                        ' gives 0.
                        cval = Val(.GetDataDisplay(mRow, colname))
                    Case "DAT"
                        ' Covers date and datetime. The literal keeps only year, month and day,
                        ' and any time part is dropped. An empty or unparsable cell throws, so the
                        ' method returns an empty string.
                        cval = "'" + (Date.Parse(.GetDataDisplay(mRow, colname))).ToString("yyyy/MM/dd") + "'"
                    Case Else
                        ' The text is cut to the column size first, then each single quote becomes
                        ' a backtick so it cannot end the quoted literal: "it's" becomes 'it`s'.
                        ' Each backslash is doubled. If the size lookup returned 0, the text is not cut.
                        Dim fsize As Integer = GetFieldSize(colname)
                        If fsize <= 0 Then fsize = Integer.MaxValue
                        cval = "'" + (Mid(.GetDataDisplay(mRow, colname), 1, fsize)).Replace("\", "\\").Replace("'", "`") + "'"

                End Select

            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetValue")
        End Try
        Return cval
    End Function

    ''' <summary>
    ''' The account id is kept in the text box's Tag, and the name is shown as its text.
    ''' </summary>
    Private Sub SetMasterAccount(ByVal pacname As String, ByVal pacid As Integer)

        Me.txt_account.Text = pacname
        Me.txt_account.Tag = pacid
        Using OptionGetter As New Options.GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
            With OptionGetter
                ' When the option is "1", the account box joins the tab order and focus starts in
                ' the grid. Otherwise the box leaves the tab order but still takes the initial
                ' focus.
                If .CO_PUR_MNU_EDIT = "1" Then
                    Me.txt_account.TabStop = True
                    Me.flx_entry.Select()
                Else
                    Me.txt_account.TabStop = False
                    Me.txt_account.Select()
                End If
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Places the account, voucher and help boxes side by side along the top, with the entry group
    ''' spanning the width below them. The buttons are placed right to left from the bottom-right
    ''' corner: close, save, print, refresh.
    ''' </summary>
    Private Sub AlignCtrls()
        Try
            Me.gp_account.Left = 5
            Me.gp_account.Top = 5
            Me.gp_voucher.Top = Me.gp_account.Top
            Me.gp_voucher.Left = Me.gp_account.Left + Me.gp_account.Width + 1
            Me.gp_help.Top = Me.gp_account.Top
            Me.gp_help.Left = Me.gp_voucher.Left + Me.gp_voucher.Width + 1
            Me.gp_help.Width = Me.Width - Me.gp_help.Left - 5
            Me.gp_entry.Left = Me.gp_account.Left
            Me.gp_entry.Top = Me.gp_account.Top + Me.gp_account.Height + 1
            Me.gp_entry.Width = Me.Width - Me.gp_entry.Left - 5
            Me.flx_entry.Left = 5
            Me.flx_entry.Width = Me.gp_entry.Width - Me.flx_entry.Left - 5
            Me.flx_ETotals.Left = Me.flx_entry.Left
            Me.flx_ETotals.Width = Me.flx_entry.Width
            Me.btn_close.Top = Me.Height - Me.btn_close.Height - 5
            Me.btn_close.Left = Me.Width - Me.btn_close.Width - 5
            Me.btn_save.Top = Me.btn_close.Top
            Me.btn_save.Left = Me.btn_close.Left - Me.btn_save.Width - 2
            Me.btn_print.Top = Me.btn_save.Top
            Me.btn_print.Left = Me.btn_save.Left - Me.btn_print.Width - 2
            Me.btn_refresh.Top = Me.btn_print.Top
            Me.btn_refresh.Left = Me.btn_print.Left - Me.btn_refresh.Width - 2
            ' The order matters here. The entry group's height depends on btn_close.Top, the
            ' grid's height depends on that height, and the totals grid sits directly under the
            ' grid's new bottom edge.
            Me.gp_entry.Height = Me.btn_close.Top - Me.gp_entry.Top - 2
            Me.flx_entry.Height = Me.gp_entry.Height - Me.flx_entry.Top - Me.flx_ETotals.Height - 5
            Me.flx_ETotals.Top = Me.flx_entry.Top + Me.flx_entry.Height + 1


            Me.pnl_ac_tip_1.Left = 4
            Me.pnl_ac_tip_1.Top = 23
            Me.pnl_ac_tip_1.Width = Me.gp_ac_tips.Width - Me.pnl_ac_tip_1.Left * 2

            ' Centers the picture by halving the space left over in the panel on each axis.
            Me.pic_ac_tip.Left = (Me.pnl_ac_tip_1.Width - Me.pic_ac_tip.Width) / 2
            Me.pic_ac_tip.Top = (Me.pnl_ac_tip_1.Height - Me.pic_ac_tip.Height) / 2

            ' The second tip panel is laid exactly over the first one, with the same left, top and
            ' width.
            Me.pnl_ac_tip_2.Left = Me.pnl_ac_tip_1.Left
            Me.pnl_ac_tip_2.Top = Me.pnl_ac_tip_1.Top
            Me.pnl_ac_tip_2.Width = Me.pnl_ac_tip_1.Width

        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrls")
        End Try
    End Sub


End Class
