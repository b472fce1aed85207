' Backs the product master form: it opens a MySQL connection for the named database, fills the
' form's lookup lists and grid, and releases everything when the form closes. The constructor must
' run first, because every loader reads mysql_conn, comon_fuctn, ctrl_bind and services. ShowGUI
' then stores the company and year, runs SetCtrls, and only shows the form if SetCtrls succeeds.
' SetCtrls reads the company state code and the manage_uniq_product option, and these decide
' whether the cess list is loaded and which of the name and code boxes comes first. GetGSTCessID
' and GetKeralaFloodCessID turn the chosen combo text back into an addless_master trnasid.
Imports GARRETRA.Common
Imports GARRETRA.Options
Imports RaldaDor.Services
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms

Partial Public Class xtraProductMst
    Inherits DevExpress.XtraEditors.XtraForm


    Public Sub New(ByVal databasename As String)
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        manage_uniq_product = 1
        comon_fuctn = New comfunc
        ctrl_bind = New ControlBindings
        services = New Fetch(databasename)
        mysql_conn = New MySqlConnection(services.GetConnectionString)

        ' If the connection cannot be opened, the error is shown and CloseMe disposes the form
        ' while the constructor is still running.
        Try
            mysql_conn.Open()
        Catch ex As System.Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            CloseMe()
        End Try

    End Sub

    Public Sub ShowGUI(ByVal parent As Form, ByVal companyid As Integer, ByVal acyear As String)

        Me.Text = "Product Master"
        ' company_id and ac_year must be set before SetCtrls, which passes both to the state-code
        ' lookup and to GetOption.
        company_id = companyid
        ac_year = acyear

        If SetCtrls() Then

            Me.Show(parent)

            ' The focused box matches the layout SetCtrls chose: when manage_uniq_product is 0 the
            ' code box has been moved into the first position, so it gets focus.
            If manage_uniq_product = 1 Then
                TXT_PRODCT.SelectAll()
                TXT_PRODCT.Focus()
            Else
                TXT_CODE.SelectAll()
                TXT_CODE.Focus()
            End If
        Else
            CloseMe()
        End If


    End Sub

    ''' <summary>
    ''' Runs from FormClosing as well as from failed setup. The helpers are dropped and the form is
    ''' disposed, and any exception from that is swallowed so the Finally still runs.
    ''' </summary>
    Private Sub CloseMe()
        Try
            app_options = Nothing

            comon_fuctn = Nothing
            ctrl_bind = Nothing
            services = Nothing

            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            If Not IsNothing(mysql_conn) Then
                ' The connection is closed only while it is not already Closed, so a second pass
                ' through CloseMe leaves it alone.
                If mysql_conn.State <> ConnectionState.Closed Then
                    mysql_conn.Close()
                    mysql_conn.Dispose()
                End If
            End If
        End Try

    End Sub

    Private Sub xtraProductMst_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Function SetCtrls() As Boolean

        SetCtrls = False
        Dim total_width As Integer = 0

        ' The positions and tab indexes of both boxes are captured before anything moves, so the
        ' swap below can exchange them. The CType to Size and back builds a new Point from the old
        ' location.
        Dim lbl_code_new_pos As Point = New Point(CType(LBL_NAME.Location, Size))
        Dim txt_code_new_pos As Point = New Point(CType(TXT_PRODCT.Location, Size))

        Dim lbl_prod_new_pos As Point = New Point(CType(LBL_CODE.Location, Size))
        Dim txt_prod_new_pos As Point = New Point(CType(TXT_CODE.Location, Size))

        Dim txt_code_tab_index As Integer = TXT_PRODCT.TabIndex
        Dim txt_prod_tab_index As Integer = TXT_CODE.TabIndex

        Try
            ' Val turns the returned code into a number, and text that does not start with digits
            ' gives 0. As a result, only a code of 32 enables the cess combo below.
            state_code = Val(comon_fuctn.GetStateCode(company_id, comfunc.STATECODEENUM.COMPANY, mysql_conn))
            app_options = New GetOption(company_id, ac_year, mysql_conn, "defaultsas")
            ' Val of the option text drives the layout: "1" keeps the designer order, while an
            ' empty or "0" value gives 0 and triggers the swap at the end.
            manage_uniq_product = Val(app_options.CO_VALIDTE_QCD)
            image_path = My.Application.Info.DirectoryPath & "\images\items\"

            TAB_CTRL.ShowTabHeader = DevExpress.Utils.DefaultBoolean.False
            HLINK_REFRESH.Text = "0 Item | Refresh [F5]"

            block_text_change_loading = False

            edit_mode = False
            BTN_DEL.Enabled = False
            PBAR.EditValue = 0
            TXT_PRODCT.Tag = 0
            PIC_ITEM.Tag = ""

            ' Each Load routine catches and reports its own errors, so a failed list leaves that
            ' combo empty but SetCtrls still returns True.
            ctrl_bind.SetCompanyCmbList(CMB_COMPNY, mysql_conn, company_id, "")

            ctrl_bind.SetItemSubGroupCombo(CMB_GROUP, mysql_conn)

            LoadGStSlabs()

            LoadGSTCessAddLess()

            LoadUnits()

            LoadSubProducts()

            If state_code = 32 Then  '32 - kerala
                LBL_KFC.Enabled = True
                CMB_KFC.Enabled = True
                ' The CMB_KFC list is filled only in this branch, so in any other state the combo
                ' stays disabled and empty.
                LoadKFCAddLess()
            Else
                LBL_KFC.Enabled = False
                CMB_KFC.Enabled = False
            End If

            With flxcol
                .prodct = 0
                .id = 1
                .pro_name = 2
                .pro_code = 3
            End With

            With FLX_ITEMS
                .Rows.Count = 0
                .Rows.Fixed = 0
                .Cols.Count = 4
                .Cols.Fixed = 0

                ' Only the prodct column is visible, and the other three hold the id, name and
                ' code hidden beside each row.
                .Cols(flxcol.prodct).StyleNew.ImageAlign = ImageAlignEnum.LeftCenter
                .Cols(flxcol.prodct).Width = 10
                .Cols(flxcol.id).Visible = False
                .Cols(flxcol.pro_name).Visible = False
                .Cols(flxcol.pro_code).Visible = False

                ' The loop sums the visible columns other than prodct, and with the current setup
                ' that sum is 0. For example, a grid 300 pixels wide gives prodct 300 - 0 - 20 =
                ' 280, which replaces the width of 10 set above.
                For k As Integer = 0 To .Cols.Count - 1
                    If .Cols(k).Visible = True Then
                        If k <> flxcol.prodct Then total_width += .Cols(k).Width
                    End If
                Next

                .Cols(flxcol.prodct).Width = .Width - total_width - 20
            End With

            ' The swap gives TXT_CODE and LBL_CODE the position and tab index that TXT_PRODCT and
            ' LBL_NAME had, and gives those two the positions of the code controls.
            If manage_uniq_product = 0 Then
                LBL_CODE.Location = lbl_code_new_pos
                TXT_CODE.Location = txt_code_new_pos
                TXT_CODE.TabIndex = txt_code_tab_index  'set tab index
                LBL_NAME.Location = lbl_prod_new_pos
                TXT_PRODCT.Location = txt_prod_new_pos
                TXT_PRODCT.TabIndex = txt_prod_tab_index  'set tab index
            End If

            SetCtrls = True

        Catch ex As System.Exception
            SetCtrls = False
            XtraMessageBox.Show("[SetCtrls]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        End Try

    End Function

    Private Sub LoadGStSlabs()

        Dim sql_Stmt As String = ""
        Dim dtble As New DataTable

        Try

            ' Slabs are listed in trnasid order, not alphabetically.
            sql_Stmt = "select slab from gstslbmst order by trnasid;"

            dtble = comon_fuctn.GetData(sql_Stmt, mysql_conn, False)

            With CMB_GST_SLB
                .Properties.BeginUpdate()
                .Properties.Items.Clear()

                ' The blank first item lets the user leave the slab unset.
                .Properties.Items.Add("")

                For Each drow As DataRow In dtble.Rows
                    .Properties.Items.Add(drow("slab"))
                Next

                .Properties.EndUpdate()
            End With


        Catch ex As System.Exception
            XtraMessageBox.Show("[LoadGStSlabs]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dtble) Then dtble.Dispose()
        End Try

    End Sub

    Private Sub LoadGSTCessAddLess()

        Dim sql_Stmt As String = ""
        Dim dtble As New DataTable

        Try

            sql_Stmt = "select aldescptn from addless_master where (albehavior='GCESS') order by aldescptn;"

            ' This reads the first table of the result set. Only rows whose albehavior is GCESS
            ' are listed, which is the same filter GetGSTCessID uses to map the text back.
            dtble = services.ExecuteQuery(sql_Stmt, mysql_conn).Tables(0)

            With CMB_GST_CES
                .Properties.BeginUpdate()
                .Properties.Items.Clear()

                ' The blank entry is the value GetGSTCessID treats as no cess and maps to 0.
                .Properties.Items.Add("")

                For Each drow As DataRow In dtble.Rows
                    .Properties.Items.Add(drow("aldescptn"))
                Next

                .Properties.EndUpdate()
            End With


        Catch ex As System.Exception
            XtraMessageBox.Show("[LoadGSTCessAddLess]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dtble) Then dtble.Dispose()
        End Try

    End Sub


    Private Sub LoadKFCAddLess()

        Dim sql_Stmt As String = ""
        Dim dtble As New DataTable

        Try
            ' The KFCES filter must stay in step with GetKeralaFloodCessID, which looks the chosen
            ' description up under the same albehavior.
            sql_Stmt = "select aldescptn from addless_master where (albehavior='KFCES') order by aldescptn;"

            dtble = services.ExecuteQuery(sql_Stmt, mysql_conn).Tables(0)

            With CMB_KFC
                .Properties.BeginUpdate()
                .Properties.Items.Clear()

                .Properties.Items.Add("")

                For Each drow As DataRow In dtble.Rows
                    .Properties.Items.Add(drow("aldescptn"))
                Next

                .Properties.EndUpdate()
            End With


        Catch ex As System.Exception
            XtraMessageBox.Show("[LoadKFCAddLess]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dtble) Then dtble.Dispose()
        End Try

    End Sub


    Private Sub LoadUnits()
        Dim sql_Stmt As String = ""
        Dim dtble As New DataTable

        Try
            sql_Stmt = "select * from unitmst order by unit;"

            dtble = comon_fuctn.GetData(sql_Stmt, mysql_conn, False)

            With CMB_UNIT
                .Properties.Items.Clear()
                .Properties.BeginUpdate()

                ' When unitmst has rows, each unit is listed and PCS is put in the text. Otherwise
                ' a fixed list of PCS, MTS and KGS is added and index 0 (PCS) is selected.
                If dtble.Rows.Count > 0 Then
                    For Each drow As DataRow In dtble.Rows
                        .Properties.Items.Add(drow("unit"))
                    Next
                    ' The text is set to PCS even when unitmst contains no PCS entry.
                    CMB_UNIT.Text = "PCS"
                Else
                    CMB_UNIT.Properties.Items.Add("PCS")
                    CMB_UNIT.Properties.Items.Add("MTS")
                    CMB_UNIT.Properties.Items.Add("KGS")
                    .SelectedIndex = 0

                End If
                .Properties.EndUpdate()
            End With

        Catch ex As System.Exception
            XtraMessageBox.Show("[LoadUnits]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dtble) Then dtble.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 when the combo is blank, when no row matches, or when the query fails. The match
    ''' uses the description and the GCESS albehavior, and only the first returned row is read.
    ''' </summary>
    Private Function GetGSTCessID() As Integer
        Dim ret_val As Integer = 0
        Dim search_itm As String = CMB_GST_CES.Text
        Dim sql_Stmt As String = ""
        Dim dtble As New DataTable

        Try
            If search_itm.Trim.Length > 0 Then

                sql_Stmt = "select trnasid from addless_master where (aldescptn=@aldescptn) and (albehavior='GCESS');"

                ' The description is passed as a parameter, so quotes in combo text cannot break
                ' the query.
                Using cmd As New MySqlCommand(sql_Stmt, mysql_conn)
                    cmd.Parameters.AddWithValue("@aldescptn", search_itm)
                    Using adptr As New MySqlDataAdapter(cmd)
                        adptr.Fill(dtble)
                    End Using
                End Using

                ' trnasid is converted to Integer implicitly. A DBNull value would throw, which is
                ' caught below, and the function then returns 0.
                If dtble.Rows.Count > 0 Then ret_val = dtble.Rows(0)("trnasid")

            End If

        Catch ex As Exception
            XtraMessageBox.Show("[GetGSTCessID]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dtble) Then dtble.Dispose()
        End Try

        GetGSTCessID = ret_val

    End Function

    ''' <summary>
    ''' Works the same way as GetGSTCessID, but uses CMB_KFC and the KFCES albehavior. It returns 0
    ''' when the text is blank, when no row matches, or when the query fails.
    ''' </summary>
    Private Function GetKeralaFloodCessID() As Integer
        Dim ret_val As Integer = 0
        Dim search_itm As String = CMB_KFC.Text
        Dim sql_Stmt As String = ""
        Dim dtble As New DataTable

        Try
            If search_itm.Trim.Length > 0 Then

                sql_Stmt = "select trnasid from addless_master where (aldescptn=@aldescptn) and (albehavior='KFCES');"

                Using cmd As New MySqlCommand(sql_Stmt, mysql_conn)
                    cmd.Parameters.AddWithValue("@aldescptn", search_itm)
                    Using adptr As New MySqlDataAdapter(cmd)
                        adptr.Fill(dtble)
                    End Using
                End Using

                ' Only the first matching row is used, so when descriptions are duplicated under
                ' KFCES, whichever row the database returns first wins.
                If dtble.Rows.Count > 0 Then ret_val = dtble.Rows(0)("trnasid")

            End If

        Catch ex As Exception
            XtraMessageBox.Show("[GetKeralaFloodCessID]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
        Finally
            If Not IsNothing(dtble) Then dtble.Dispose()
        End Try

        GetKeralaFloodCessID = ret_val

    End Function

End Class
