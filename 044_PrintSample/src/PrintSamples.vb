' Drives a print-template editor form. The constructor opens one MySQL connection from the Fetch
' service built for the given database. LoadMe records the company and report ids and shows the
' form as an MDI child, and its Load event fills the print-type list and pulls sample tables for
' transaction id nTransid. Pressing Enter in the name box checks printmaster for that template
' name; LoadPrint then copies the first matching row into the checkboxes, radio buttons and
' rich-text boxes, splitting the stored RichText on the 'ô' character into sections. The
' connection and the service stay open until FormClosing releases them.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports PrinterClassModule

Imports SProcesses
Imports RaldaDor.Services
Imports System.Data.DataTableExtensions

Partial Public Class PrintSamples
    Inherits MIVOTOR.ParamDlg

    ''' <summary>
    ''' Set only by LoadMe from the values its caller passes.
    ''' </summary>
    Dim iCompanyid As Integer = 0
    Dim irepid As Integer = 0
    ''' <summary>
    ''' Sample data tables. DatabaseRuntime replaces several of them with query results when the
    ''' form loads.
    ''' </summary>
    Dim dTable As New System.Data.DataTable
    Dim dtMasters As New System.Data.DataTable
    Dim dtTransDetails As New System.Data.DataTable
    Dim dtInvDetails As New System.Data.DataTable
    Dim dtSubPurDet As New System.Data.DataTable
    Dim dtSubOutwardDet As New System.Data.DataTable
    Dim dtSubInwardDet As New System.Data.DataTable
    Dim dtSalePurchDetSumm As New System.Data.DataTable
    Dim dtAddLess As New System.Data.DataTable
    Dim dtJourMst As New System.Data.DataTable
    Dim dtJourDet As New System.Data.DataTable
    Dim dtRecPayMst As New System.Data.DataTable
    Dim dtRecPayDet As New System.Data.DataTable
    Dim dtProduction As New System.Data.DataTable
    Dim dtAccount As New System.Data.DataTable
    ''' <summary>
    ''' The transaction id passed to every GetQuery call in DatabaseRuntime. It is public, so a
    ''' caller can change it before the form is shown, because DatabaseRuntime runs from the Load
    ''' event.
    ''' </summary>
    Public nTransid As Integer = 11
    Dim copies As Integer = 1
    Public dtBetween As New System.Data.DataTable
    Dim cTable As String = ""

    Dim lBold As Boolean = False
    Dim nFontSize As Integer = 10
    Dim nFont As Integer = 10
    Dim lAddLess As Boolean = False
    Dim nDetail As Integer = 0
    ''' <summary>
    ''' Holds at most one row with ImageHorz and ImageVert columns. LoadCmb adds the columns and
    ''' LoadPrint fills the row when a template has an image path.
    ''' </summary>
    Dim dtImageSize As New DataTable

    Dim _databaseName As String = ""
    Dim lSubStr As Boolean = True
    Dim nLin As Integer = 0
    Dim lPrint As Boolean = True
    ''' <summary>
    ''' The database name is kept, and the service and connection built here are shared by every
    ''' later query on this form.
    ''' </summary>
    Public Sub New(ByVal databaseName As String)
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        _databaseName = databaseName
        ' Services must be set before the next line, because the connection string comes from it.
        Services = New RaldaDor.Services.Fetch(databaseName)
        conn = New MySqlConnection(Services.GetConnectionString)
        ' The connection is opened once here and is only closed in FormClosing.
        conn.Open()
        ' Add any initialization after the InitializeComponent() call.
        cmbName.Text = ""
        ClearData()
        SetMastersFields()
        SetTransItemFields()
        SetInvItemFields()
        SetSubItemFields()
        SetSubInwFields()
        SetSubOutFields()
        SetAddLessFields()
        SetJourMstFields()
        SetJourDetFields()
        SetRecPayMstFields()
        SetRecPayDetFields()
        SetProductionMst()
        SetAccountMaster()
        SetSalePursumm()
    End Sub
    ''' <summary>
    ''' Stores the ids before showing the form. The first Show raises Load, which runs LoadCmb and
    ''' DatabaseRuntime.
    ''' </summary>
    Public Sub LoadMe(ByVal parent As Form, ByVal pCompanyid As Integer, ByVal prepid As Integer)
        iCompanyid = pCompanyid
        irepid = prepid

        Me.MdiParent = parent
        Me.Show()
    End Sub

    Private Sub PrintSamples_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadCmb()
    End Sub

    ''' <summary>
    ''' Fills the print-type list, loads the sample data, and prepares the image-size table.
    ''' </summary>
    Private Sub LoadCmb()
        cmbPrint.Items.Add("Sales")
        cmbPrint.Items.Add("Purchase")
        cmbPrint.Items.Add("Inward Challan")
        cmbPrint.Items.Add("Outward Challan")
        cmbPrint.Items.Add("Receipt Voucher")
        cmbPrint.Items.Add("Payment Voucher")
        cmbPrint.Items.Add("Credit Note")
        cmbPrint.Items.Add("Debit Note")
        cmbPrint.Items.Add("Journal Note")
        ' DropDownList restricts the user to the nine entries added above.
        cmbPrint.DropDownStyle = ComboBoxStyle.DropDownList
        DatabaseRuntime()
        ' The Contains check keeps the columns from being added twice if this code runs again.
        If Not dtImageSize.Columns.Contains("ImageHorz") Then
            dtImageSize.Columns.Add("ImageHorz")
            dtImageSize.Columns.Add("ImageVert")

        End If
    End Sub
    ''' <summary>
    ''' Shows one error box that puts the location string in brackets above the exception text.
    ''' </summary>
    Private Sub Exceptions(ByVal ErrMsg As String, ByVal ErrGeneratedIN As String)
        MessageBox.Show("An exception was encountered." + vbCrLf + _
            vbCrLf + "Please contact us to inform about this exception." + _
            " We are sorry for the inconvenience." + vbCrLf + vbCrLf + _
            "Exception Description: [ " + ErrGeneratedIN + " ]" + vbCrLf + _
            ErrMsg, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
    Private Sub PrintSamples_ReportCancel() Handles MyBase.ReportCancel
    End Sub

    Private Sub cmbName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbName.KeyDown
        ' Only Enter triggers a lookup, so typing in the box does not query the database on every
        ' key.
        If e.KeyCode = Keys.Return Then LoadRepTemplate()
    End Sub

    ''' <summary>
    ''' Copies the first row of the named print design into the editor controls. Any exception is
    ''' shown as an information message, and the controls may then be only partly filled.
    ''' </summary>
    Private Sub LoadPrint(ByVal Name As String)
        Try
            ' Only row 0 of the result is used, even if more rows come back.
            dtPrit = Services.GetPrintDesign(0, Name, Nothing)
            If dtPrit.Rows.Count > 0 Then
                cmbPrint.Tag = dtPrit.AsEnumerable.ElementAtOrDefault(0)("Trnasid")
                cmbPrint.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("Print")
                cmbName.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("PrintName")
                txtSize.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("Size")
                ' These flags are compared with the number 1, while the later ones are compared
                ' with the string "1".
                chkCompany.Checked = dtPrit.AsEnumerable.ElementAtOrDefault(0)("Company") = 1
                chkCompAddr.Checked = dtPrit.AsEnumerable.ElementAtOrDefault(0)("CompanyAddr") = 1
                chkPrintDocument.Checked = dtPrit.AsEnumerable.ElementAtOrDefault(0)("PrintDocument") = 1
                chkDoublePrint.Checked = dtPrit.AsEnumerable.ElementAtOrDefault(0)("DoublePrint") = 1
                chkPrintAddLess0.Checked = dtPrit.AsEnumerable.ElementAtOrDefault(0)("PrintAddLess0") = "1"
                chkSumAfterEachAddLess.Checked = dtPrit.AsEnumerable.ElementAtOrDefault(0)("SumAfterEachAddLess") = "1"
                ' A null value becomes "0", which leaves the box unchecked instead of failing the
                ' comparison.
                chkLeaveItemSpace.Checked = IIf(dtPrit.AsEnumerable.ElementAtOrDefault(0)("LeaveItemSpace") Is DBNull.Value, "0", dtPrit.AsEnumerable.ElementAtOrDefault(0)("LeaveItemSpace")) = "1"
                txtItemPrint.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("ItemPrint")
                ' Null offsets become 0.
                txtSubItemPrintVert.Text = IIf(dtPrit.AsEnumerable.ElementAtOrDefault(0)("SubItemPrintVert") Is DBNull.Value, 0, dtPrit.AsEnumerable.ElementAtOrDefault(0)("SubItemPrintVert"))
                txtSubItemPrintHorz.Text = IIf(dtPrit.AsEnumerable.ElementAtOrDefault(0)("SubItemPrintHorz") Is DBNull.Value, 0, dtPrit.AsEnumerable.ElementAtOrDefault(0)("SubItemPrintHorz"))
                txtPageEject.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("PageEject")
                txtItemPrintHoriz.Text = IIf(dtPrit.AsEnumerable.ElementAtOrDefault(0)("ItemPrintHoriz") Is DBNull.Value, 0, dtPrit.AsEnumerable.ElementAtOrDefault(0)("ItemPrintHoriz"))
                chkBillDet.Checked = IIf(dtPrit.AsEnumerable.ElementAtOrDefault(0)("BillDet") Is DBNull.Value, "0", dtPrit.AsEnumerable.ElementAtOrDefault(0)("BillDet")) = "1"
                chkLeaveItemDetailsSpace.Checked = IIf(dtPrit.AsEnumerable.ElementAtOrDefault(0)("LeaveItemDetailsSpace") Is DBNull.Value, "0", dtPrit.AsEnumerable.ElementAtOrDefault(0)("LeaveItemDetailsSpace")) = "1"
                ' If Addlesstype matches none of the three values, the radio buttons keep their
                ' previous state.
                If dtPrit.AsEnumerable.ElementAtOrDefault(0)("Addlesstype") = "All" Then
                    rbAll.Checked = True
                    rbchecked.Checked = False
                    rbUnChecked.Checked = False
                ElseIf dtPrit.AsEnumerable.ElementAtOrDefault(0)("Addlesstype") = "Checked" Then
                    rbAll.Checked = False
                    rbchecked.Checked = True
                    rbUnChecked.Checked = False
                ElseIf dtPrit.AsEnumerable.ElementAtOrDefault(0)("Addlesstype") = "UnChecked" Then
                    rbAll.Checked = False
                    rbchecked.Checked = False
                    rbUnChecked.Checked = True
                End If
                ' Sections 1 to 5 of the 'ô'-split text must exist. Each section is cut by a fixed
                ' count from the front and one character from the end. For example, a 20-character
                ' section 1 gives Substring(7, 12), which keeps characters 7 to 18.
                rtHeader.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(1).Substring(7, dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(1).Length - 8)
                rtDetails.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(2).Substring(8, dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(2).Length - 9)
                rtDetMaster.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(3).Substring(10, dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(3).Length - 11)
                rtFooter.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(4).Substring(7, dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(4).Length - 8)
                rtTermsCond.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(5).Substring(10, dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(5).Length - 11)
                ' Later sections are read only when the split yields enough parts, so designs with
                ' fewer sections still load.
                If dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c).Length > 11 Then rtDistinctDetails.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(11).Substring(12, dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(11).Length - 12 - 1)
                chkLandspace.Checked = dtPrit.AsEnumerable.ElementAtOrDefault(0)("LandSpace") = "1"
                chkTrim.Checked = dtPrit.AsEnumerable.ElementAtOrDefault(0)("AllTrim") = "1"
                ' More than six parts are needed before indexes 6 to 8 are read, and indexes 7 and
                ' 8 are then assumed present.
                If dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c).Length > 6 Then
                    rtSubItemHeader.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(6).Substring(14, dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(6).Length - 15)
                    rtSubItemDet.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(7).Substring(11, dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(7).Length - 12)
                    rtSubItemFooter.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(8).Substring(14, dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(8).Length - 15)
                End If
                If dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c).Length > 9 Then rtAddLess.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(9).Substring(8, dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(9).Length - 9)
                If dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c).Length > 10 Then rtItemTotal.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(10).Substring(10, dtPrit.AsEnumerable.ElementAtOrDefault(0)("RichText").ToString.Split("ô"c)(10).Length - 11)
                ' A null or empty ImagePath leaves txtPath and dtImageSize unchanged.
                If IIf(IsDBNull(dtPrit.AsEnumerable.ElementAtOrDefault(0)("ImagePath")), "", dtPrit.AsEnumerable.ElementAtOrDefault(0)("ImagePath")) <> "" Then
                    txtPath.Text = dtPrit.AsEnumerable.ElementAtOrDefault(0)("ImagePath")
                    ' Clearing the table first keeps exactly one size row, so later reads of
                    ' Rows(0) see this template's values.
                    dtImageSize.Clear()
                    dtImageSize.Rows.Add()
                    dtImageSize.Rows(0)("ImageHorz") = dtPrit.AsEnumerable.ElementAtOrDefault(0)("ImageHorz")
                    dtImageSize.Rows(0)("ImageVert") = dtPrit.AsEnumerable.ElementAtOrDefault(0)("ImageVert")
                End If
            Else
                ' A Tag of 0 marks that no stored design was found for this name.
                cmbPrint.Tag = 0
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Loads the typed template name if printmaster holds it. Otherwise the form is reset with
    ''' ClearData.
    ''' </summary>
    Private Sub LoadRepTemplate()
        If cmbName.Text.Trim.Length > 0 Then
            ' The trimmed name is escaped with MySqlHelper.EscapeString before it goes into the
            ' condition string.
            If Services.EntryExist("printmaster", "printname='" & MySqlHelper.EscapeString(cmbName.Text.Trim) & "'", conn, False) > 0 Then
                LoadPrint(cmbName.Text)
            Else
                ClearData()
            End If
        Else
            MessageBox.Show("There is no Print Template referred to load.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Returns the caret position with the line in X and the column in Y, both starting at 1. For
    ''' example, a caret at index 15 on a second line that starts at index 10 gives X=2 and Y=6.
    ''' </summary>
    Private Function LineColStatus(ByVal richtext As RichTextBox) As Point
        Dim pnt As Point
        Dim selStart As Integer = richtext.SelectionStart
        pnt.X = richtext.GetLineFromCharIndex(selStart) + 1
        pnt.Y = selStart - richtext.GetFirstCharIndexOfCurrentLine() + 1
        Return pnt
    End Function

    ''' <summary>
    ''' One handler serves eight rich-text boxes, and the sender decides which box is measured.
    ''' Label6 shows the line and Label7 shows the column.
    ''' </summary>
    Private Sub rtHeader_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtHeader.KeyDown, rtFooter.KeyDown, rtDetails.KeyDown, rtTermsCond.KeyDown, rtDetMaster.KeyDown, rtAddLess.KeyDown, rtItemTotal.KeyDown, rtDistinctDetails.KeyDown
        Dim pnt As Point = LineColStatus(sender)
        Label6.Text = pnt.X
        Label7.Text = pnt.Y

    End Sub
    ''' <summary>
    ''' Refreshes the sample tables for nTransid over the shared connection. It runs from LoadCmb,
    ''' so the checkbox states are those in effect when the form loads.
    ''' </summary>
    Private Sub DatabaseRuntime()
        dtAccount = GetQuery(nTransid, conn, "AccountMaster", 1)
        dtProduction = GetQuery(nTransid, conn, "ProductionMst", 1)
        dtMasters = GetQuery(nTransid, conn, "Master", 1)
        dtTransDetails = GetQuery(nTransid, conn, "btrans", 1)
        dtInvDetails = GetQuery(nTransid, conn, "ctrans", 1)
        ' The last argument is 0 when chkBillDet is checked and 1 otherwise.
        dtAddLess = GetQuery(nTransid, conn, "AddLessMst", IIf(chkBillDet.Checked = True, 0, 1))
        dtJourMst = GetQuery(nTransid, conn, "journaltrn", 1)
        dtJourDet = GetQuery(nTransid, conn, "jourdet", 1)
        dtRecPayMst = GetQuery(nTransid, conn, "RecPayMst", 1)
        dtRecPayDet = GetQuery(nTransid, conn, "recdtrn_trans_view", 1)

    End Sub
    ''' <summary>
    ''' Releases the service and the form. Errors are swallowed so that the Finally block always
    ''' runs.
    ''' </summary>
    Private Sub PrintSamples_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Services.Dispose()
            Me.Dispose(True)
            GC.SuppressFinalize(Me)
        Catch ex As Exception

        Finally
            ' The connection is closed only if it exists and is not already closed.
            If Not IsNothing(conn) Then
                If conn.State <> ConnectionState.Closed Then
                    conn.Close()
                End If
            End If


        End Try
    End Sub

End Class
