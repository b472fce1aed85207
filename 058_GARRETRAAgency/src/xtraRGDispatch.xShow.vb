' Runs a return-goods dispatch entry form inside an MDI parent. The constructor creates helper
' objects and opens one MySQL connection, then xShow stores the company, user and accounting year
' and fills in the defaults. SetValues must run before SetGrdCols, because it sets the column
' index map and the widths that SetGrdCols adds up. Every lookup shares the connection, and
' CloseMe closes it when the form closes or when opening it fails.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Input

Imports DevExpress.XtraEditors
Imports DevExpress.Utils

Imports MySql.Data
Imports MySql.Data.MySqlClient

Imports GARRETRA.Validators

Imports GARRETRA.Common
Imports GARRETRA.Printer
Imports GARRETRA.Core

Partial Public Class xtraRGDispatch
    Inherits DevExpress.XtraEditors.XtraForm

    Public Sub New(ByVal databasename As String)

        ' This call is required by the designer.
        InitializeComponent()

        _COMPANY_ID = 0
        _USERID = 0

        _DATASAVER = New DataSaver
        _CNFGREADER = New ConfigReader
        _COMNFNC = New comfunc
        _Services = New RaldaDor.Services.Fetch(databasename)

        _CTRLBIND = New ControlBindings

        _VALIDATOR = New verify

        ' The connection string comes from the Fetch service created above, so _Services must be
        ' assigned first.
        _CONN = New MySqlConnection(_Services.GetConnectionString)
        Try
            _CONN.Open()
        Catch ex As Exception
            XtraMessageBox.Show("[Connection Open]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' If the connection fails to open, the form is disposed right here, and the later
            ' xShow call sees IsDisposed and returns without showing anything.
            Me.CloseMe()
        End Try
    End Sub

    Public Sub xShow(ByVal parant As System.Windows.Forms.Form, ByVal pCompanyID As Integer, ByVal pUser As Integer, ByVal acYear As String)

        If Me.IsDisposed Then Exit Sub

        MdiParent = parant

        Me.Text = "RG Dispatch [Agency]"
        TXT_TITLE.Text = "RETURN GOODS SLIP"

        ' SetValues passes this menu type to GetDefaultPrintFormat, so it must be set before
        ' SetValues runs.
        _MNUTYPE = -8888

        BTN_SAVE.Enabled = False

        _CURRENT_COMPANY = pCompanyID
        _COMPANY_ID = pCompanyID
        _USERID = pUser
        _ACYEAR = acYear

        ' SetValues reads _CURRENT_COMPANY, _COMPANY_ID, _MNUTYPE and _USERID, so all the
        ' assignments above must come first.
        SetValues()
        Me.Show()
        Me.TXT_RG_VHER.Select()
        Me.TXT_RG_VHER.Focus()

        ' Runs after SetValues has given every other column its fixed width, because it adds those
        ' widths up.
        SetGrdCols()

    End Sub

    Private Sub SetValues()

        Me.TXT_DATE.Value = Now.Date
        Me.TXT_DLR_LRDT.Value = Now.Date
        TABCTRL.ShowHeaderFocus = DefaultBoolean.True
        TABCTRL.ShowTabHeader = DefaultBoolean.True
        TABCTRL.TabStop = False
        BTN_DEL.Enabled = False

        CHK_RG_RECD_PARTY.Enabled = False
        TXT_VOUCHER.Text = _Services.GetMaxNo("rg_dispatch", "VHNO", "COID=" & _CURRENT_COMPANY, _CONN)
        CMB_COMPANY.Text = _Services.GetCompanyName(_CURRENT_COMPANY, _CONN, "")
        ' The default format string is split on ';' and only its first field is shown, so "A;B"
        ' displays as "A".
        CMB_LAYOUT.Text = _COMNFNC.GetDefaultPrintFormat(_MNUTYPE, _COMPANY_ID, _CONN, "WIN", -1, True).Split(";")(0)
        CMB_COMPANY.Tag = _CURRENT_COMPANY
        LoadCompany()
        LoadTransporters()

        '[Set Grid Cols]
        With _fcols
            ' Indexes 0 to 10 match the 11 columns set below, and index 0 (SRNO) is the single
            ' fixed column.
            .SRNO = 0
            .SUPP = 1
            .BNO = 2
            .BDT = 3

            .DISP_VHNO = 4
            .DISP_VHDT = 5

            .PCS = 6
            .RGAMT = 7
            .EXTRAMT = 8
            .PAY_STATUS = 9
            .ID = 10
        End With

        With FLX
            .AllowEditing = False

            ' The grid starts with only the fixed header row.
            .Rows.Count = 1
            .Rows.Fixed = 1

            .Cols.Count = 11

            .Cols.Fixed = 1
            .Cols(_fcols.SRNO).Caption = "SRNO"
            .Cols(_fcols.SUPP).Caption = "SUPPLIER"

            .Cols(_fcols.BNO).Caption = "BILL"
            .Cols(_fcols.BDT).Caption = "DATE"

            .Cols(_fcols.DISP_VHNO).Caption = "DP.VHNO"
            .Cols(_fcols.DISP_VHDT).Caption = "DP.DATE"

            .Cols(_fcols.PCS).Caption = "PCS"
            .Cols(_fcols.RGAMT).Caption = "RG AMT"
            .Cols(_fcols.EXTRAMT).Caption = "EXTRA"
            .Cols(_fcols.PAY_STATUS).Caption = "STATUS"
            .Cols(_fcols.ID).Caption = "ID"

            ' ID stays in the grid but is hidden, and SetGrdCols counts only visible columns, so
            ' ID adds no width to its total.
            .Cols(_fcols.ID).Visible = False


            .Cols(_fcols.SRNO).Width = 45
            .Cols(_fcols.SUPP).Width = 200

            .Cols(_fcols.BNO).Width = 75
            .Cols(_fcols.BDT).Width = 75

            .Cols(_fcols.DISP_VHNO).Width = 75
            .Cols(_fcols.DISP_VHDT).Width = 75

            .Cols(_fcols.PCS).Width = 60
            .Cols(_fcols.RGAMT).Width = 90
            .Cols(_fcols.EXTRAMT).Width = 90
            .Cols(_fcols.PAY_STATUS).Width = 100
        End With
    End Sub

    Private Sub SetGrdCols()
        Dim tColWidth As Integer = 0

        Try
            With FLX
                For I As Integer = 0 To .Cols.Count - 1
                    If .Cols(I).Visible Then
                        ' Gives the status column the remaining width. With the widths above, the
                        ' visible columns total 45+200+75*4+60+90+90 = 785, so a 900-pixel grid
                        ' gives STATUS 900-785-20 = 95.
                        If (I <> _fcols.PAY_STATUS) Then
                            tColWidth += .Cols(I).Width
                        End If
                    End If
                Next

                .Cols(_fcols.PAY_STATUS).Width = .Width - tColWidth - 20
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[SetGrdCols]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub LoadCompany()
        Try
            With CMB_COMPANY
                CMB_COMPANY.Properties.Items.Clear()

                ' BeginUpdate and EndUpdate wrap the additions so the combo's list is updated in
                ' one batch rather than item by item.
                CMB_COMPANY.Properties.BeginUpdate()
                ' Each company row supplies its CoName and TrnasID to an ItemData2 entry.
                For Each lRow As DataRow In _COMNFNC.GetCompaniesBasedOnUser(_USERID, _CONN).Rows
                    CMB_COMPANY.Properties.Items.Add(New ItemData2(lRow("CoName"), lRow("TrnasID")))
                Next

                CMB_COMPANY.Properties.EndUpdate()
            End With
        Catch ex As Exception
            XtraMessageBox.Show("[LoadCompany]" & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub CloseMe()
        Try
            _CNFGREADER = Nothing
            _CTRLBIND = Nothing
            _Services = Nothing
            _COMNFNC = Nothing
            _DATASAVER = Nothing
            _VALIDATOR = Nothing
            _Printer = Nothing

            ' The connection is closed in Finally, so it is closed even if disposing throws; the
            ' empty Catch discards any such exception.
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception
        Finally
            If IsNothing(_CONN) = False Then
                If _CONN.State <> ConnectionState.Closed Then _CONN.Close()
            End If
        End Try
    End Sub

    Private Sub xtraDispatch_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CloseMe()
    End Sub

    Private Sub BTN_CLOSE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BTN_CLOSE.Click
        ' The button does nothing unless the first tab is selected.
        If TABCTRL.SelectedTabPageIndex <> 0 Then Exit Sub

        ' The button caption acts as a mode flag: while it reads "Cancel [F9]", pressing it clears
        ' the customer and the entry controls and switches back to close mode instead of closing
        ' the form.
        If (BTN_CLOSE.Text = "Cancel [F9]") Then
            BTN_CLOSE.Text = "Close [F9]"
            TXT_CUSTOMER.Text = ""
            TXT_CUSTOMER.Tag = 0
            ClearCtrls()
        Else
            Me.Close()
        End If
    End Sub

End Class
