' Lays out the ledger form's controls on every resize, loads the ledger when Show is pressed, and
' keeps the ledger grid's column widths in an XML file beside the executable. AlignCtrls places
' the filter box, the grids and the buttons from the form size and the screen width.
' btn_show_Click decides which account IDs go in cmb_acc.Tag, then loads the grid and calls
' SetSettingFile last. SetSettingFile either writes the current widths through CreateConfig or
' reads each saved width back through ReadElementValue. The element names in CreateConfig,
' ReadElementValue and ReplaceElementValue must stay the same for a saved file to be read back.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports System.IO
Imports GARRETRA.Common
Imports GARRETRA.Reports.interface
Imports accountLister
Imports sales
Imports purchreturn
Imports salereturn
Imports millin
Imports SA.Utils.Common
Imports GARRETRA.SQL
Imports System.Xml
Partial Public Class ledgerform
    Inherits System.Windows.Forms.Form

#Disable Warning IDE1006 ' Naming Styles
#Enable Warning IDE1006 ' Naming Styles

    ''' <summary>
    ''' Places every control from fixed margins and the widths of its neighbours, so a control must
    ''' be positioned before any control that is measured from it.
    ''' </summary>
    Private Sub AlignCtrls()
        Dim extrawid As Integer = 0

        Try
            ' Only the primary screen width is used here, and it only picks the account combo
            ' width below.
            SCREENWIDTH = My.Computer.Screen.Bounds.Width

            gpbx_filter.Left = 5 : gpbx_filter.Top = 5

            lbl_acc.Left = 5 : lbl_acc.Top = 15
            cmb_acc.Left = lbl_acc.Left + lbl_acc.Width + 8 : cmb_acc.Top = lbl_acc.Top - 2

            lbl_ref.Left = lbl_acc.Left : lbl_ref.Top = cmb_acc.Top + cmb_acc.Height + 5
            txt_refac.Left = cmb_acc.Left : txt_refac.Top = lbl_ref.Top - 2


            ' A 1024-pixel screen gets 336; widths below 800, from 1000 to 1023, and 1100 or more
            ' all get 500.
            If SCREENWIDTH >= 800 And SCREENWIDTH < 1000 Then
                cmb_acc.Width = 115
            ElseIf SCREENWIDTH >= 1024 And SCREENWIDTH < 1100 Then
                cmb_acc.Width = 336
            Else
                cmb_acc.Width = 500
            End If
            ' The reference text box plus the broker check box take up the same width as the combo
            ' above them.
            txt_refac.Width = cmb_acc.Width - CHK_BRKER.Width
            CHK_BRKER.Left = txt_refac.Left + txt_refac.Width + 5
            CHK_BRKER.Top = txt_refac.Top + 3


            flx_ledger.Left = gpbx_filter.Left : flx_ledger.Top = gpbx_filter.Top + gpbx_filter.Height + 1
            flx_ledger.Width = Me.Width - flx_ledger.Left - 5

            ' The buttons are chained from the bottom-right corner leftwards, each 3 pixels apart;
            ' for example, a 1000-wide form with a 75-wide Close button puts Close at 920 and a
            ' 75-wide Print at 842.
            btn_close.Top = Me.Height - btn_close.Height - 5 : btn_close.Left = Me.Width - btn_close.Width - 5
            btn_print.Left = btn_close.Left - btn_print.Width - 3 : btn_print.Top = btn_close.Top
            btn_export.Left = btn_print.Left - btn_export.Width - 3 : btn_export.Top = btn_close.Top
            btn_fixing.Left = btn_export.Left - btn_fixing.Width - 3 : btn_fixing.Top = btn_close.Top
            btn_show.Left = btn_fixing.Left - btn_show.Width - 3 : btn_show.Top = btn_close.Top
            btnRecon.Left = btn_show.Left - btnRecon.Width - 3 : btnRecon.Top = btn_close.Top


            ' The totals grid is a fixed 80 pixels high just above the buttons, and the ledger
            ' grid takes all the height left between the filter box and the totals grid.
            flx_tot_ledger.Height = 80 : flx_tot_ledger.Top = btn_close.Top - flx_tot_ledger.Height - 4

            flx_ledger.Height = flx_tot_ledger.Top - flx_ledger.Top - 1

            lbl_frmdt.Left = cmb_acc.Left + cmb_acc.Width + 5 : lbl_frmdt.Top = lbl_acc.Top
            mtxt_frmdt.Left = lbl_frmdt.Left + lbl_frmdt.Width + 2 : mtxt_frmdt.Top = cmb_acc.Top

            lbl_todt.Left = lbl_frmdt.Left : lbl_todt.Top = lbl_ref.Top
            mtxt_todt.Left = mtxt_frmdt.Left : mtxt_todt.Top = txt_refac.Top

            ' The filter box is sized to enclose the date boxes on the right and the reference row
            ' at the bottom.
            gpbx_filter.Width = mtxt_frmdt.Left + mtxt_frmdt.Width + 7 : gpbx_filter.Height = txt_refac.Top + txt_refac.Height + 7

            gpbx_subfltr.Left = gpbx_filter.Left + gpbx_filter.Width + 3 : gpbx_subfltr.Top = gpbx_filter.Top
            flx_tot_ledger.Left = flx_ledger.Left : flx_tot_ledger.Width = flx_ledger.Width

            lbl_find_hlp.Left = flx_tot_ledger.Left
            lbl_find_hlp.Top = flx_tot_ledger.Top + flx_tot_ledger.Height
            lbl_find_hlp.Width = btnRecon.Left - lbl_find_hlp.Left - 5
            lbl_find_hlp.Height = 17

            ' The process box is stacked exactly over the sub-filter box, so only one of the two
            ' should be visible at a time.
            gpbx_process.Left = gpbx_subfltr.Left : gpbx_process.Top = gpbx_subfltr.Top
            gpbx_process.Width = gpbx_subfltr.Width : gpbx_process.Height = gpbx_subfltr.Height
            lbl_promsg.Top = gpbx_process.Top + 15 : lbl_promsg.Left = 6 : lbl_promsg.Width = gpbx_process.Width - 12
            probar.Top = lbl_promsg.Top + lbl_promsg.Height + 5 : probar.Left = lbl_promsg.Left : probar.Width = lbl_promsg.Width

            extrawid = 0
            With flx_ledger
                For i As Integer = 0 To .Cols.Count - 1
                    If .Cols(i).Visible = True Then
                        If Not i = grdcol.ACC_REMARKS Then
                            extrawid = extrawid + .Cols(i).Width
                        End If
                    End If
                Next

            End With

            flx_trans.Top = txt_lr.Top + txt_lr.Height + 1
            ' flx_trans ends 4 pixels above flx_trans_tot, whose Top is not set here, so its
            ' existing position is kept.
            flx_trans.Height = flx_trans_tot.Top - flx_trans.Top - 4
            flx_trans.Width = flx_ledger.Width + 8

            flx_trans_tot.Height = 22

            'Calculating extra width
            extrawid = 0
            ' Errors while sizing flx_trans are swallowed, so a missing column never shows a
            ' message or stops the rest of the layout.
            Try
                With flx_trans
                    For i As Integer = 0 To .Cols.Count - 1
                        If .Cols(i).Visible = True Then
                            ' All visible columns except DESC1 are summed; DESC1 then takes the
                            ' rest, e.g. grid width 900 with 600 of other columns gives 900 - 600
                            ' - 20 = 280, copied to the totals grid so the two stay aligned.
                            If .Cols(i).Name.ToUpper <> "DESC1" Then extrawid = extrawid + .Cols(i).Width
                        End If
                    Next
                    If IsNothing(.Cols("DESC1")) = False Then
                        .Cols("DESC1").Width = .Width - extrawid - 20
                        flx_trans_tot.Cols("DESC1").Width = .Cols("DESC1").Width
                    End If
                End With

            Catch ex As Exception

            End Try
        Catch ex As Exception
            Exceptions(ex.Message, "AlignCtrls")
        End Try
    End Sub

    Private Sub ledgerform_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Call AlignCtrls()
    End Sub

    Private Sub btn_close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Call Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the account filter for the chosen mode, clears the transaction detail area, then
    ''' reloads the ledger.
    ''' </summary>
    Private Sub btn_show_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_show.Click

        txt_cdt.Text = mtxt_todt.Text
        flx_trans.Rows.Count = 1
        ' Group mode, an empty account box, broker mode and a single account are handled
        ' separately; only the broker and single-account branches write cmb_acc.Tag here.
        If rb_sf_grp.Checked = True Then
            GetPartyGroups(MAIN_AC_IDS)
        Else
            If cmb_acc.Text.Trim.Length = 0 Then
                GetAccountGroups()
            Else
                If CHK_BRKER.Checked = True Then
                    GetBrokerAccounts(MAIN_AC_IDS)
                Else
                    ' For a plain account, the filter is just MAIN_AC_IDS as it stands.
                    cmb_acc.Tag = MAIN_AC_IDS
                End If

            End If
        End If


        With flx_trans
            ' Rows.Count is first set to 1 and then to 0, so the detail grid ends this step with
            ' no rows, not even a header.
            .Rows.Count = 0
            txt_lr.Clear()
            ' The LR date box is reset to a zero mask value instead of being cleared, so its date
            ' format stays visible.
            txt_lrdt.Text = "00/00/0000"
            txt_transport.Clear()
            txt_broker.Clear()
            txt_caseno.Clear()
        End With

        LoadLedger(True, True)
        SetGridColCaptions()
        EnableCtrl(True, False)
        ShowFind(False)
        ' Runs after the load and the caption update, so the saved widths are applied to the grid
        ' in its final state.
        SetSettingFile()
    End Sub
    ''' <summary>
    ''' Collects the distinct TrnasID values of accounts whose broker code is selectedID and stores
    ''' them in cmb_acc.Tag as a comma-separated list.
    ''' </summary>
    Private Sub GetBrokerAccounts(ByVal selectedID As String)
        Dim sqlstr As String = ""
        Dim rec As New DataTable
        Dim allIDs As String = ""
        Try
            ' The ID is escaped with MySqlHelper.EscapeString before being placed inside the
            ' quoted literal.
            sqlstr = "select accountmaster.TrnasID from accountmaster where (accountmaster.AcBrokerCode='" & MySqlHelper.EscapeString(selectedID) & "') group by accountmaster.TrnasID;"
            rec = Services.ExecuteQuery(sqlstr, CONN).Tables(0)
            If rec.Rows.Count > 0 Then
                For Each row As DataRow In rec.Rows
                    allIDs = allIDs & row("TrnasID").ToString & ","
                Next
                If allIDs.Contains(",") = True Then
                    ' Drops the trailing comma, e.g. rows 12 and 15 give "12,15," and then
                    ' "12,15".
                    allIDs = Mid(allIDs, 1, allIDs.Length - 1)
                End If
                cmb_acc.Tag = allIDs
            Else
                ' With no brokered accounts, cmb_acc.Tag keeps whatever value it had before, and
                ' the message tells the user that this account's own data will be loaded.
                MessageBox.Show("There is no data of this account as broker." & vbCrLf & "Existed data of this account will be loaded.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            Exceptions(ex.Message, "GetBrokerAccounts")
        Finally
            rec.Dispose()
        End Try
    End Sub
#Region "Grid column sizing"
    ''' <summary>
    ''' Applies the saved ledger column widths, or saves the current ones when no file exists yet;
    ''' either way the totals grid is then matched column by column.
    ''' </summary>
    Private Sub SetSettingFile()
        Dim xmlcnfile As String = My.Application.Info.DirectoryPath & "\" & "ledger.garretra"
        Dim fs As FileStream
        Try
            If Not File.Exists(xmlcnfile) = True Then
                ' An empty file is created first, and CreateConfig then writes the full XML into
                ' it.
                fs = File.Open(xmlcnfile, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                fs.Close()
                Call CreateConfig(xmlcnfile)
            Else
                ' Each width is read with a separate call that reopens the file; an empty value
                ' from a failed read makes CInt throw, and the remaining widths are then skipped.
                flx_ledger.Cols(grdcol.TICK).Width = CInt(ReadElementValue(xmlTag.CL, xmlcnfile))
                flx_ledger.Cols(grdcol.COM_SHRT).Width = CInt(ReadElementValue(xmlTag.CONAME, xmlcnfile))
                flx_ledger.Cols(grdcol.VH_DATE).Width = CInt(ReadElementValue(xmlTag.DATES, xmlcnfile))
                flx_ledger.Cols(grdcol.CL_DATE).Width = CInt(ReadElementValue(xmlTag.CLEARING, xmlcnfile))
                flx_ledger.Cols(grdcol.VH_NO).Width = CInt(ReadElementValue(xmlTag.VOUCHER, xmlcnfile))
                flx_ledger.Cols(grdcol.BILL_CHEQUE).Width = CInt(ReadElementValue(xmlTag.BILLCHQ, xmlcnfile))
                flx_ledger.Cols(grdcol.SLIP_NO).Width = CInt(ReadElementValue(xmlTag.SLIP, xmlcnfile))
                flx_ledger.Cols(grdcol.DAYS).Width = CInt(ReadElementValue(xmlTag.SDAYS, xmlcnfile))
                flx_ledger.Cols(grdcol.ACCOUNT).Width = CInt(ReadElementValue(xmlTag.REFERENCE, xmlcnfile))
                flx_ledger.Cols(grdcol.DEBIT).Width = CInt(ReadElementValue(xmlTag.DEBIT, xmlcnfile))
                flx_ledger.Cols(grdcol.CREDIT).Width = CInt(ReadElementValue(xmlTag.CREDIT, xmlcnfile))
                flx_ledger.Cols(grdcol.BALANCE).Width = CInt(ReadElementValue(xmlTag.BALANCE, xmlcnfile))
                flx_ledger.Cols(grdcol.PCS).Width = CInt(ReadElementValue(xmlTag.PCS, xmlcnfile))
                flx_ledger.Cols(grdcol.QTY).Width = CInt(ReadElementValue(xmlTag.QTY, xmlcnfile))


            End If
            ' Assumes flx_tot_ledger has at least as many columns as flx_ledger, because each
            ' index is copied across directly.
            For k As Integer = 0 To flx_ledger.Cols.Count - 1
                flx_tot_ledger.Cols(k).Width = flx_ledger.Cols(k).Width
            Next
        Catch ex As Exception
            Exceptions(ex.Message, "SetSettingFile")
        Finally
            fs = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Writes a LEDGERWIDTH root with one child element per ledger column width, replacing any
    ''' existing content of cnfile.
    ''' </summary>
    Private Sub CreateConfig(ByVal cnfile As String)
        Dim xmlWriter As XmlTextWriter
        Try
            xmlWriter = New XmlTextWriter(cnfile, System.Text.Encoding.UTF8)
            With xmlWriter
                ' Passing True marks the XML declaration as standalone.
                .WriteStartDocument(True)
                .Formatting = Formatting.Indented
                .Indentation = 2
                .WriteStartElement("LEDGERWIDTH")
                createNode("CL", CStr(flx_ledger.Cols(grdcol.TICK).Width), xmlWriter)
                createNode("CONAME", CStr(flx_ledger.Cols(grdcol.COM_SHRT).Width), xmlWriter)
                createNode("DATES", CStr(flx_ledger.Cols(grdcol.VH_DATE).Width), xmlWriter)
                createNode("CLEARING", CStr(flx_ledger.Cols(grdcol.CL_DATE).Width), xmlWriter)
                createNode("VOUCHER", CStr(flx_ledger.Cols(grdcol.VH_NO).Width), xmlWriter)
                createNode("BILLCHQ", CStr(flx_ledger.Cols(grdcol.BILL_CHEQUE).Width), xmlWriter)
                createNode("SLIP", CStr(flx_ledger.Cols(grdcol.SLIP_NO).Width), xmlWriter)
                createNode("SDAYS", CStr(flx_ledger.Cols(grdcol.DAYS).Width), xmlWriter)
                createNode("REFERENCE", CStr(flx_ledger.Cols(grdcol.ACCOUNT).Width), xmlWriter)
                createNode("DEBIT", CStr(flx_ledger.Cols(grdcol.DEBIT).Width), xmlWriter)
                createNode("CREDIT", CStr(flx_ledger.Cols(grdcol.CREDIT).Width), xmlWriter)
                createNode("BALANCE", CStr(flx_ledger.Cols(grdcol.BALANCE).Width), xmlWriter)
                createNode("PCS", CStr(flx_ledger.Cols(grdcol.PCS).Width), xmlWriter)
                createNode("QTY", CStr(flx_ledger.Cols(grdcol.QTY).Width), xmlWriter)
                .WriteEndElement()
                .WriteEndDocument()
                .Close()
            End With
        Catch ex As Exception
            MessageBox.Show(ex.Message, "CONFIGURATION [CreateConfig]", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            xmlWriter = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Writes one element holding a text value, e.g. &lt;DEBIT&gt;90&lt;/DEBIT&gt;.
    ''' </summary>
    Private Sub createNode(ByVal pNode As String, ByVal pValue As String, ByVal writer As XmlTextWriter)
        writer.WriteStartElement(pNode)
        writer.WriteString(pValue)
        writer.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Opens and parses the file on every call and returns the inner text of the requested child of
    ''' LEDGERWIDTH, or an empty string on any error.
    ''' </summary>
    Private Function ReadElementValue(ByVal tag As xmlTag, ByVal cnfile As String) As String
        Dim toreturn As String = String.Empty
        Dim xmlDoc As New XmlDataDocument()
        Dim xmlNode As XmlNodeList
        Dim fs As FileStream = Nothing
        Try
            fs = New FileStream(cnfile, FileMode.Open, FileAccess.Read)
            xmlDoc.Load(fs)
            xmlNode = xmlDoc.GetElementsByTagName("LEDGERWIDTH")
            ' If the file holds more than one LEDGERWIDTH element, the value from the last one
            ' wins.
            For i As Integer = 0 To xmlNode.Count - 1
                Select Case tag
                    Case xmlTag.CL : toreturn = xmlNode(i).Item("CL").InnerText
                    Case xmlTag.CONAME : toreturn = xmlNode(i).Item("CONAME").InnerText
                    Case xmlTag.DATES : toreturn = xmlNode(i).Item("DATES").InnerText
                    Case xmlTag.CLEARING : toreturn = xmlNode(i).Item("CLEARING").InnerText
                    Case xmlTag.VOUCHER : toreturn = xmlNode(i).Item("VOUCHER").InnerText
                    Case xmlTag.BILLCHQ : toreturn = xmlNode(i).Item("BILLCHQ").InnerText
                    Case xmlTag.SLIP : toreturn = xmlNode(i).Item("SLIP").InnerText
                    Case xmlTag.SDAYS : toreturn = xmlNode(i).Item("SDAYS").InnerText
                    Case xmlTag.REFERENCE : toreturn = xmlNode(i).Item("REFERENCE").InnerText
                    Case xmlTag.DEBIT : toreturn = xmlNode(i).Item("DEBIT").InnerText
                    Case xmlTag.CREDIT : toreturn = xmlNode(i).Item("CREDIT").InnerText
                    Case xmlTag.BALANCE : toreturn = xmlNode(i).Item("BALANCE").InnerText
                    Case xmlTag.PCS : toreturn = xmlNode(i).Item("PCS").InnerText
                    Case xmlTag.QTY : toreturn = xmlNode(i).Item("QTY").InnerText
                End Select
            Next

        Catch ex As Exception
            ' A missing child makes Item return Nothing, so reading InnerText throws and lands
            ' here; the caller then receives the empty string.
            MessageBox.Show("'" & tag.ToString() & "' not found in the config file." & vbCrLf & "Delete the config file (server.garretra) to reconfigure it.", "CONFIGURATION [ReadElementValue]", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            If fs IsNot Nothing Then fs.Dispose()
            xmlDoc = Nothing : xmlNode = Nothing
        End Try
        Return toreturn
    End Function

    ''' <summary>
    ''' Sets the requested width element to the trimmed value in every LEDGERWIDTH element and saves
    ''' the document back to the same file.
    ''' </summary>
    Public Sub ReplaceElementValue(ByVal tag As xmlTag, ByVal pValue As String, ByVal cnfile As String)
        Dim xmlDoc As New XmlDataDocument()
        Dim xmlNode As XmlNodeList
        Dim fs As FileStream = Nothing
        Try
            fs = New FileStream(cnfile, FileMode.Open, FileAccess.Read)
            xmlDoc.Load(fs)
            xmlNode = xmlDoc.GetElementsByTagName("LEDGERWIDTH")
            For i As Integer = 0 To xmlNode.Count - 1
                Select Case tag
                    Case xmlTag.CL : xmlNode(i).Item("CL").InnerText = pValue.Trim()
                    Case xmlTag.CONAME : xmlNode(i).Item("CONAME").InnerText = pValue.Trim()
                    Case xmlTag.DATES : xmlNode(i).Item("DATES").InnerText = pValue.Trim()
                    Case xmlTag.CLEARING : xmlNode(i).Item("CLEARING").InnerText = pValue.Trim()
                    Case xmlTag.VOUCHER : xmlNode(i).Item("VOUCHER").InnerText = pValue.Trim()
                    Case xmlTag.BILLCHQ : xmlNode(i).Item("BILLCHQ").InnerText = pValue.Trim()
                    Case xmlTag.SLIP : xmlNode(i).Item("SLIP").InnerText = pValue.Trim()
                    Case xmlTag.SDAYS : xmlNode(i).Item("SDAYS").InnerText = pValue.Trim()
                    Case xmlTag.REFERENCE : xmlNode(i).Item("REFERENCE").InnerText = pValue.Trim()
                    Case xmlTag.DEBIT : xmlNode(i).Item("DEBIT").InnerText = pValue.Trim()
                    Case xmlTag.CREDIT : xmlNode(i).Item("CREDIT").InnerText = pValue.Trim()
                    Case xmlTag.BALANCE : xmlNode(i).Item("BALANCE").InnerText = pValue.Trim()
                    Case xmlTag.PCS : xmlNode(i).Item("PCS").InnerText = pValue.Trim()
                    Case xmlTag.QTY : xmlNode(i).Item("QTY").InnerText = pValue.Trim()
                End Select
            Next
            ' The read stream is closed before Save, because the open stream would otherwise keep
            ' the file in use while it is being rewritten.
            fs.Close() : xmlDoc.Save(cnfile)
        Catch ex As Exception
            MessageBox.Show("'" & tag.ToString() & "' not found in the config file." & vbCrLf & "Delete the config file (server.garretra) to reconfigure it.", "CONFIGURATION [ReplaceElementValue]", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            ' Dispose after Close does no harm, and it also releases the stream when the load or
            ' the update throws.
            If fs IsNot Nothing Then fs.Dispose()
            xmlDoc = Nothing : xmlNode = Nothing
        End Try
    End Sub
#End Region


End Class
