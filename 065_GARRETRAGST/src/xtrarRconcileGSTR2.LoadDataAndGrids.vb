' Loads one or more JSON files picked by the user and fills two C1 FlexGrids for reconciliation.
' One grid holds rows read back from the JSON (the GSTR-1 side) and the other holds ledger rows
' for the chosen month (the GSTR-2 side). LoadData drives the whole sequence: it splits the
' pipe-joined path list built by SetFiles, serializes each file with a JSon helper and a schema
' table fetched once, then calls SetGSTR1Grid and SetGSTR2Grid. Both grid fillers share the PBAR
' progress bar and put the invoice value only on the first row of each bill, so summing that
' column counts each bill once. Function-key shortcuts press the form's buttons, and resizing
' widens the party column of four grids.
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports MySql.Data.MySqlClient
Imports System.IO
Imports C1.Win.C1FlexGrid
Imports Newtonsoft.Json

Partial Public Class xtrarRconcileGSTR2
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Each shortcut fires only for its exact modifier combination. For example, plain F5 loads
    ''' while Ctrl+F5 does nothing, and Ctrl+P previews while plain P does nothing. Every test runs
    ''' for each key press because And does not short-circuit.
    ''' </summary>
    Private Sub xtraGST2JsonCompare_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F5 Then
            BTN_LOADJSON.PerformClick()
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F9 Then
            BTN_CLOSE.PerformClick()
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F6 Then
            BTN_MATCH.PerformClick()
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.Escape Then
            BTN_BACK.PerformClick()
        End If

        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.P Then
            BTN_PREVIEW.PerformClick()
        End If

        If e.Control = True And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F7 Then
            BTN_FIX.PerformClick()
        End If

        If e.Control = False And e.Shift = False And e.Alt = False And e.KeyCode = Keys.F3 Then
            BTN_MANUAL.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' The dialog allows several JSON files at once, and all chosen paths go into the text box as
    ''' one string.
    ''' </summary>
    Private Sub TXT_JSON_ButtonClick(sender As Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles TXT_JSON.ButtonClick
        Using _filedlog As New OpenFileDialog
            With _filedlog
                .CheckFileExists = True
                .Multiselect = True
                .Filter = "JSON|*.json"
                If .ShowDialog = DialogResult.OK Then
                    TXT_JSON.Text = SetFiles(.FileNames)
                End If
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Joins the paths with "|" and drops the trailing separator. For example, {"a.json","b.json"}
    ''' builds "a.json|b.json|" and returns "a.json|b.json". LoadData later splits this string on
    ''' the same character.
    ''' </summary>
    Private Function SetFiles(selected_files() As String) As String
        Dim tmp_files$ = ""
        Try
            For Each v As String In selected_files
                tmp_files += v + "|"
            Next

            ' The length check keeps Mid from receiving a length of -1, which would throw, when no
            ' file was selected. In that case an empty string is returned.
            If tmp_files.Trim().Length > 0 Then
                tmp_files = Mid(tmp_files, 1, tmp_files.Length - 1)
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[SetFiles]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        ' Trim works on the joined string as a whole, so only spaces at the very start of the
        ' first path or the end of the last path are removed.
        Return tmp_files.Trim()
    End Function

    ''' <summary>
    ''' LoadData
    ''' </summary>
    ''' <returns>Boolean</returns>
    Private Function LoadData() As Boolean
        ' Becomes True as soon as any one file serializes. A later failure or a missing file does
        ' not set it back to False.
        Dim retval As Boolean = False
        Dim js As JSon = New JSon

        Dim _gstmonth$ = ""
        Dim _gsttype$ = ""

        Dim _gstmon As Date = Now.Date
        Dim arrfile As String()
        Dim flcount As Integer = 0

        Dim dtSchema As DataTable = New DataTable

        Try
            Cursor = Cursors.WaitCursor
            ' The schema table is fetched once and passed to every file's serialization. It is
            ' disposed in Finally.
            dtSchema = _Services.GetSchema("gstr1_json", "defaultsas", _CONN).Tables(0)
            BTN_LOADJSON.Enabled = False
            TXT_JSON.Enabled = False
            CMB_DATA.Enabled = False
            CMB_MONTH.Enabled = False
            BTN_LOD_FIX.Enabled = False
            BTN_PREVIEW.Enabled = False

            ' Focus moves to the GSTR-2 grid, and DoEvents repaints the now-disabled controls
            ' before the long load starts.
            FLX_GSTR2.Select()
            FLX_GSTR2.Focus()
            Application.DoEvents()

            ' Nothing is loaded until a month is chosen, because SetGSTR2Grid queries by
            ' CMB_MONTH.EditValue.
            If CMB_MONTH.Text.Trim.Length > 0 Then
                ' An empty text box splits into a single empty string. File.Exists then fails, so
                ' the user sees the invalid-file message instead of a silent no-op.
                arrfile = TXT_JSON.Text.Split("|")
                'Loop each JSon files
                For Each strfile As String In arrfile
                    flcount += 1
                    If File.Exists(strfile) Then
                        LBL_GSTR1_MSG.Text = "Serializing JSon Data.."
                        Application.DoEvents()
                        ' The last argument is True only on the first file, so the helper can tell
                        ' the first pass from later ones. The month and type shown below come from
                        ' _gstmonth and _gsttype as they stand after this call.
                        If js.SerializeGSTR1JSon(dtSchema, strfile, CMB_DATA.Text, _COID, _CONN, _gstmonth, _gsttype, PBAR, flcount = 1) = True Then
                            If SetGSTR1Grid(js) = True Then
                            Else
                                LBL_GSTR1_MSG.Text = "No Data !"
                            End If
                            ' Takes the first two characters as the month and the rest as the
                            ' year. For example, "032024" becomes "01/03/2024". Date.Parse reads
                            ' this with the current culture, so under a day-first culture it gives
                            ' 1 March 2024, shown as "March, 2024".
                            _gstmon = Date.Parse("01/" + Mid(_gstmonth, 1, 2) + "/" + Mid(_gstmonth, 3, 6))
                            ' Whatever label text the GSTR-1 branch above wrote is replaced here.
                            LBL_GSTR1_MSG.Text = "JSON Data of " _
                                                + _gstmon.ToString("MMMM, yyyy") + " [" + _gsttype + "]"
                            _JSON_MONTH = _gstmon.ToString("MMMM, yyyy")
                            ' Both grids are refilled on every pass of the loop. After several
                            ' files, the grids show what the last successful pass put there.
                            ' FixedDataOnly is False here, so the full GSTR-2 query runs.
                            If SetGSTR2Grid(js, False) = True Then
                                LBL_GSTR2_MSG.Text = "Data of GSTR-2."
                            Else
                                LBL_GSTR2_MSG.Text = "No Data !"
                            End If
                        Else
                            LBL_GSTR1_MSG.Text = "Serialization failed !"
                            ' A serialization failure stops the remaining files from loading. Any
                            ' earlier success still leaves retval True.
                            Exit For
                        End If
                        Application.DoEvents()
                        retval = True
                    Else
                        ' A missing file only shows a message, and the loop goes on to the next
                        ' path.
                        XtraMessageBox.Show("Invalid JSON file or file does not exist.",
                                        My.Application.Info.Title,
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        TXT_JSON.SelectAll()
                        TXT_JSON.Focus()
                    End If
                Next
            Else
                XtraMessageBox.Show("Select month of GSTR-2.",
                                            My.Application.Info.Title,
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                CMB_MONTH.SelectAll()
                CMB_MONTH.Focus()
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[LoadData]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on every outcome, so the inputs disabled above are always re-enabled and the
            ' cursor is restored.
            If IsNothing(dtSchema) = False Then
                dtSchema.Dispose()
            End If

            Erase arrfile

            BTN_LOADJSON.Enabled = True
            TXT_JSON.Enabled = True
            CMB_DATA.Enabled = True
            CMB_MONTH.Enabled = True
            BTN_LOD_FIX.Enabled = True
            BTN_PREVIEW.Enabled = True

            Cursor = Cursors.Default
            Application.DoEvents()
            js = Nothing
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' SetGSTR1Grid
    ''' </summary>
    ''' <param name="j">JSon</param>
    ''' <returns>Boolean</returns>
    Private Function SetGSTR1Grid(j As JSon) As Boolean
        ' Returns True only when rows were written. An empty result or any exception returns
        ' False.
        Dim retval As Boolean = False
        Dim dt As DataTable = New DataTable
        Dim drow As DataRow
        Dim i As Integer = 0

        Dim bill_no$ = ""
        Dim gstin$ = ""

        Try
            PBAR.EditValue = 0
            LBL_GSTR1_MSG.Text = "Fetching GSTR-1 Data.."
            Application.DoEvents()
            dt = j.GetGSTR1JSonData(_CONN)

            If dt.Rows.Count > 0 Then
                PBAR.Properties.Maximum = dt.Rows.Count
                With FLX_GSTR1
                    ' The row count is set to data rows plus one, so data fills rows 1 to n and
                    ' row 0 is left for the header. The counter i is both the row index and the
                    ' serial number.
                    .Rows.Count = dt.Rows.Count + 1
                    ' EndUpdate sits in an inner Finally so grid redraw resumes even if a row
                    ' throws partway through.
                    .BeginUpdate()
                    Try
                    For Each drow In dt.Rows
                        i += 1
                        .Item(i, _fcol.srno) = i
                        .Item(i, _fcol.ctin) = drow.Item("ctin")
                        .Item(i, _fcol.party) = drow.Item("party")
                        ' Blank dates leave an empty cell. Other values are parsed and rewritten
                        ' as dd/MM/yyyy, and an unparseable date throws to the outer Catch, which
                        ' returns False.
                        If drow.Item("idt").ToString.Trim.Length > 0 Then
                            .Item(i, _fcol.idt) = Date.Parse(drow.Item("idt")).ToString("dd/MM/yyyy")
                        Else
                            .Item(i, _fcol.idt) = ""
                        End If
                        .Item(i, _fcol.inum) = drow.Item("inum")
                        .Item(i, _fcol.txval) = drow.Item("txval")
                        .Item(i, _fcol.rt) = drow.Item("rt")
                        .Item(i, _fcol.iamt) = drow.Item("iamt")
                        .Item(i, _fcol.camt) = drow.Item("camt")
                        .Item(i, _fcol.samt) = drow.Item("samt")
                        .Item(i, _fcol.csamt) = drow.Item("csamt")

                        ' The value goes only on the first row of each trimmed, upper-cased bill
                        ' and GSTIN pair. For example, rows (inv1,G1), (INV1,G1), (inv2,G1) get
                        ' val, 0, val. Only the previous row is compared, so this depends on rows
                        ' of one bill being adjacent in the returned table.
                        If bill_no <> drow.Item("inum").ToString.Trim().ToUpper() Or gstin <> drow.Item("ctin").ToString.Trim.ToUpper() Then
                            bill_no = drow.Item("inum").ToString.Trim.ToUpper()
                            gstin = drow.Item("ctin").ToString.Trim.ToUpper()
                            .Item(i, _fcol.val) = drow.Item("val")
                        Else
                            .Item(i, _fcol.val) = 0
                        End If

                        .Item(i, _fcol.rchrg) = drow.Item("rchrg")
                        .Item(i, _fcol.nt_num) = drow.Item("nt_num")
                        If drow.Item("nt_dt").ToString.Trim.Length > 0 Then
                            .Item(i, _fcol.nt_dt) = Date.Parse(drow.Item("nt_dt")).ToString("dd/MM/yyyy")
                        Else
                            .Item(i, _fcol.nt_dt) = ""
                        End If

                        .Item(i, _fcol.ntty) = drow.Item("ntty")
                        .Item(i, _fcol.rsn) = drow.Item("rsn")

                        .Item(i, _fcol.chksum) = drow.Item("chksum")

                        PBAR.PerformStep()
                        Application.DoEvents()
                    Next
                    Finally
                    .EndUpdate()
                    End Try
                End With
                retval = True
            Else
                ' With no rows, the grid is cut back to its fixed rows so data from an earlier
                ' load does not remain.
                FLX_GSTR1.Rows.Count = FLX_GSTR1.Rows.Fixed
                XtraMessageBox.Show("There is no GSTR-1 data.",
                                    My.Application.Info.Title,
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[SetGSTR1Grid]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If IsNothing(dt) = False Then
                dt.Dispose()
            End If
            ' The progress bar is reset on success, on empty and on error, because PerformStep
            ' above advanced it from 0.
            PBAR.EditValue = 0
            Me.Refresh()
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' SetGSTR2Grid
    ''' </summary>
    ''' <param name="j">JSon</param>
    ''' <returns>Boolean</returns>
    Private Function SetGSTR2Grid(j As JSon, FixedDataOnly As Boolean) As Boolean
        ' Returns True only when ledger rows were written. The FixedDataOnly flag is passed
        ' straight through to the query.
        Dim retval As Boolean = False
        Dim dt As DataTable = New DataTable
        Dim drow As DataRow
        Dim i As Integer = 0

        Dim bill_no$ = ""
        Dim bill_gstin$ = ""

        Try
            PBAR.EditValue = 0
            LBL_GSTR2_MSG.Text = "Reading GSTR-2 Data.. "

            Application.DoEvents()

            ' The query takes the company, the month from the combo's EditValue, the hand-work
            ' checkbox and the data selection. Changing any of these controls changes what the
            ' grid shows.
            dt = j.GetGSTR2Data(_CONN, _COID, CStr(CMB_MONTH.EditValue), CHK_INC_HANDWORK.Checked, CMB_DATA.Text, FixedDataOnly)

            If dt.Rows.Count > 0 Then
                PBAR.Properties.Maximum = dt.Rows.Count
                With FLX_GSTR2
                    ' The same row layout as the GSTR-1 grid is used: data goes in rows 1 to n,
                    ' and i serves as both row index and serial number.
                    .Rows.Count = dt.Rows.Count + 1
                    .BeginUpdate()
                    Try
                    For Each drow In dt.Rows
                        i += 1
                        .Item(i, _fcolgst2.srno) = i
                        .Item(i, _fcolgst2.ctin) = drow.Item("PARTY_GSTIN") 'GSTIN
                        .Item(i, _fcolgst2.party) = drow.Item("PARTY_NAME") 'PARTY
                        If drow.Item("BDT").ToString.Trim.Length > 0 Then
                            .Item(i, _fcolgst2.idt) = Date.Parse(drow.Item("BDT")).ToString("dd/MM/yyyy") 'BDT
                        Else
                            .Item(i, _fcolgst2.idt) = ""
                        End If
                        .Item(i, _fcolgst2.id) = drow.Item("ID") 'ID
                        .Item(i, _fcolgst2.inum) = drow.Item("BNO") 'BNO
                        .Item(i, _fcolgst2.vhno) = drow.Item("VHNO") 'VHNO

                        .Item(i, _fcolgst2.menutype) = drow.Item("MENU_TPE") 'MENU_TPE
                        .Item(i, _fcolgst2.eptid) = drow.Item("EPTID") 'EPTID

                        .Item(i, _fcolgst2.txval) = drow.Item("TAMT") 'TAMT
                        .Item(i, _fcolgst2.rt) = drow.Item("ALRATE") 'ALRATE
                        .Item(i, _fcolgst2.iamt) = drow.Item("IGST") 'IGST
                        .Item(i, _fcolgst2.camt) = drow.Item("CGST") 'CGST
                        .Item(i, _fcolgst2.samt) = drow.Item("SGST") 'SGST
                        .Item(i, _fcolgst2.csamt) = drow.Item("CESS") 'CESS

                        ' NETAMT appears only on the first row of each bill number and party GSTIN
                        ' pair, matching the rule used for the GSTR-1 grid. Blank duplicates
                        ' depend on rows of one bill being adjacent.
                        If bill_no <> drow.Item("BNO").ToString.Trim().ToUpper() Or bill_gstin <> drow.Item("PARTY_GSTIN").ToString.Trim.ToUpper() Then
                            bill_no = drow.Item("BNO").ToString.Trim.ToUpper()
                            bill_gstin = drow.Item("PARTY_GSTIN").ToString.Trim.ToUpper()
                            .Item(i, _fcolgst2.val) = drow.Item("NETAMT") 'NETAMT
                        Else
                            .Item(i, _fcolgst2.val) = 0
                        End If

                        .Item(i, _fcolgst2.rchrg) = drow.Item("RCM") 'RCM
                        .Item(i, _fcolgst2.nt_num) = drow.Item("ORG_BILL") 'ORG_BILL

                        If drow.Item("ORG_BDT").ToString.Trim.Length > 0 Then
                            .Item(i, _fcolgst2.nt_dt) = Date.Parse(drow.Item("ORG_BDT")).ToString("dd/MM/yyyy") 'ORG_BDT
                        Else
                            .Item(i, _fcolgst2.nt_dt) = ""
                        End If

                        ' Every ledger row gets the same note type and reason text, and an empty
                        ' checksum. None of these three columns comes from the database row.
                        .Item(i, _fcolgst2.ntty) = "D"
                        .Item(i, _fcolgst2.rsn) = "01-Sales Return"
                        .Item(i, _fcolgst2.chksum) = ""

                        PBAR.PerformStep()
                        Application.DoEvents()
                    Next
                    Finally
                    .EndUpdate()
                    End Try
                End With
                retval = True
            Else
                ' An empty result clears the grid to its header and warns the user. LoadData then
                ' shows "No Data !" for this side.
                FLX_GSTR2.Rows.Count = FLX_GSTR2.Rows.Fixed
                XtraMessageBox.Show("There is no GSTR-2 data.",
                                    My.Application.Info.Title,
                                    MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            retval = False
            XtraMessageBox.Show("[SetGSTR2Grid]" + vbNewLine + ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' This label is written on every outcome. The caller then overwrites it according to
            ' the returned value.
            LBL_GSTR2_MSG.Text = "Data of GSTR-2."
            If IsNothing(dt) = False Then
                dt.Dispose()
            End If
            PBAR.EditValue = 0
            Me.Refresh()
        End Try
        Return retval
    End Function

    Private Sub xtraGST2JsonCompare_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Column widths are adjusted only once _COMON exists, so a resize before it is set does
        ' nothing. The two total grids use the same party column index as their main grids.
        If IsNothing(_COMON) = False Then
            _COMON.SetEntryEditorColumnWidth(FLX_GSTR1, _fcol.party)
            _COMON.SetEntryEditorColumnWidth(FLX_GSTR1_TOT, _fcol.party)
            _COMON.SetEntryEditorColumnWidth(FLX_GSTR2, _fcolgst2.party)
            _COMON.SetEntryEditorColumnWidth(FLX_GSTR2_TOT, _fcolgst2.party)
        End If
    End Sub

End Class
