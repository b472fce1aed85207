' Runs the sale return entry form, which posts accounts only. The constructor stores the company,
' year, user and template ids and opens the MySQL connection. ShowMeNow must come next: it sets
' the master account, applies the template and loads the BTRANS column list into
' DTBLE_BTRANS_SCHEMA, and it closes the form if either step fails. The schema helpers read that
' table so GetValue can turn a grid cell into a SQL literal that suits its column's type and
' length. AlignCtrls places the groups, grids and buttons from the form's current size.
Imports GARRETRA.Validators
Imports RaldaDor
Imports MySql.Data.MySqlClient
Imports ExpressionEv
Imports C1.Win.C1FlexGrid

Partial Public Class msretrnform
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reports the error and does not rethrow it, so each caller goes on with its default return
    ''' value (False, 0 or "").
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        Windows.Forms.MessageBox.Show("An exception was encountered." & vbCrLf &
                                       "Please contact the Software Vendor to inform about this exception." & vbCrLf &
                                       "Sorry for the inconvenience." & vbCrLf & vbCrLf &
                                       "Exception Description: [ " & ErrGeneratedIN & " ]" & vbCrLf & ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End Sub
#Region "Declarations"
#End Region
#Region "Window"
    Public Sub New(ByVal databaseName As String, ByVal coid As Integer, ByVal acyear As String, ByVal userid As Integer, ByVal eptid As Integer)
        InitializeComponent()
        MENU_TYPE = 0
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
        validator = New verify
        EvaluatEv = New ExpressionEv.ComputeExpressions
        ' Services has to exist before CONN, because the connection string comes from it. The
        ' connection is opened here and later calls such as SetMasterAccount and GetSchema use it.
        Services = New RaldaDor.Services.Fetch(databaseName)
        CONN = New MySqlConnection(Services.GetConnectionString())
        CONN.Open()
    End Sub
    Public Sub ShowMeNow(ByVal parent As System.Windows.Forms.Form, ByVal menutype As Integer, ByVal menuname As String, ByVal menuacname As String, ByVal menuacid As Integer, Optional ByVal pvhno As Integer = 0)

        ' The parent is set before Me.Show, so the form opens as an MDI child.
        MdiParent = parent

        MENU_TYPE = menutype
        probar.Visible = False
        lbl_pro_msg.Text = ""
        SetMasterAccount(menuacname, menuacid)
        flx_entry.Select()

        ShowACTips(False, 0, 0, 0)

        ' Each setup step is gated on the one before it. If the template or schema step fails,
        ' CloseMe runs and the form is never shown.
        If (SetEPTemplate(EPT_ID)) Then
            If (GetSchema()) Then
                ' A pvhno of 0 means a new voucher. Any other value, negative ones included, opens
                ' edit mode and tries to load that voucher.
                If pvhno = 0 Then
                    LOADED_FRM_LEDGER = False
                    Me.Text = "New Sale Retrun [Accounts Only]" & " of " & menuname
                Else
                    LOADED_FRM_LEDGER = True
                    Me.Text = "Edit Sale Retrun [Accounts Only]" & " of " & menuname
                    If LoadVoucher(pvhno) Then
                        flx_entry.Select()
                    Else
                        MessageBox.Show("Voucher does not exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        CloseMe()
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
    Private Function GetSchema() As Boolean
        Dim RetunValue As Boolean = False
        Dim StrQueryStr As String = ""
        Try
            Cursor = Cursors.WaitCursor
            ' Reset clears the old rows and columns, and the query result then replaces the table
            ' completely.
            DTBLE_BTRANS_SCHEMA.Reset()
            ' The MySQL result has one row per column, and its Field and Type columns are the ones
            ' the lookup methods below filter on. If no rows come back, the method returns False.
            StrQueryStr = "SHOW FULL COLUMNS FROM BTRANS;"
            DTBLE_BTRANS_SCHEMA = Services.ExecuteQuery(StrQueryStr, CONN).Tables(0)
            If DTBLE_BTRANS_SCHEMA.Rows.Count > 0 Then
                RetunValue = True
            End If
        Catch ex As Exception
            RetunValue = False
            Exceptions(ex.Message, "GetSchema")
        Finally
            Cursor = Cursors.Default
        End Try
        Return RetunValue
    End Function
    ''' <summary>
    ''' Returns True only when BTRANS has a column with this exact name. No match, or an error,
    ''' gives False.
    ''' </summary>
    Private Function CheckField(ByVal colname As String) As Boolean
        Dim RetunValue As Boolean = False
        Dim Results() As DataRow
        Try
            Results = DTBLE_BTRANS_SCHEMA.Select("FIELD='" & colname & "'")
            If Results.Length > 0 Then
                RetunValue = True
            End If
        Catch ex As Exception
            RetunValue = False
            Exceptions(ex.Message, "CheckField")
        Finally
            Results = Nothing
        End Try
        Return RetunValue
    End Function
    Private Function GetFieldSize(ByVal colname As String) As Integer
        Dim RetunValue As Integer = 0
        Dim Results() As DataRow
        Try
            Results = DTBLE_BTRANS_SCHEMA.Select("FIELD='" & colname & "'")
            If Results.Length > 0 Then
                ' Takes the number inside the parentheses, so "varchar(50)" gives 50. A type
                ' without parentheses returns 0.
                If Results(0)("TYPE").ToString().Contains("(") Then
                    RetunValue = CInt(Results(0)("TYPE").ToString().Split("("c)(1).Split(")"c)(0))
                End If
            End If
        Catch ex As Exception
            RetunValue = 0
            Exceptions(ex.Message, "GetFieldSize")
        Finally
            Results = Nothing
        End Try
        Return RetunValue
    End Function
    Private Function GetFieldType(ByVal colname As String) As String
        Dim RetunValue As String = ""
        Dim Results() As DataRow
        Try
            Results = DTBLE_BTRANS_SCHEMA.Select("FIELD='" & colname & "'")
            If Results.Length > 0 Then
                ' Keeps only the part before "(", so "varchar(50)" gives "varchar", and "int(11)
                ' unsigned" gives "int".
                RetunValue = Results(0)("TYPE").ToString().Split("("c)(0)
            End If
        Catch ex As Exception
            RetunValue = ""
            Exceptions(ex.Message, "GetFieldSize")
        Finally
            Results = Nothing
        End Try
        Return RetunValue
    End Function
    Private Function GetValue(ByVal mRow As Integer, ByVal colname As String) As String
        Dim RetunValue As String = ""
        Try
            With flx_entry
                ' Only the first three letters decide the case. "INT" and "DOU" give bare numbers,
                ' but "TINYINT", "BIGINT" and "DECIMAL" fall through to the quoted text branch.
                ' "DATETIME" matches "DAT", so it is written with its date only.
                Select Case Mid(GetFieldType(colname).ToUpper, 1, 3)
                    Case "INT", "DOU"
                        ' Val reads leading digits and gives 0 for text that is not a number:
                        ' "12.5kg" becomes "12.5", and "abc" becomes "0".
                        RetunValue = CStr(Val(.GetDataDisplay(mRow, colname)))
                    Case "DAT"
                        ' If the cell cannot be parsed as a date, the exception is caught below
                        ' and an empty string is returned.
                        RetunValue = "'" & Date.Parse(.GetDataDisplay(mRow, colname)).ToString("yyyy/MM/dd") & "'"
                    Case Else
                        ' Text is cut to the column's length and apostrophes become backticks so
                        ' the quoted literal is not ended early. Backslashes are doubled. A size
                        ' of 0 leaves the text uncut.
                        Dim fieldSize As Integer = GetFieldSize(colname)
                        Dim fieldText As String = .GetDataDisplay(mRow, colname)
                        RetunValue = "'" & If(fieldSize > 0, Mid(fieldText, 1, fieldSize), fieldText).Replace("\", "\\").Replace("'", "`") & "'"
                End Select
            End With
        Catch ex As Exception
            Exceptions(ex.Message, "GetValue")
        End Try
        Return RetunValue
    End Function
#End Region
#Region "Window Controls"
    Private Sub SetMasterAccount(ByVal pacname As String, ByVal pacid As Integer)
        txt_account.Text = pacname
        txt_account.Tag = pacid
        ' The TabStop of the account box depends on the "defaultsas" option. It is on only when
        ' CO_PUR_MNU_EDIT is "1", so otherwise Tab skips the box. Using disposes the option
        ' reader.
        Using instance As New GARRETRA.Options.GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")
            If (instance.CO_PUR_MNU_EDIT = "1") Then
                txt_account.TabStop = True
            Else
                txt_account.TabStop = False
            End If
        End Using
    End Sub
    ''' <summary>
    ''' Places controls 5 px from the form edges, with 1 px gaps between groups. For example, with
    ''' gp_account.Width = 300, gp_voucher.Left = 5 + 300 + 1 = 306, and gp_help then fills the
    ''' width left over.
    ''' </summary>
    Private Sub AlignCtrls()
        Try
            gp_account.Left = 5
            gp_account.Top = 5

            gp_voucher.Top = gp_account.Top
            gp_voucher.Left = gp_account.Left + gp_account.Width + 1

            gp_help.Top = gp_account.Top
            gp_help.Left = gp_voucher.Left + gp_voucher.Width + 1
            gp_help.Width = Me.Width - gp_help.Left - 5

            gp_entry.Left = gp_account.Left
            gp_entry.Top = gp_account.Top + gp_account.Height + 1
            gp_entry.Width = Me.Width - gp_entry.Left - 5

            flx_entry.Left = 5
            flx_entry.Width = gp_entry.Width - flx_entry.Left - 5

            flx_ETotals.Left = flx_entry.Left
            flx_ETotals.Width = flx_entry.Width


            ' The buttons line up from right to left, 2 px apart: close, then save, print and
            ' refresh.
            btn_close.Top = Me.Height - btn_close.Height - 5
            btn_close.Left = Me.Width - btn_close.Width - 5

            btn_save.Top = btn_close.Top
            btn_save.Left = btn_close.Left - btn_save.Width - 2

            btn_print.Top = btn_save.Top
            btn_print.Left = btn_save.Left - btn_print.Width - 2

            btn_refresh.Top = btn_print.Top
            btn_refresh.Left = btn_print.Left - btn_refresh.Width - 2

            ' Order matters here. btn_close.Top must be set before gp_entry's height is taken from
            ' it. The entry grid's height comes from gp_entry next, and only then can flx_ETotals
            ' sit directly under it.
            gp_entry.Height = btn_close.Top - gp_entry.Top - 2
            flx_entry.Height = gp_entry.Height - flx_entry.Top - flx_ETotals.Height - 5
            flx_ETotals.Top = flx_entry.Top + flx_entry.Height + 1

            pnl_ac_tip_1.Left = 4
            pnl_ac_tip_1.Top = 23
            pnl_ac_tip_1.Width = gp_ac_tips.Width - (pnl_ac_tip_1.Left * 2)
            ' Centres the picture inside the first tip panel. pnl_ac_tip_2 takes the same position
            ' and width, so the two panels overlap.
            pic_ac_tip.Left = CInt((pnl_ac_tip_1.Width - pic_ac_tip.Width) / 2)
            pic_ac_tip.Top = CInt((pnl_ac_tip_1.Height - pic_ac_tip.Height) / 2)

            pnl_ac_tip_2.Left = pnl_ac_tip_1.Left
            pnl_ac_tip_2.Top = pnl_ac_tip_1.Top
            pnl_ac_tip_2.Width = pnl_ac_tip_1.Width


        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrls")
        End Try
    End Sub
#End Region

#Region "WindowStructureCode (Please do not modify using designer. If created then recode this part."

#End Region
End Class
