' Sets up the form for loading, exporting and e-mailing documents. SetCtrl hides the settings
' panel, loads the stored SMTP and WhatsApp settings, resets the filters and dates, and lays out a
' 20-column grid. Its column positions are kept in _fcol for the rest of the class to use.
' ShowSettings switches between the settings panel and the main panel, and the hyperlink's caption
' records which one is showing. BTN_OK checks the e-mail, port and password fields before saving
' them through _DATASAVER, and returns to the main panel only when the save succeeds.
Imports C1.Win.C1FlexGrid
Imports DevExpress.XtraEditors

Partial Public Class xtraSendEmailExportDoc
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True only when every step finishes; any exception is reported with the method name
    ''' as a tag, and the result stays False.
    ''' </summary>
    Private Function SetCtrl() As Boolean
        SetCtrl = False
        ' fxd sums the widths of the visible columns other than receipt, so the receipt column can
        ' be stretched to fill what is left of the grid.
        Dim fxd As Integer
        fxd = 0
        Try

            'PANEL POSITIONING
            PNL_SETTING.Left = HLNK_SETTING.Left
            ' The WhatsApp button starts disabled, and nothing in this method enables it.
            BTN_WAPP.Enabled = False

            ' ShowSettings(False) enables BTN_LOAD and runs IsItemSelected before the settings are
            ' read into the fields.
            ShowSettings(False)
            LoadEmailSettings()
            GetWhatsAppSettings()

            CMB_FILTER.SelectedIndex = 0
            CMB_EXP_TO.SelectedIndex = 0
            ' Both ends of the date range default to today.
            TXT_DT_FROM.Value = Now.Date
            TXT_DT_TO.Value = Now.Date
            RBGRP_MAILTO.SelectedIndex = 0
            CMB_FILTER.SelectedIndex = 0

            PBAR_CTRL.EditValue = 0

            'set enable buttons
            BTN_EXPORT.Enabled = False
            ' Export and send are disabled after ShowSettings(False), so both start off whatever
            ' IsItemSelected decided, since the grid has no data rows yet.
            BTN_SEND.Enabled = False

            'fcol
            'parameter fcol
            With _fcol
                ' Indexes run from 0 to 19 to match Cols.Count = 20 below; adding a column means
                ' raising that count as well.
                .sel = 0
                .dt = 1
                .bno = 2
                .receipt = 3
                .party = 4
                .city = 5
                .email = 6
                .phone = 7
                .pid = 8
                .bid = 9
                .amt = 10
                .lrno = 11
                .status = 12

                .coname = 13
                .cophone = 14
                .transport = 15
                .lrdate = 16
                .parentid = 17
                .vhno = 18
                .menutype = 19
            End With



            'flxgrid
            With FLXGRD
                .Styles.Normal.Border.Color = _COMN.GetVisualGridBoarderColour
                ' One row that is also the fixed row leaves only the header, which clears any
                ' earlier data.
                .Rows.Count = 1
                .Rows.Fixed = 1
                .Cols.Count = 20
                .Cols.Fixed = 0

                .Cols(_fcol.sel).Caption = ""
                .Cols(_fcol.dt).Caption = "DATE"
                .Cols(_fcol.bno).Caption = "VH/BILL"
                .Cols(_fcol.receipt).Caption = "RECIPIENT/SUPPLIER"
                .Cols(_fcol.party).Caption = "PARTY/AGENT"
                .Cols(_fcol.city).Caption = "CITY"
                .Cols(_fcol.email).Caption = "E-MAIL"
                .Cols(_fcol.phone).Caption = "MOBILE"
                .Cols(_fcol.pid).Caption = "PID"
                .Cols(_fcol.bid).Caption = "BID"
                .Cols(_fcol.amt).Caption = "AMOUNT"
                .Cols(_fcol.status).Caption = "STATUS"

                .Cols(_fcol.coname).Caption = "CONAME"
                .Cols(_fcol.cophone).Caption = "COPHONE"
                .Cols(_fcol.transport).Caption = "transport"
                .Cols(_fcol.lrno).Caption = "LR NO"
                .Cols(_fcol.lrdate).Caption = "lrdate"
                .Cols(_fcol.parentid).Caption = "parentid"
                .Cols(_fcol.vhno).Caption = "billno"
                .Cols(_fcol.menutype).Caption = "menutype"

                .Cols(_fcol.sel).Width = 25
                .Cols(_fcol.dt).Width = 80
                .Cols(_fcol.bno).Width = 60
                .Cols(_fcol.receipt).Width = 110
                .Cols(_fcol.party).Width = 140
                .Cols(_fcol.city).Width = 140
                .Cols(_fcol.email).Width = 150
                .Cols(_fcol.phone).Width = 100
                .Cols(_fcol.lrno).Width = 100

                .Cols(_fcol.pid).Visible = False
                .Cols(_fcol.bid).Visible = False
                .Cols(_fcol.amt).Visible = False

                .Cols(_fcol.coname).Visible = False
                .Cols(_fcol.cophone).Visible = False
                .Cols(_fcol.transport).Visible = False
                ' lrno stays visible at width 100, so it counts toward fxd.
                .Cols(_fcol.lrno).Visible = True
                .Cols(_fcol.lrdate).Visible = False
                .Cols(_fcol.parentid).Visible = False
                .Cols(_fcol.vhno).Visible = False
                .Cols(_fcol.menutype).Visible = False

                .Cols(_fcol.amt).Width = 90
                .Cols(_fcol.status).Width = 100


                .Cols(_fcol.sel).DataType = GetType(System.Boolean)
                ' Row 0 is the header, so this checkbox sits in the header cell of the selection
                ' column.
                .SetCellCheck(0, _fcol.sel, CheckEnum.Unchecked)
                .Cols(_fcol.sel).StyleNew.ImageAlign = ImageAlignEnum.CenterCenter
                .Cols(_fcol.email).StyleNew.TextAlign = TextAlignEnum.LeftTop
                .Cols(_fcol.lrno).StyleNew.TextAlign = TextAlignEnum.LeftTop
                .Cols(_fcol.phone).StyleNew.TextAlign = TextAlignEnum.LeftTop
                .Cols(_fcol.status).StyleNew.TextAlign = TextAlignEnum.RightBottom
                .Cols(_fcol.vhno).StyleNew.TextAlign = TextAlignEnum.LeftTop
                .Cols(_fcol.menutype).StyleNew.TextAlign = TextAlignEnum.LeftTop
                .Cols(_fcol.status).StyleNew.ForeColor = Color.Red

                ' Visible columns other than receipt are sel 25, dt 80, bno 60, party 140, city
                ' 140, email 150, phone 100, lrno 100 and status 100, giving fxd = 895; a grid
                ' 1200 wide then gives receipt 1200 - 895 - 20 = 285.
                For i = 0 To .Cols.Count - 1
                    If .Cols(i).Visible Then
                        If i <> _fcol.receipt Then
                            fxd = fxd + .Cols(i).Width
                        End If
                    End If
                Next
                .Cols(_fcol.receipt).Width = .Width - fxd - 20
            End With

            _Services.SetFlexGridAppearance(Me, Nothing, Nothing, TextAlignEnum.RightBottom, False)

            SetCtrl = True
        Catch ex As Exception
            MessageBox.Show("[SetCtrl]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    ''' <summary>
    ''' The four WhatsApp values are reset first, so a failed read leaves type 0 and empty strings.
    ''' Only the first row is read, and an empty table fails at Rows(0) and is reported. Both
    ''' directories get a trailing backslash so that file names can be appended directly.
    ''' </summary>
    Private Sub GetWhatsAppSettings()
        Dim dttemp As New DataTable
        WhatsAppType = 0
        WhatsAppToken = ""
        WhatsAppKeyDir = ""
        WhatsAppDocDir = ""
        Try
            dttemp = _COMN.GetWhatAppSettings(_CONN)
            If Not IsNothing(dttemp) Then
                WhatsAppType = dttemp.Rows(0).Item("wapp")
                WhatsAppToken = dttemp.Rows(0).Item("wapp_token")
                WhatsAppKeyDir = dttemp.Rows(0).Item("wapp_dir") & "\"
                WhatsAppDocDir = dttemp.Rows(0).Item("wapp_docdir") & "\"
            End If
        Catch ex As Exception
            XtraMessageBox.Show("[GetWhatsAppSettings]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dttemp) Then dttemp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' True shows the settings panel and locks the main panel along with load, send and export.
    ''' False reverses this and lets IsItemSelected decide the send and export state.
    ''' </summary>
    Private Sub ShowSettings(ByVal s As Boolean)
        If s = True Then
            HLNK_SETTING.Text = "Hide e-mail settings"
            PNL_SETTING.Visible = True
            PNL_SETTING.Enabled = True
            PNL_MAIN.Enabled = False
            BTN_LOAD.Enabled = False
            BTN_SEND.Enabled = False
            BTN_EXPORT.Enabled = False
            TXT_NAME.SelectAll()
            TXT_NAME.Focus()
        Else
            HLNK_SETTING.Text = "Show e-mail settings"
            PNL_SETTING.Visible = False
            PNL_SETTING.Enabled = False
            PNL_MAIN.Enabled = True
            BTN_LOAD.Enabled = True
            IsItemSelected()
            TXT_DT_FROM.Select()
            TXT_DT_FROM.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The caption text is the toggle state, so it must match the exact strings that ShowSettings
    ''' writes.
    ''' </summary>
    Private Sub HLNK_SETTING_OpenLink(sender As Object, e As DevExpress.XtraEditors.Controls.OpenLinkEventArgs) Handles HLNK_SETTING.OpenLink
        If HLNK_SETTING.Text = "Show e-mail settings" Then
            ShowSettings(True)
        Else
            ShowSettings(False)
        End If
    End Sub

    Private Sub BTN_CLOSE_Click(sender As Object, e As EventArgs) Handles BTN_CLOSE.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fields are checked in the order e-mail, port, password, and the first one that fails gets a
    ''' message and focus. Val turns non-numeric text into 0, so a port of "" or "abc" is rejected.
    ''' The two check boxes are stored as "1" or "0". The panel closes only when SaveEmailSettings
    ''' returns True.
    ''' </summary>
    Private Sub BTN_OK_Click(sender As Object, e As EventArgs) Handles BTN_OK.Click
        If TXT_EMAIL.Text.Trim.Length > 0 Then
            If Val(TXT_SMTP_PROT.Text) > 0 Then
                If TXT_PASSW.Text.Trim.Length > 0 Then
                    If _DATASAVER.SaveEmailSettings(TXT_NAME.Text, TXT_EMAIL.Text, TXT_SMTP_SRVR.Text, TXT_PASSW.Text, IIf(CHK_REQAUTH.Checked = True, "1", "0"), Val(TXT_SMTP_PROT.Text), IIf(CHK_SSL_REQ.Checked = True, "1", "0"), _COID, _CONN) Then ShowSettings(False)
                Else
                    XtraMessageBox.Show("Password not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    TXT_PASSW.SelectAll()
                    TXT_PASSW.Focus()
                End If
            Else
                XtraMessageBox.Show("SMTP port is required.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                TXT_SMTP_PROT.SelectAll()
                TXT_SMTP_PROT.Focus()
            End If
        Else
            XtraMessageBox.Show("E-mail address not valid.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            TXT_EMAIL.SelectAll()
            TXT_EMAIL.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The company id is joined straight into the query. Every returned row is copied into the
    ''' fields, so with several rows the last one wins, and with none the fields keep their current
    ''' text. A check box is ticked only when Val of its column equals 1. The Finally block restores
    ''' the cursor even after an error.
    ''' </summary>
    Private Sub LoadEmailSettings()
        Dim strQuery As String = ""
        Dim dttemp As New DataTable
        Try
            Cursor = Cursors.WaitCursor
            strQuery = "select * from defaultsas.email where (coid=" & _COID & ");"
            dttemp = _COMN.GetData(strQuery, _CONN, False)
            For Each dr As DataRow In dttemp.Rows
                TXT_NAME.Text = dr.Item("cname")
                TXT_EMAIL.Text = dr.Item("mailid")
                TXT_SMTP_SRVR.Text = dr.Item("smtp")
                TXT_PASSW.Text = dr.Item("passw")
                CHK_REQAUTH.Checked = Val(dr.Item("smtp_auth")) = 1
                TXT_SMTP_PROT.Text = dr.Item("smtp_port")
                CHK_SSL_REQ.Checked = Val(dr.Item("ssl_req")) = 1
            Next
        Catch ex As Exception
            XtraMessageBox.Show("[LoadEmailSettings]" & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If Not IsNothing(dttemp) Then dttemp.Dispose()
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
