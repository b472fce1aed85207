' Builds menu trees for the bar out of ToolStripMenuItem objects. Generic helpers add a captioned
' or ready-made item either to the bar's own Items or to a parent item's DropDownItems, and return
' the item so callers can keep building beneath it. The Accounts builders assemble a whole branch
' in memory and attach it under a parent item passed in. UtilityMenu instead attaches its branch
' directly to a MenuBar and wires each entry's Click to a private handler, which opens a form
' under MainForm with the clicked item's Name as cMenuAlias or calls a routine defined elsewhere.
Imports System
Imports System.Windows
Imports System.Windows.Forms
Imports System.ComponentModel

Public Class MenuBar

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        ' Runs the parameterless constructor first, then registers with the container so that
        ' disposing the container also disposes this bar.
        MyClass.New()
        'Required for Windows.Forms Class Composition Designer support
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Creates an item with the given caption, appends it to the bar's top level and returns it, so
    ''' submenus can then be hung from it with AddSubMenu.
    ''' </summary>
    Public Function AddMenu(ByRef cCaption As String) As System.Windows.Forms.ToolStripMenuItem
        Dim oAddMenu As ToolStripMenuItem
        oAddMenu = New ToolStripMenuItem
        oAddMenu.Text = cCaption
        Me.Items.Add(oAddMenu)
        Return oAddMenu
    End Function


    ''' <summary>
    ''' Adds the caller's own item, not a copy: the item made on the declaration line is dropped
    ''' when the next line reassigns the variable, so the returned reference is the object passed
    ''' in.
    ''' </summary>
    Public Function AddMenu(ByRef Menu As ToolStripMenuItem) As ToolStripMenuItem
        Dim oAddMenu As New ToolStripMenuItem
        oAddMenu = Menu
        Me.Items.Add(oAddMenu)
        Return oAddMenu
    End Function

    ''' <summary>
    ''' Returns the new child, so a deeper level can be built by passing the result back in as the
    ''' next parent.
    ''' </summary>
    Public Function AddSubMenu(ByVal oParent As ToolStripMenuItem, ByVal cCaption As String) As ToolStripMenuItem
        Dim oAddMenu As New ToolStripMenuItem
        oAddMenu.Text = cCaption
        oParent.DropDownItems.Add(oAddMenu)
        Return oAddMenu
    End Function

    ''' <summary>
    ''' Accepts any ToolStripItem kind, but the return converts it to ToolStripMenuItem, so a child
    ''' of another kind, such as a separator, is still added before the conversion throws
    ''' InvalidCastException.
    ''' </summary>
    Public Function AddSubMenu(ByRef oParent As ToolStripMenuItem, ByRef ChildMenu As ToolStripItem) As ToolStripMenuItem
        Dim ovarSub As ToolStripItem = ChildMenu
        oParent.DropDownItems.Add(ovarSub)
        Return ovarSub
    End Function

    ''' <summary>
    ''' Builds the transaction branch in display order: Bank Book Direct, Cash Book Direct, Cheque
    ''' Return, Journal Voucher, then Receipt and Payment with bank and cash children each. Names
    ''' match captions so entries can be looked up by key. No Return sets the result, so it is
    ''' False.
    ''' </summary>
    Public Function AccountTranMenu(ByVal oParent As ToolStripMenuItem) As Boolean
        Dim oManuAccounts = New ToolStripMenuItem("Accounts")

        oManuAccounts.Text = "Accounts"

        Dim ac = New ToolStripMenuItem
        Dim cb = New ToolStripMenuItem
        ac.Text = "Bank Book Direct"

        ac.Name = "Bank Book Direct"
        cb.Text = "Cash Book Direct"
        cb.Name = "Cash Book Direct"

        Dim oMnuChequeReturn As ToolStripMenuItem
        Dim oMnuJournal As ToolStripMenuItem

        Dim oMnuReceipt = New ToolStripMenuItem
        Dim oMnuPayment = New ToolStripMenuItem

        oMnuReceipt.Text = "Receipt"
        oMnuReceipt.Name = "Receipt"
        oMnuPayment.Text = "Payment"
        oMnuPayment.Name = "Payment"



        Dim oBnkRcp = New ToolStripMenuItem("Bank Receipt")
        Dim oCshRcp = New ToolStripMenuItem("Cash Receipt")
        Dim oBnkPmt = New ToolStripMenuItem("Bank Payment")
        Dim oCshPmt = New ToolStripMenuItem("Cash Payment")

        oMnuReceipt.DropDownItems.Add(oBnkRcp)
        oMnuReceipt.DropDownItems.Add(oCshRcp)

        ' A fresh item replaces the Payment item made above, so Text and Name are set again; this
        ' second object is the one that gets the payment children and is added below.
        oMnuPayment = New ToolStripMenuItem
        oMnuPayment.Text = "Payment"
        oMnuPayment.Name = "Payment"
        oMnuPayment.DropDownItems.Add(oBnkPmt)
        oMnuPayment.DropDownItems.Add(oCshPmt)

        oBnkRcp.Name = "Bank Receipt"
        oCshRcp.Name = "Cash Receipt"
        oBnkPmt.Name = "Bank Payment"
        oCshPmt.Name = "Cash Payment"

        oMnuChequeReturn = New ToolStripMenuItem
        oMnuChequeReturn.Text = "Cheque Return"
        oMnuChequeReturn.Name = "Cheque Return"


        oMnuJournal = New ToolStripMenuItem
        oMnuJournal.Text = "Journal Voucher"
        oMnuJournal.Name = "Journal Voucher"

        oManuAccounts.DropDownItems.Add(ac)
        oManuAccounts.DropDownItems.Add(cb)
        oManuAccounts.DropDownItems.Add(oMnuChequeReturn)
        oManuAccounts.DropDownItems.Add(oMnuJournal)
        oManuAccounts.DropDownItems.Add(oMnuReceipt)
        oManuAccounts.DropDownItems.Add(oMnuPayment)

        oParent.DropDownItems.Add(oManuAccounts)




    End Function

    ''' <summary>
    ''' Each entry's Name is set before it is added because the following line looks it up by that
    ''' key; without it the lookup returns Nothing and PerformClick throws NullReferenceException.
    ''' No handler is attached to these items here. Settings &amp; Preferences has no Name and is
    ''' not looked up. The result is left False.
    ''' </summary>
    Public Function AccountMstMenu(ByVal oParent As ToolStripMenuItem) As Boolean
        Dim oManuAccounts As ToolStripMenuItem
        Dim oManuAccount = New ToolStripMenuItem("Account Master")
        Dim oMnuAccountGroup = New ToolStripMenuItem("Account Group Master")
        Dim oMnuSchDes = New ToolStripMenuItem("Schedule Desginer")
        Dim oMnuAccntOpening = New ToolStripMenuItem("Account Opening Balance")

        Dim oMnuSettPref = New ToolStripMenuItem("Settings & Preferences")

        oManuAccounts = New ToolStripMenuItem("Accounts")

        oManuAccounts.Text = "Accounts"

        oManuAccount.Name = "Account Master"
        oManuAccounts.DropDownItems.Add(oManuAccount)
        oManuAccounts.DropDownItems("Account Master").PerformClick()


        oMnuAccountGroup.Name = "Account Group Master"
        oManuAccounts.DropDownItems.Add(oMnuAccountGroup)
        oManuAccounts.DropDownItems("Account Group Master").PerformClick()


        oMnuSchDes.Name = "Schedule Desginer"
        oManuAccounts.DropDownItems.Add(oMnuSchDes)
        oManuAccounts.DropDownItems("Schedule Desginer").PerformClick()


        oMnuAccntOpening.Name = "Account Opening Balance"
        oManuAccounts.DropDownItems.Add(oMnuAccntOpening)
        oManuAccounts.DropDownItems("Account Opening Balance").PerformClick()

        oManuAccounts.DropDownItems.Add(oMnuSettPref)

        oParent.DropDownItems.Add(oManuAccounts)

    End Function

    ''' <summary>
    ''' Attaches a reports branch of five group entries, in this order: ledger, payment, receipt,
    ''' final accounts and miscellaneous reports. The result is left False.
    ''' </summary>
    Public Function AccountRptMenu(ByVal oParent As ToolStripMenuItem) As Boolean
        Dim oManuAccounts As ToolStripMenuItem

        Dim oMnuLegReports = New ToolStripMenuItem("Ledger Report")
        Dim oMnuLedger = New ToolStripMenuItem("Ledger")
        Dim oMnuPmtReports = New ToolStripMenuItem("Payment Report")
        Dim oMnuBankPmt = New ToolStripMenuItem("Bank Payment")
        Dim oMnuCashPmt = New ToolStripMenuItem("Cash Payment")
        Dim oMnuRcpReports = New ToolStripMenuItem("Receipt Report")
        Dim oMnuBankRcp = New ToolStripMenuItem("Bank Receipt")
        Dim oMnucshRcp = New ToolStripMenuItem("Cash Receipt")
        Dim oMnuFnlAccount = New ToolStripMenuItem("Final Accounts")
        Dim oMnuTrialBal = New ToolStripMenuItem("Trial Balance")
        Dim oMnuBalanceSheet = New ToolStripMenuItem("Balance Sheet")
        Dim oMnuCombTrading = New ToolStripMenuItem("Combined Trading And Profit & Loss ")
        Dim oMnuTradingAcc = New ToolStripMenuItem("Trading Account")
        Dim oMnuProfitLoss = New ToolStripMenuItem("Profit & Loss Report")
        Dim oMnuAnnexureReports = New ToolStripMenuItem("Annexure Report")
        Dim oMnuMisReports = New ToolStripMenuItem("Misclleneous Report")
        Dim oMnuAccList = New ToolStripMenuItem("Account List")
        Dim oMnuAccRegister = New ToolStripMenuItem("Account Register")



        oManuAccounts = New ToolStripMenuItem("Accounts")

        oManuAccounts.Text = "Accounts"

        oManuAccounts.DropDownItems.Add(oMnuLegReports)


        oManuAccounts.DropDownItems.Add(oMnuPmtReports)


        oManuAccounts.DropDownItems.Add(oMnuRcpReports)


        oManuAccounts.DropDownItems.Add(oMnuFnlAccount)

        oManuAccounts.DropDownItems.Add(oMnuMisReports)


        oParent.DropDownItems.Add(oManuAccounts)

    End Function


    ''' <summary>
    ''' Unlike the Accounts builders, this adds its branch straight to a MenuBar's top-level Items.
    ''' For each entry the Name is set, the item added, found by that Name and clicked, and only
    ''' then is its Click handler attached, so that click cannot reach the handler. The Names also
    ''' become the cMenuAlias passed by the form-opening handlers.
    ''' </summary>
    Public Function UtilityMenu(ByVal oParent As MenuBar) As Boolean

        Dim oMnuUtility = New ToolStripMenuItem("Utlity")
        Dim oMnuUpdateDatabase = New ToolStripMenuItem("Update Database")
        Dim oMnuCompanySetup = New ToolStripMenuItem("Company Setup")
        Dim oMnuCompanyChange = New ToolStripMenuItem("Company Change")
        Dim oMnuSqlBackUp = New ToolStripMenuItem("BackUp Database")
        Dim oMnuUserManager = New ToolStripMenuItem("User Manager")


        oMnuUpdateDatabase.Name = "UpdateDatabase"
        oMnuUtility.DropDownItems.Add(oMnuUpdateDatabase)
        oMnuUtility.DropDownItems("UpdateDatabase").PerformClick()
        AddHandler oMnuUpdateDatabase.Click, AddressOf oUpdateDatabaseipMenuItem_MouseClick


        oMnuCompanySetup.Name = "Company Setup"
        oMnuUtility.DropDownItems.Add(oMnuCompanySetup)
        oMnuUtility.DropDownItems("Company Setup").PerformClick()
        AddHandler oMnuCompanySetup.Click, AddressOf oCompanyMasteripMenuItem_MouseClick

        oMnuCompanyChange.Name = "Company Change"
        oMnuUtility.DropDownItems.Add(oMnuCompanyChange)
        oMnuUtility.DropDownItems("Company Change").PerformClick()
        AddHandler oMnuCompanyChange.Click, AddressOf oCompanyChangeipMenuItem_MouseClick

        ' The Name differs from the caption here, so the lookup on the next line must use Sql
        ' BackUp, not the caption.
        oMnuSqlBackUp.Name = "Sql BackUp"
        oMnuUtility.DropDownItems.Add(oMnuSqlBackUp)
        oMnuUtility.DropDownItems("Sql BackUp").PerformClick()
        AddHandler oMnuSqlBackUp.Click, AddressOf oSqlBackUpipMenuItem_MouseClick

        oMnuUserManager.Name = "User Manager"
        oMnuUtility.DropDownItems.Add(oMnuUserManager)
        oMnuUtility.DropDownItems("User Manager").PerformClick()
        AddHandler oMnuUserManager.Click, AddressOf ShowUserManager

        oParent.Items.Add(oMnuUtility)

    End Function


    Private Sub oUpdateDatabaseipMenuItem_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Call UpdateDatabase(1)
    End Sub

    ''' <summary>
    ''' Opens a new CompanyMaster on every click. The sender must be a ToolStripMenuItem for the
    ''' cast to succeed, and its Name, Company Setup, becomes cMenuAlias.
    ''' </summary>
    Private Sub oCompanyMasteripMenuItem_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim oCompMst As New CompanyMaster
        oCompMst.cMenuAlias = CType(sender, ToolStripMenuItem).Name
        oCompMst.MdiParent = MainForm
        oCompMst.Show()
    End Sub

    Private Sub oCompanyChangeipMenuItem_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Form.ActiveForm is whichever form of the application is active at click time, or Nothing
        ' when none is, so what CompanyChange receives depends on focus.
        Call CompanyChange(Form.ActiveForm)

    End Sub

    Private Sub oSqlBackUpipMenuItem_MouseClick(ByVal sender As Object, ByVal e As System.EventArgs)

        Call BackUpDatabase()

    End Sub

    ''' <summary>
    ''' Same pattern as the company setup handler: each click opens a separate user form under
    ''' MainForm with cMenuAlias User Manager.
    ''' </summary>
    Private Sub ShowUserManager(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim oUserForm As New frmUserMst
        oUserForm.cMenuAlias = CType(sender, ToolStripMenuItem).Name
        oUserForm.MdiParent = MainForm
        oUserForm.Show()
    End Sub

End Class
