' Sets up and runs a modal designer window for report templates, optionally preloading an existing
' template before it is shown. ShowMeNow applies fixed control defaults, then runs layout,
' design-pad setup, report-type loading and default settings in that order, stopping at the first
' step that returns False. If the caller passes a report type id and name, it preloads that
' template. The close handler releases the services object and the shared connection. Ctrl+Q
' closes the form and Ctrl+Delete removes the loaded template's master and child rows.
Imports MySql.Data.MySqlClient
Imports MIVOTOR.Language
Imports MIVOTOR.files
Imports MIVOTOR.Code
Imports System.Drawing.Text

Partial Public Class Designer
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' aRepCall is read by position: element 0 holds a report type id and element 1 holds a report
    ''' name. An empty element 0 opens a blank designer.
    ''' </summary>
    Public Sub ShowMeNow(ByVal ParentFrm As System.Windows.Forms.Form, ByVal UserID As Integer, aRepCall As Array)
        _UserID = UserID
        Me.Text = "Report Template [RPT] Designer"

        btnLetter.Enabled = False
        CType(txtHeight, TextBox).Text = 65
        CType(txtGroupChar, TextBox).Text = 135

        chk_PrintLineGrp1.Checked = True
        rb_SMALLGrp1.Checked = False
        rb_BIGGrp1.Checked = False
        rb_NORMALGrp1.Checked = True

        rb_SMALLGrp2.Checked = False
        rb_BIGGrp2.Checked = False
        rb_NORMALGrp2.Checked = True

        btn_Delete.Visible = False

        ' Resets the shared table to exactly two string columns, one for the letter header text
        ' and one for the footer text.
        dTable.Columns.Clear()
        dTable.Columns.Add("LetterHeader", Type.GetType("System.String"))
        dTable.Columns.Add("LetterFooter", Type.GetType("System.String"))

        ' Each setup step catches its own exceptions and reports failure as False. A failure shows
        ' a message, runs the close handler directly to release services and the connection,
        ' closes the form and returns without showing it. The later steps expect the layout from
        ' AlignControls to be in place.
        If AlignControls() = False Then
            MessageBox.Show("Could not align controls. Loading failed.",
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Designer_FormClosed(Nothing, Nothing)
            Me.Close()
            Exit Sub
        End If

        If InitializeGrd() = False Then
            MessageBox.Show("Could not initialize Design Pad. Loading failed.",
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Designer_FormClosed(Nothing, Nothing)
            Me.Close()
            Exit Sub
        End If

        If LoadReportTypes() = False Then
            MessageBox.Show("Could not load Report Types. Loading failed.",
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Designer_FormClosed(Nothing, Nothing)
            Me.Close()
            Exit Sub
        End If

        If CommonSettings() = False Then
            MessageBox.Show("Could not set default values. Loading failed.",
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Designer_FormClosed(Nothing, Nothing)
            Me.Close()
            Exit Sub
        End If

        ShowProcess(False)
        btn_Load.Enabled = False

        ' Preloads an existing template. Rows(0) requires the type id to match at least one row in
        ' the query table, otherwise indexing throws. The name list must be loaded for the type
        ' before LoadReport is called with the name.
        If aRepCall(0) <> "" Then
            cmb_Rep_Type.Text = Services.ExecuteQuery("select a.`Q_DESC` from " & Services.GetDBPrefix & "defaultsas.sqlq a where a.rep_id = '" & MySqlHelper.EscapeString(aRepCall(0).ToString) & "'").Tables(0).Rows(0).Item(0)
            cmb_Rep_Type.Tag = aRepCall(0)
            cmb_Rep_Names.Text = aRepCall(1)
            cmb_Rep_Names.Tag = Services.ExecuteQuery("select trnasid from " & Services.GetDBPrefix & "defaultsas.repdsg_master where rep_name = '" & MySqlHelper.EscapeString("" & aRepCall(1)) & "'")

            LoadReportNames(aRepCall(0))
            LoadReport(aRepCall(1))
        End If

        ' The form is shown modally with ParentFrm as owner, so ShowMeNow returns only after the
        ' designer is closed.
        Me.ShowDialog(ParentFrm)
    End Sub

    ''' <summary>
    ''' Also called directly with Nothing arguments from the failure paths in ShowMeNow. Errors from
    ''' disposal are swallowed, so the Finally block still closes the connection whenever it is
    ''' open.
    ''' </summary>
    Private Sub Designer_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            '=====close conn======
            If conn.State = ConnectionState.Open Then conn.Close()
        End Try
    End Sub

    Private Sub Designer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' And is evaluated here as a Boolean conjunction: the Ctrl key must be held together with
        ' Q or Delete.
        If e.Control And e.KeyCode = Keys.Q Then
            Me.Close()
        End If

        If e.Control And e.KeyCode = Keys.Delete Then
            ' A Tag value greater than zero means a saved template is loaded. Zero or a
            ' non-numeric tag falls through to the warning.
            If Val(cmb_Rep_Names.Tag) > 0 Then
                If MessageBox.Show("Are you sure you want to delete this Report Template?", My.Application.Info.Title, MessageBoxButtons.YesNo,
                                   MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then

                    ' The master row is deleted first. Child rows for the same id are deleted only
                    ' if that succeeds, and the success message and close follow only when both
                    ' deletes return True.
                    If Services.ExecuteQuery("DELETE FROM repdsg_master WHERE TrnasID=" & Val(cmb_Rep_Names.Tag) & ";", True, conn) = True Then
                        If Services.ExecuteQuery("DELETE FROM repdsg_child WHERE rep_id=" & Val(cmb_Rep_Names.Tag) & ";", True, conn) = True Then
                            MessageBox.Show("Report Template has been deleted successfully.", My.Application.Info.Title, MessageBoxButtons.OK, _
                                                MessageBoxIcon.Information)
                            Me.Close()
                        End If
                    End If

                End If
            Else
                MessageBox.Show("There is no RPT loaded, which to be deleted.", My.Application.Info.Title, MessageBoxButtons.OK, _
                                        MessageBoxIcon.Exclamation)
            End If
        End If

    End Sub

    Public ReadOnly Property RefreshRepMenu As Boolean
        Get
            Return True
        End Get
    End Property

    Private Sub Designer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Fills the report-type combo with ItemData2 entries that pair the trimmed q_desc text with
    ''' Rep_Id as an integer. It selects the first entry when any exist and returns True only if no
    ''' exception occurred.
    ''' </summary>
    Private Function LoadReportTypes() As Boolean
        LoadReportTypes = False

        Dim RepMenu As New DataSet
        Dim DR As DataRow

        Try
            RepMenu = GetReportMenu(conn)

            With cmb_Rep_Type
                .BeginUpdate()
                .Items.Clear()

                For Each DR In RepMenu.Tables(0).Rows
                    .Items.Add(New ItemData2(DR.Item("q_desc").Trim(), CInt(DR.Item("Rep_Id"))))
                Next
                .EndUpdate()
                If .Items.Count > 0 Then .SelectedIndex = 0

            End With

            LoadReportTypes = True
        Catch ex As Exception
            Exceptions(ex.Message, "LoadReportTypes")
        Finally
            ' The DataSet is disposed even when filling the combo throws.
            RepMenu.Dispose()
            DR = Nothing
        End Try

    End Function

    ''' <summary>
    ''' The wait cursor is restored before the method returns. DoEvents lets the panel's new
    ''' visibility and label text repaint immediately.
    ''' </summary>
    Private Sub ShowProcess(ByVal Shows As Boolean, Optional ByVal ProText As String = "")
        Me.Cursor = Cursors.WaitCursor
        pnl_MainProcess.Enabled = Shows
        pnl_MainProcess.Visible = Shows
        lbl_ProText.Text = ProText
        Application.DoEvents()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Restores designer defaults. Each font text field uses the format name;size;style;colour,
    ''' where -16777216 is the signed ARGB value of opaque black, matching the preview's ForeColor.
    ''' </summary>
    Private Function CommonSettings(Optional ByVal Restore As Boolean = False) As Boolean
        CommonSettings = False
        Try

            cmb_Co_Alignment.SelectedIndex = 1
            txt_Co_font.Text = "Tahoma;16;Bold;-16777216"
            lbl_Co_Preview.Font = New Font("Tahoma", 16, FontStyle.Bold)
            lbl_Co_Preview.ForeColor = Color.Black

            cmb_Account_Alignment.SelectedIndex = 1
            txt_Account_font.Text = "Tahoma;14;Regular;-16777216"
            lbl_account_Preview.Font = New Font("Tahoma", 14, FontStyle.Regular)
            lbl_account_Preview.ForeColor = Color.Black

            cmb_RepType_Alignment.SelectedIndex = 1
            txt_RepType_font.Text = "Tahoma;12;Regular;-16777216"
            lbl_RepType_Preview.Font = New Font("Tahoma", 12, FontStyle.Regular)
            lbl_RepType_Preview.ForeColor = Color.Black

            txt_body_font.Text = "Tahoma;8;Regular;-16777216"
            lbl_body_Preview.Font = New Font("Tahoma", 8, FontStyle.Regular)
            lbl_body_Preview.ForeColor = Color.Black
            lbl_body_Preview.Text = "ABC Computers" & Space(5) & "552.25"

            cmb_Header_Alignment.SelectedIndex = 1
            txt_Header_font.Text = "Arial;9;Regular;-16777216"
            lbl_Header_Preview.Font = New Font("Arial", 9, FontStyle.Regular)
            lbl_Header_Preview.ForeColor = Color.Black

            ' Margins default to 10 on every side. The 1100 by 850 paper size pairs with the
            ' Letter name and portrait orientation.
            lbl_ps_magn_top.Text = 10
            lbl_ps_magn_bottom.Text = 10
            lbl_ps_magn_left.Text = 10
            lbl_ps_magn_right.Text = 10
            lbl_ps_paper_Name.Text = "Letter"

            lbl_ps_paper_height.Text = "1100"
            lbl_ps_page_width.Text = "850"
            lbl_ps_Orientation.Text = "Portrait"

            cmb_options_sfilter.SelectedIndex = 0
            chkBox_options_rpt_aaa_pages.Checked = False
            chkBox_options_pagebordrs.Checked = False
            chkBox_options_hightlightST.Checked = True
            chkBox_options_hightlightCHdrs.Checked = False
            chkBox_options_showNavigation.Checked = True
            chkBox_options_Outlines.Checked = True
            chkBox_options_actualsize.Checked = True

            chkLetterFormat.CheckState = CheckState.Unchecked
            chkCurrComp.CheckState = CheckState.Unchecked

            ' Group combos are emptied here and repopulated elsewhere once a report type is
            ' chosen.
            cmbGroup1.Items.Clear()
            cmbGroup2.Items.Clear()

            CommonSettings = True

        Catch ex As Exception
            Exceptions(ex.Message, "CommonSettings")
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Sizes the form from the screen bounds and stacks the group boxes vertically with 5-pixel
    ''' gaps, each box's Top derived from the one above. The order of assignments therefore matters.
    ''' </summary>
    Private Function AlignControls() As Boolean
        AlignControls = False

        Try
            Me.Top = My.Computer.Screen.Bounds.Top + 78
            Me.Width = My.Computer.Screen.Bounds.Width - 5
            Me.Height = My.Computer.Screen.Bounds.Height - 133

            _ScreenWidth = My.Computer.Screen.Bounds.Width

            GpBox_1.Top = 2
            GpBox_1.Left = 2
            GpBox_1.Width = Me.Width - 10
            GpBox_1.Height = 110

            lbl_Co_Preview.Width = Me.Width - lbl_Co_Preview.Left
            lbl_account_Preview.Width = Me.Width - lbl_account_Preview.Left
            lbl_RepType_Preview.Width = Me.Width - lbl_RepType_Preview.Left
            lbl_Header_Preview.Width = Me.Width - lbl_Header_Preview.Left

            GpBox_2.Left = GpBox_1.Left
            GpBox_2.Width = GpBox_1.Width
            GpBox_2.Top = GpBox_1.Top + GpBox_1.Height + 5
            GpBox_3.Left = GpBox_2.Left
            GpBox_3.Width = GpBox_2.Width


            ' Widths from 800 to 999 and from 1024 to 1099 get their own heights. Anything else,
            ' including 1000 to 1023 and below 800, takes the last branch. At 1280 wide, GpBox_2
            ' starts at 2+110+5=117 with height 254, so GpBox_3.Top is 376 and GpBox_4.Top is
            ' 376+50+5=431.
            If _ScreenWidth >= 800 And _ScreenWidth < 1000 Then
                GpBox_2.Height = 87
                GpBox_3.Height = 50
            ElseIf _ScreenWidth >= 1024 And _ScreenWidth < 1100 Then
                GpBox_2.Height = 240
                GpBox_3.Height = 64
            Else
                GpBox_2.Height = 254
                GpBox_3.Height = 50
            End If

            GpBox_3.Top = GpBox_2.Top + GpBox_2.Height + 5

            GpBox_4.Left = GpBox_1.Left
            GpBox_4.Top = GpBox_3.Top + GpBox_3.Height + 5

            GpBox_5.Top = GpBox_4.Top
            GpBox_5.Left = GpBox_4.Left + GpBox_4.Width + 10
            GpBox_5.Height = GpBox_4.Height

            pnl_GpBox_6.Top = GpBox_5.Top
            ' Right-aligns panel 6 within GpBox_1's width. At a 1280 screen the form is 1275 wide
            ' and GpBox_1 is 1265, so the panel's Left is 1265 minus its own width.
            pnl_GpBox_6.Left = GpBox_1.Width - pnl_GpBox_6.Width
            pnl_GpBox_6.Height = GpBox_5.Height

            AlignControls = True
        Catch ex As Exception
            Exceptions(ex.Message, "AlignControls")
        End Try
    End Function
End Class
