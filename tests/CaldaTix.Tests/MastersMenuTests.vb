Imports System.Globalization
Imports System.Threading
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Imports RaldaDor.Services
Imports Xunit

''' <summary>
''' Master windows opened from the running program's main window (105 MDI_frm_Main) with a company
''' opened in a scratch year database (table.sql on MariaDB 127.0.0.1:3310, db.sh): the account
''' master (074 xtraMaster) saves an account through its Save button, its opening balance is saved
''' in Opening Balance (074 XtraOpbal_Single, whose new entry once sent '' as its clearing date),
''' and the account is found again by its name, changed and saved; and the menu entries of parts
''' 001, 006, 007, 008, 014, 042, 043 and 059 each open their window with no message box. Boxes and
''' dialogs are closed by a timer and recorded.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class MastersMenuTests

    Private Const YearDb As String = "garretra_masters_menu"

    ''' <summary>Text of a message box (Mono's MessageBoxForm keeps it in a private field).</summary>
    Private Shared Function BoxText(ByVal f As Form) As String
        Dim fi = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Return If(fi Is Nothing, Nothing, CStr(fi.GetValue(f)))
    End Function

    ''' <summary>
    ''' Opens the company of YearDb in the main window as the program does after its company list,
    ''' runs the body and puts everything back. Modal forms are recorded in seen (box text or form
    ''' type) and closed.
    ''' </summary>
    Private Shared Sub WithOpenedCompany(ByVal seen As List(Of String), ByVal body As Action(Of MDI_frm_Main))
        NewYearDatabase(YearDb)
        Exec("defaultsas", "DELETE FROM existedcompanyinfo WHERE databasenme='" & YearDb & "';" &
             "INSERT INTO existedcompanyinfo (trnasid, coname, coshtname, coid, coayear, databasenme, companynature) VALUES (90627,'MASTERS TEXTILES','MT',1,'2062-2063','" & YearDb & "','TRADERS');")
        Exec(YearDb, "INSERT IGNORE INTO citymaster (trnasid, cityname) VALUES (1,'SURAT');" &
             "INSERT INTO companymaster (trnasid, coname, coshtname, coayear, decimals, fromdt, todate, cocitycode, costate) VALUES (1,'MASTERS TEXTILES','MT','2062-2063','2','2062-04-01','2063-03-31','1','24');" &
             "INSERT IGNORE INTO acgroupmaster (trnasid, acgpname, acgptype) VALUES (1,'SUNDRY DEBTORS',3),(2,'BANK ACCOUNTS',1);")
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        Dim closing As New List(Of Form)
        Dim closer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.Modal AndAlso f.IsHandleCreated AndAlso Not closing.Contains(f) Then
                                            Dim text As String = If(BoxText(f), f.GetType.Name)
                                            seen.Add(text)
                                            closing.Add(f)
                                            f.BeginInvoke(Sub()
                                                              closing.Remove(f)
                                                              If f.IsDisposed Then Return
                                                              ' The account master's "Do you want to edit ...?" is answered Yes.
                                                              If text.StartsWith("Do you want to edit") Then f.DialogResult = DialogResult.Yes Else f.Close()
                                                          End Sub)
                                        End If
                                    Next
                                End Sub
        Dim oldFetch As Fetch = InitializeApp.service_fetch
        Dim oldConn As MySqlConnection = InitializeApp.mysql_conn
        Dim main As MDI_frm_Main = Nothing
        Try
            closer.Start()
            InitializeApp.service_fetch = New Fetch("defaultsas")
            InitializeApp.mysql_conn = New MySqlConnection(InitializeApp.service_fetch.GetConnectionString)
            InitializeApp.mysql_conn.Open()
            main = Global.CaldaTix.My.MyProject.Forms.MDI_frm_Main
            main.Show()
            Assert.True(main.OpenCompany("MASTERS TEXTILES", "2062-2063"))
            Call New Utilities.MDIForm().SetMenuStrip(True, "")
            body(main)
        Finally
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f IsNot main AndAlso f.Text <> "Home" Then f.Close()
            Next
            ' The timer still runs, so a "close all forms" box cannot hold the run.
            If main IsNot Nothing Then main.CloseCompanyToolStripMenuItem.PerformClick()
            closer.Dispose()
            If InitializeApp.mysql_conn IsNot Nothing Then InitializeApp.mysql_conn.Close()
            InitializeApp.service_fetch = oldFetch
            InitializeApp.mysql_conn = oldConn
            InitializeApp.gblCompanyID = 0
            InitializeApp.gblCompanyName = ""
            InitializeApp.gblUserID = 0
            Thread.CurrentThread.CurrentCulture = oldCulture
            Exec("defaultsas", "DELETE FROM existedcompanyinfo WHERE databasenme='" & YearDb & "';")
            Exec("", "DROP DATABASE IF EXISTS " & YearDb)
        End Try
    End Sub

    Private Shared Function OpenedAccountMaster() As GARRETRA.Masters.xtraMaster
        Return Application.OpenForms.OfType(Of GARRETRA.Masters.xtraMaster).Single()
    End Function

    Private Shared Function Editor(ByVal f As Form, ByVal name As String) As BaseEdit
        Return CType(Member(f, name), BaseEdit)
    End Function

    <Fact>
    Public Sub AccountIsSavedFromTheMenuThenFoundByItsNameChangedAndSavedAgain()
        Dim seen As New List(Of String)
        WithOpenedCompany(seen,
            Sub(main)
                main.Ac_AddAc.PerformClick()
                Dim f As GARRETRA.Masters.xtraMaster = OpenedAccountMaster()
                ' A new account starts in the debtors' group (type SALE); the code is made when the
                ' name box is left.
                Assert.Equal("SUNDRY DEBTORS", Editor(f, "CMB_ACGRP").Text)
                f.Activate()
                Editor(f, "TXT_ACCOUNT").Focus()
                Editor(f, "TXT_ACCOUNT").EditValue = "RAM TRADERS"
                Editor(f, "CMB_CITY").Focus()
                Editor(f, "CMB_CITY").EditValue = "SURAT"
                Editor(f, "CMB_STATE").EditValue = "GUJARAT"
                CType(Member(f, "BTN_SAVE"), SimpleButton).PerformClick()
                ' "Saved ... add more?" is answered No (closed), and the window closes.
                Application.DoEvents()
                Assert.True(f.IsDisposed)
                Dim acc As DataTable = Rows(YearDb, "SELECT trnasid, acname, accode, citycode, actypegrpid, ac_tr_type FROM accountmaster")
                Assert.Equal(1, acc.Rows.Count)
                Assert.Equal("RAM TRADERS", acc.Rows(0)("acname").ToString.ToUpper)
                Assert.Equal(1, CInt(acc.Rows(0)("citycode")))
                Assert.Equal("SALE", acc.Rows(0)("ac_tr_type").ToString)
                Assert.Equal("R000001", acc.Rows(0)("accode").ToString)
                Assert.Equal(1, CInt(acc.Rows(0)("actypegrpid")))
                Dim id As Integer = CInt(acc.Rows(0)("trnasid"))

                ' Its opening balance, entered in Masters > Accounts > Opening Balance (the account
                ' master itself always saves 0): picked from the account list, 5000 debit.
                main.Ac_OpeningBal.PerformClick()
                Dim op As GARRETRA.Masters.XtraOpbal_Single = Application.OpenForms.OfType(Of GARRETRA.Masters.XtraOpbal_Single).Single()
                Dim opAccount As ComboBoxEdit = CType(Editor(op, "CMB_ACCOUNT"), ComboBoxEdit)
                opAccount.SelectedIndex = 0
                Editor(op, "CMB_AC_GROUP").EditValue = "SUNDRY DEBTORS"
                Editor(op, "TXT_AMOUNT").EditValue = 5000
                CType(Editor(op, "RB_DRCR"), RadioGroup).SelectedIndex = 0
                CType(Member(op, "BTN_SAVE"), SimpleButton).PerformClick()
                op.Close()
                Dim ob As DataTable = Rows(YearDb, "SELECT actrnasid, dramount, cramount, acdate FROM garretra WHERE menutype=-1 AND billid=-100")
                Assert.Equal(1, ob.Rows.Count)
                Assert.Equal(id, CInt(ob.Rows(0)("actrnasid")))
                Assert.Equal(5000D, CDec(ob.Rows(0)("dramount")))
                Assert.Equal(New Date(2062, 4, 1), CDate(ob.Rows(0)("acdate")))

                ' Reopened from the menu: the name typed lists the existing account, Enter asks
                ' "Do you want to edit ...?" (answered Yes) and loads it; changed and saved.
                main.Ac_AddAc.PerformClick()
                f = OpenedAccountMaster()
                Editor(f, "TXT_ACCOUNT").EditValue = "RAM"
                Assert.True(CType(Member(f, "GBOX_ACLIST"), Control).Visible)
                Run(f, "TXT_ACCOUNT_KeyDown", Editor(f, "TXT_ACCOUNT"), New KeyEventArgs(Keys.Enter))
                Assert.True(f.Text = "Account - Edit", String.Join(" | ", seen))
                Assert.Equal("RAM TRADERS", Editor(f, "TXT_ACCOUNT").Text.ToUpper)
                Assert.Equal("SURAT", Editor(f, "CMB_CITY").Text)
                Editor(f, "TXT_ACCOUNT").EditValue = "RAM TRADERS SURAT"
                Editor(f, "CMB_CITY").EditValue = "NAVSARI"
                CType(Member(f, "BTN_SAVE"), SimpleButton).PerformClick()
                Application.DoEvents()
                Assert.True(f.IsDisposed)
                acc = Rows(YearDb, "SELECT a.trnasid, a.acname, c.cityname FROM accountmaster a JOIN citymaster c ON c.trnasid=a.citycode")
                Assert.Equal(1, acc.Rows.Count)
                Assert.Equal(id, CInt(acc.Rows(0)("trnasid")))
                Assert.Equal("RAM TRADERS SURAT", acc.Rows(0)("acname").ToString.ToUpper)
                Assert.Equal("NAVSARI", acc.Rows(0)("cityname").ToString.ToUpper)
            End Sub)
        Assert.Equal({"Data have been saved successfully. Do you want to add more?", "Opening balance saved successfully.", "Do you want to edit RAM TRADERS, SURAT?",
                      "Data have been saved successfully. Do you want to add more?"}, seen)
    End Sub

    ''' <summary>
    ''' Each menu entry of parts 001, 006, 007, 008, 014, 042, 043 and 059 opens its window
    ''' (shown or as a dialog) and no message box appears, for a company with a bank and a party
    ''' account and the administrator signed in.
    ''' </summary>
    <Fact>
    Public Sub EachMenuEntryOfTheSmallMasterPartsOpensItsWindowWithoutABox()
        Dim seen As New List(Of String)
        Dim result As New List(Of String)
        WithOpenedCompany(seen,
            Sub(main)
                Exec(YearDb, "INSERT INTO accountmaster (trnasid, acgrpid, actypegrpid, acname, ac_tr_type, citycode, acstate) VALUES " &
                             "(1,1,2,'STATE BANK','BANK',1,24),(2,2,1,'RAM TRADERS','SALE',1,24);")
                InitializeApp.gblUserID = 2     ' ADMIN of defaultsas.usermster
                Dim entries As ToolStripMenuItem() = {main.ttsmCatalogue, main.GodownToolStripMenuItem, main.m_CoGp, main.ChequeBookToolStripMenuItem,
                    main.TDSLimitToolStripMenuItem, main.PartyGroupToolStripMenuItem, main.PriceListerToolStripMenuItem1,
                    main.PrintPriceListToolStripMenuItem, main.ttsm_trailbal}
                For Each m As ToolStripMenuItem In entries
                    seen.Clear()
                    m.PerformClick()
                    Application.DoEvents()
                    Dim opened As List(Of Form) = Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot main AndAlso f.Text <> "Home").ToList()
                    result.Add(m.Name & ": " & String.Join(" ", seen.Concat(opened.Select(Function(f) f.GetType.Name))))
                    For Each f As Form In opened
                        f.Close()
                    Next
                    Application.DoEvents()
                Next
            End Sub)
        Assert.Equal({"ttsmCatalogue: Catlog", "GodownToolStripMenuItem: frmGodown", "m_CoGp: CompnyGpBasic",
                      "ChequeBookToolStripMenuItem: ChequeMasterfrm", "TDSLimitToolStripMenuItem: tdslmtform",
                      "PartyGroupToolStripMenuItem: PartyGroup", "PriceListerToolStripMenuItem1: PriceListPrintfrm",
                      "PrintPriceListToolStripMenuItem: PriceListPrintfrm", "ttsm_trailbal: agtrbalfrm"}, result)
    End Sub

End Class
