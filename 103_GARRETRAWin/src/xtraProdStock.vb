' Carries product stock into the current company's books as opening entries, either as closing
' totals from the previous fiscal-year database or as entries that cancel current-year movement
' between the period start and a chosen date. The constructor opens the current-year connection,
' and xShow works out the previous-year database name before showing the dialog modally.
' Connecting opens a second, source connection and fills the filter lists from it. ImportStock
' reads grouped totals over that source connection and writes each row through the current-year
' connection, tagged with the menu type set in xShow.
Imports DevExpress.XtraEditors

Public Class xtraProdStock
    ''' <summary>
    ''' Source connection for the stock totals and filter lists. It is created by Connect and
    ''' cleared on disconnect. In transfer mode it is switched to the previous-year database;
    ''' otherwise it stays on the same database as _CONN.
    ''' </summary>
    Private _PRECONN As MySql.Data.MySqlClient.MySqlConnection
    ''' <summary>
    ''' Current-year connection, open for the form's whole life. It serves the period lookup, the
    ''' previous-year existence check, the delete, the subgroup updates and every save.
    ''' </summary>
    Private _CONN As MySql.Data.MySqlClient.MySqlConnection
    Private _Services As RaldaDor.Services.Fetch
    Private _COMN As GARRETRA.Common.comfunc
    Private _CTRLBIND As GARRETRA.Common.ControlBindings
    Private _COMPAYID As Integer

    ''' <summary>
    ''' Set to -100 in xShow. Each saved opening row is written with it, and the optional delete in
    ''' ImportStock matches on it.
    ''' </summary>
    Private _MENUTYPE As Integer
    Private _DATASAVE As GARRETRA.Common.DataSaver
    Private _VALIDATOR As GARRETRA.Validators.verify
    Private _USERID As Integer

    ''' <summary>
    ''' If the connection cannot be opened, the error is shown and CloseMe disposes the form before
    ''' the constructor returns.
    ''' </summary>
    Public Sub New(ByVal databasename As String)
        InitializeComponent()
        _Services = New RaldaDor.Services.Fetch(databasename)

        _VALIDATOR = New GARRETRA.Validators.verify
        _COMN = New GARRETRA.Common.comfunc
        _DATASAVE = New GARRETRA.Common.DataSaver
        _CTRLBIND = New GARRETRA.Common.ControlBindings

        _CONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)

        Try
            _CONN.Open()
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            CloseMe()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the company and user that every later query and list depends on. The date box is locked
    ''' until the mode changes. When the previous-year database is missing, the form opens in date
    ''' mode instead.
    ''' </summary>
    Public Sub xShow(ByVal parent As Form, ByVal CompanyID As Integer, ByVal userid As Integer)
        Dim flag As Boolean = False

        Me.Text = "Import Product Stock"

        _MENUTYPE = -100
        BTN_TRANFR.Enabled = False
        _COMPAYID = CompanyID
        _USERID = userid
        LBL_MSG.Text = ""

        ' In date mode this value becomes the upper bound of the bill-date range.
        TXT_DATE.EditValue = Now()

        LBL_DATE.Enabled = False
        TXT_DATE.Enabled = False

        flag = SetPreviousYear()

        If flag Then
            Me.ShowDialog(parent)
        Else
            ' Changing the index raises RB_GRP_SelectedIndexChanged, which enables the date
            ' controls and disables the previous-year box and product filter before the dialog
            ' appears.
            RB_GRP.SelectedIndex = 1
            Me.ShowDialog(parent)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the derived previous-year database exists on the server. It also
    ''' fills TXT_PREYEAR, which Connect reads again to build the same database name.
    ''' </summary>
    Private Function SetPreviousYear() As Boolean
        SetPreviousYear = False

        ' Replace strips every occurrence of the prefix, so what remains must begin with four
        ' digits.
        Dim conndb As String = _CONN.Database.Replace("garretra", "")
        Dim fy As Integer = 0

        Try

            ' Takes the first four characters as the starting year. For "garretra20192020" this
            ' gives 2019, so the box shows "2018-2019" and the database checked is
            ' "garretra20182019". Non-numeric text raises and is caught below.
            fy = Mid(conndb, 1, 4)

            TXT_PREYEAR.Text = CStr(fy - 1) & "-" & CStr(fy)

            ' The dash is removed so the name checked matches the one Connect builds.
            SetPreviousYear = _COMN.IsDatabaseExisted("garretra" + TXT_PREYEAR.Text.Replace("-", ""), _CONN)

            If Not SetPreviousYear Then
                DevExpress.XtraEditors.XtraMessageBox.Show("Previous year data doesn't exist.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            SetPreviousYear = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[SetPreviousYear]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' Any open source connection is closed and replaced, so repeated connects leave only one.
    ''' Returns the result of LoadMenus, so a failed list load also counts as a failed connect.
    ''' </summary>
    Private Function Connect() As Boolean
        Connect = False

        Dim databasename As String = "garretra" & TXT_PREYEAR.Text.Replace("-", "")

        Try
            If Not IsNothing(_PRECONN) Then
                If _PRECONN.State <> ConnectionState.Closed Then
                    _PRECONN.Close()
                    _PRECONN = Nothing
                End If
            End If

            _PRECONN = New MySql.Data.MySqlClient.MySqlConnection(_Services.GetConnectionString)

            ' Only transfer mode changes database. Date mode keeps the connection string's default
            ' database, so its query reads current-year bills.
            If RB_GRP.SelectedIndex = 0 Then
                _PRECONN.Open()
                _PRECONN.ChangeDatabase(databasename)
            Else
                _PRECONN.Open()
            End If

            Connect = LoadMenus()

        Catch ex As Exception
            Connect = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[Connect]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Fills the menu, product-group and product lists from the source connection, so the choices
    ''' match the database being read. ImportStock places their EditValue inside SQL IN lists.
    ''' </summary>
    Private Function LoadMenus() As Boolean
        LoadMenus = False

        Try

            _CTRLBIND.SetMenuCheckedCmbList(CMB_MENUS, _PRECONN, GARRETRA.Common.Enumerations.MENUTYPES.BILL_TRANS_WITH_OPENIG, _USERID, False, False)
            _CTRLBIND.SetItemSubGroupCheckedCombo(CMB_PRODUCTGRP, _PRECONN)
            _CTRLBIND.SetItemCheckedCmbList(CMB_PRODUCT, _PRECONN, "")

            LoadMenus = True

        Catch ex As Exception
            LoadMenus = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[LoadMenus]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function


    ''' <summary>
    ''' Runs on every close path, because both the Close button and a successful import raise
    ''' FormClosing. The connections are disposed in Finally, so they are released even when
    ''' disposing the form throws. Exceptions are swallowed.
    ''' </summary>
    Private Sub CloseMe()
        Try
            _Services = Nothing
            _COMN = Nothing
            _CTRLBIND = Nothing
            _VALIDATOR = Nothing
            _DATASAVE = Nothing
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If Not IsNothing(_PRECONN) Then _PRECONN.Dispose()
            If Not IsNothing(_CONN) Then _CONN.Dispose()
        End Try
    End Sub

    Private Sub xtraProdStock_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The button caption decides the action. A successful connect locks the mode choice so the
    ''' open connection keeps matching the selected mode. A failed connect leaves the caption as
    ''' "Connect". Disconnecting closes and clears the source connection and unlocks the mode
    ''' choice.
    ''' </summary>
    Private Sub BTN_CONCT_Click(sender As Object, e As EventArgs) Handles BTN_CONCT.Click
        If BTN_CONCT.Text.Trim.ToLower = "connect" Then
            If Connect() Then
                BTN_TRANFR.Enabled = True
                RB_GRP.Enabled = False
                BTN_CONCT.Text = "Disconnect"
            Else
                BTN_TRANFR.Enabled = False
                RB_GRP.Enabled = True
            End If
        Else
            If Not IsNothing(_PRECONN) Then
                If _PRECONN.State <> ConnectionState.Closed Then
                    _PRECONN.Close()
                End If
            End If

            _PRECONN = Nothing

            BTN_CONCT.Text = "Connect"
            BTN_TRANFR.Enabled = False
            RB_GRP.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when rows were found and every save succeeded. Answering No, or finding no
    ''' rows, returns False. The first failed save leaves the loop with False and no message here.
    ''' In every case Finally restores the buttons and cursor.
    ''' </summary>
    Private Function ImportStock() As Boolean
        ImportStock = False

        Dim qry As String = ""
        Dim dt As New DataTable
        Dim filter As String = ""
        Dim nextfiscaldate As Date = _VALIDATOR.GetCompanyPediodStart(_COMPAYID, _CONN, 0, "")
        ' Every opening row is dated the day before the period start. For example, a period
        ' starting 01/04/2020 gives 31/03/2020. fromdate keeps the start itself as the lower bound
        ' for date mode.
        Dim transferdate As String = DateAdd(DateInterval.Day, -1, nextfiscaldate).ToString("dd/MM/yyyy")
        Dim fromdate As String = nextfiscaldate.ToString("yyyy/MM/dd")
        ' The period lookup runs before the Try, so the handler below does not cover it.
        Dim todate As String = ""
        Dim baseqry As String = ""
        Dim subquery As String = ""

        Try
            PBAR.EditValue = 0
            ' Text that cannot be parsed as a date raises here and is reported by the handler
            ' below.
            todate = Date.Parse(TXT_DATE.Text).ToString("yyyy/MM/dd")

            If DevExpress.XtraEditors.XtraMessageBox.Show("Are you sure you want to import the product stock?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                Me.Cursor = Cursors.WaitCursor
                BTN_CONCT.Enabled = False
                BTN_TRANFR.Enabled = False

                TXT_PREYEAR.SelectAll()
                TXT_PREYEAR.Focus()

                ' Lets the wait cursor and disabled buttons repaint before the long run starts.
                Windows.Forms.Application.DoEvents()

                If CMB_MENUS.Text.Trim.Length > 0 Then
                    ' subquery feeds only the current-year query. That query applies the stock
                    ' and product group filters but not the product filter.
                    subquery &= "and (btrans.menu_type in (" & CMB_MENUS.EditValue & ")) "
                End If

                subquery &= "and (itemmaster.stock='1') "

                If CMB_PRODUCTGRP.Text.Trim.Length > 0 Then
                    subquery &= "and (itemmaster.subgrpid in (" & CMB_PRODUCTGRP.EditValue & ")) "
                End If

                ' Transfer-mode filter. It has no date range, so the totals cover everything
                ' recorded in the previous-year database for this company.
                baseqry = " (btrans.companyid = " & _COMPAYID & ") and (itemmaster.stock='1') "

                If CMB_MENUS.Text.Trim.Length > 0 Then
                    baseqry &= "and (btrans.menu_type in (" & CMB_MENUS.EditValue & ")) "
                End If

                If CMB_PRODUCTGRP.Text.Trim.Length > 0 Then
                    baseqry &= "and (itemmaster.subgrpid in (" & CMB_PRODUCTGRP.EditValue & ")) "
                End If

                If CMB_PRODUCT.Text.Trim.Length > 0 Then
                    baseqry &= "and (btrans.itemcode in (" & CMB_PRODUCT.EditValue & ")) "
                End If

                'Delete earlier added opening 
                If CHK_DEL.Checked Then
                    ' When checked, this removes earlier opening rows for this company and menu
                    ' type from the current year before the new rows are written, so a rerun does
                    ' not add on top of them.
                    qry = "delete from btrans where (btrans.billtransid=-1) and (btrans.menu_type=" & _MENUTYPE & ") and (btrans.companyid=" & _COMPAYID & "); commit;"
                    _COMN.ExecuteQry(qry, _CONN)
                End If

                If RB_GRP.SelectedIndex = 0 Then   'Transfer from previous year
                    'Query Will Give an Product List with Opning Stock 
                    If RGRP_STOCKON.SelectedIndex = 0 Then
                        ' Index 0 keeps items whose net pieces are nonzero; the other branch keeps
                        ' items whose net quantity is nonzero. An item with 0 pieces and 2.5
                        ' quantity survives only the second branch. The rate is the rounded plain
                        ' average over all matching rows.
                        qry = "select ifnull(itemmaster.itemname,btrans.desc1) as desc1,sum(btrans.ppcs)-sum(btrans.spcs) as pcs,sum(btrans.pqty)-sum(btrans.sqty) as qty,btrans.itemcode,btrans.itcode,ifnull(itemmaster.per,'P') as per,round(avg(btrans.rate)) as rate,itemmaster.subgrpid from btrans left join itemmaster on (btrans.itemcode=itemmaster.trnasid) left join subitemgrp on (itemmaster.subgrpid=subitemgrp.trnasid) where " & baseqry & "group by btrans.itemcode having (pcs<>0) order by desc1;"
                    Else
                        qry = "select ifnull(itemmaster.itemname,btrans.desc1) as desc1,sum(btrans.ppcs)-sum(btrans.spcs) as pcs,sum(btrans.pqty)-sum(btrans.sqty) as qty,btrans.itemcode,btrans.itcode,ifnull(itemmaster.per,'P') as per,round(avg(btrans.rate)) as rate,itemmaster.subgrpid from btrans left join itemmaster on (btrans.itemcode=itemmaster.trnasid) left join subitemgrp on (itemmaster.subgrpid=subitemgrp.trnasid) where " & baseqry & "group by btrans.itemcode having (qty<>0) order by desc1;"
                    End If
                Else
                    ' Both CASE branches yield the negated net (purchases minus sales). Bought 10
                    ' and sold 4 gives -6, and sold 5 and bought 2 gives 3, so the opening cancels
                    ' the movement up to the date. The HAVING test drops a row only when both pcs
                    ' and qty are zero.
                    qry = "select ifnull(itemmaster.itemname,btrans.desc1) as desc1,case when sum(btrans.ppcs)-sum(btrans.spcs)>0 then (sum(btrans.ppcs)-sum(btrans.spcs))*-1 else abs(sum(btrans.ppcs)-sum(btrans.spcs)) end as pcs,case when sum(btrans.pqty)-sum(btrans.sqty)>0 then (sum(btrans.pqty)-sum(btrans.sqty))*-1 else abs(sum(btrans.pqty)-sum(btrans.sqty)) end as qty,btrans.itemcode,btrans.itcode,ifnull(itemmaster.per,'P') as per, round(avg(btrans.rate)) as rate,itemmaster.subgrpid from btrans left join billmaster on (billmaster.trnasid=btrans.billtransid) left join itemmaster on (btrans.itemcode=itemmaster.trnasid) where (billmaster.billdate between '" & fromdate & "' and '" & todate & "') and (btrans.companyid=" & _COMPAYID & ") " & subquery & "group by btrans.itemcode having (pcs<>0 or qty<>0) order by desc1;"
                End If

                ' Both queries run on the source connection, so which database is read depends on
                ' the mode chosen at connect time.
                dt = _COMN.GetData(qry, _PRECONN, False)

                If dt.Rows.Count > 0 Then
                    ' The bar advances one step per row, so its maximum equals the row count.
                    PBAR.Properties.Maximum = dt.Rows.Count

                    For Each dr As DataRow In dt.Rows
                        ' A row with no itemmaster match has DBNull subgrpid, so its group update
                        ' is skipped.
                        If Not IsDBNull(dr("subgrpid")) Then UpdateProductSubGroup(CInt(dr("subgrpid")), CInt(dr("itemcode")))
                        ' CInt rounds a fractional pieces total, while quantity stays Double.
                        ' Every row is saved on the current-year connection with the shared
                        ' transfer date.
                        If Not _DATASAVE.SaveProductOpening(CStr(dr("desc1")), CStr(dr("per")), CInt(dr("pcs")), CDbl(dr("qty")), CDbl(dr("rate")), _COMPAYID, CStr(dr("itcode")), CInt(dr("itemcode")), transferdate, _MENUTYPE, _CONN, False) Then Exit Function
                        PBAR.EditValue += 1
                        Windows.Forms.Application.DoEvents()
                    Next

                    ImportStock = True
                Else
                    DevExpress.XtraEditors.XtraMessageBox.Show("There is no stock to transfer.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Catch ex As Exception
            ImportStock = False
            DevExpress.XtraEditors.XtraMessageBox.Show("[ImportStock]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Re-enables both buttons even after No or an error, so the transfer can be retried
            ' without reconnecting.
            dt.Dispose()
            BTN_CONCT.Enabled = True
            BTN_TRANFR.Enabled = True
            Me.Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Copies the source subgroup onto the current-year item, updating only when the value differs.
    ''' Errors are shown but do not stop the import loop.
    ''' </summary>
    Private Sub UpdateProductSubGroup(ByVal subgrpid As Integer, ByVal itemid As Integer)
        Dim qry As String = ""
        Try
            qry = "update itemmaster set subgrpid=" & subgrpid & " where (trnasid=" & itemid & ") and (subgrpid<>" & subgrpid & "); commit;"
            _COMN.ExecuteQry(qry, _CONN)
        Catch ex As Exception
            DevExpress.XtraEditors.XtraMessageBox.Show("[UpdateProductSubGroup]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' On success the form closes, and FormClosing runs CloseMe to release both connections.
    ''' </summary>
    Private Sub BTN_TRANFR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_TRANFR.Click
        If ImportStock() Then
            DevExpress.XtraEditors.XtraMessageBox.Show("Stock imported.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Index 0 is the previous-year transfer: the year box and product filter are enabled and the
    ''' date is locked. Any other index enables the date and disables the product filter, which the
    ''' date-mode query does not use.
    ''' </summary>
    Private Sub RB_GRP_SelectedIndexChanged(sender As Object, e As EventArgs) Handles RB_GRP.SelectedIndexChanged
        Select Case RB_GRP.SelectedIndex
            Case 0
                TXT_PREYEAR.Enabled = True
                LabelControl1.Enabled = True
                LBL_DATE.Enabled = False
                TXT_DATE.Enabled = False
                LabelControl3.Enabled = True
                CMB_PRODUCT.Enabled = True
            Case Else
                TXT_PREYEAR.Enabled = False
                LabelControl1.Enabled = False
                LBL_DATE.Enabled = True
                TXT_DATE.Enabled = True
                LabelControl3.Enabled = False
                CMB_PRODUCT.Enabled = False
        End Select
    End Sub
End Class
