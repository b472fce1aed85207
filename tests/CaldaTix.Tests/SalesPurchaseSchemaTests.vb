Imports System.Globalization
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports Xunit
Imports H = CaldaTix.Tests.Masters074Tests

''' <summary>
''' The year schema's columns as the windows around the bills read and write them (table.sql into a
''' scratch year database on MariaDB 127.0.0.1:3310, db.sh): a new bill is pending for e-mail and
''' unprinted for Data > Update Bill Add/Less; the group scheduler sorts by number; the preference
''' tree names the transaction menus; Merge Accounts moves the ledger rows that the posting code
''' writes without a broker.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class SalesPurchaseSchemaTests

    Private Const Db As String = "garretra_billschema"

    Private Shared Sub WithYear(ByVal body As Action)
        Dim oldCulture As CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
        H.NewYearDatabase(Db)
        Try
            Using H.CloseDialogsSoon()
                body()
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oldCulture
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>A sales bill as Insert_Bill_Master writes it (the columns it names; the others take their defaults).</summary>
    Private Shared Sub NewSalesBill()
        H.Exec("INSERT INTO " & Db & ".companymaster (trnasid,coname) VALUES (1,'FIRM');" &
               "INSERT INTO " & Db & ".accountmaster (trnasid,acname) VALUES (7,'ALPHA FABRICS');" &
               "INSERT INTO " & Db & ".billmaster (trnasid,voucherno,coid,menutype,actrnasid,bill,billdate,netamount) VALUES (1,1,1,201,7,'1','2061-12-15',1050);" &
               "INSERT INTO " & Db & ".btrans (trnasid,billtransid,itemcode,amount,vatpercentage) VALUES ('000000000001.001',1,40,1000,5);" &
               "INSERT INTO " & Db & ".bill_add_less_trans (trnasid,billtransid,srno,description,behavior,amount) VALUES (1,1,1,'CGST 2.5%','CGST',0);")
    End Sub

    <Fact>
    Public Sub NewBillIsListedByTheEMailPendingFilter()
        WithYear(Sub()
                     NewSalesBill()
                     Using f As New GARRETRA.Messaging.xtraSendEmailExportDoc(Db)
                         SetField(f, "_COID", 1)
                         SetField(f, "menu_type", 201)
                         CType(H.Member(f, "TXT_DT_FROM"), Control).Text = "01/12/2061"
                         CType(H.Member(f, "TXT_DT_TO"), Control).Text = "31/12/2061"
                         CType(H.Member(f, "RBGRP_MAILTO"), DevExpress.XtraEditors.RadioGroup).SelectedIndex = 0
                         CType(H.Member(f, "CMB_FILTER"), DevExpress.XtraEditors.ComboBoxEdit).SelectedIndex = 0
                         H.Run(f, "LoadInvoiceData")
                         Dim g As C1FlexGrid = CType(H.Member(f, "FLXGRD"), C1FlexGrid)
                         Assert.Equal(2, g.Rows.Count)
                     End Using
                 End Sub)
    End Sub

    ''' <summary>
    ''' Data > Update Add/Less to Bill on an unprinted bill whose line keeps its own CGST and SGST (as an
    ''' imported bill does) beside its add/less rows: the add/less GST is recomputed from the line's rate
    ''' and the line's HSN taxes are that GST, not the line's own added to it.
    ''' </summary>
    <Fact>
    Public Sub UpdateBillAddLessRecalculatesTheUnprintedBillAndItsHsnTaxes()
        WithYear(Sub()
                     NewSalesBill()
                     H.Exec("UPDATE " & Db & ".btrans SET cgst_rate=2.5, cgst_amt=25, sgst_rate=2.5, sgst_amt=25;" &
                            "INSERT INTO " & Db & ".bill_add_less_trans (trnasid,billtransid,srno,description,behavior,amount) VALUES (2,1,2,'SGST 2.5%','SGST',25);")
                     Using f As New GARRETRA.Data.xtra_upd_bill_addless(Db)
                         Assert.True(CBool(H.Run(f, "UpdateData")))
                     End Using
                     Assert.Equal({25D, 25D}, H.Table("select amount from bill_add_less_trans where billtransid=1 order by srno", Db).Rows.Cast(Of DataRow).Select(Function(r) CDec(r(0))).ToArray)
                     Dim line As DataRow = H.Table("select cgst_amt_hsn, sgst_amt_hsn from btrans where billtransid=1", Db).Rows(0)
                     Assert.Equal({25D, 25D}, {CDec(line(0)), CDec(line(1))})
                 End Sub)
    End Sub

    <Fact>
    Public Sub GroupSchedulerListsTheDefaultGroupsInTheOrderOfTheirNumbers()
        WithYear(Sub()
                     H.Exec("DELETE FROM " & Db & ".acgroupmaster; INSERT INTO " & Db & ".acgroupmaster (trnasid,acgpname,acgptype,`schedule`) VALUES (1,'PURCHASE ACCOUNTS',1,'2'),(2,'SUNDRY DEBTORS',3,'10'),(3,'CAPITAL ACCOUNT',3,'9');")
                     Using f As New acgroups.acgschfrm(Db)
                         f.ShowMeNow(Nothing)
                         Dim t As DataTable = CType(H.Member(f, "DTBL"), DataTable)
                         Assert.Equal({"PURCHASE ACCOUNTS", "CAPITAL ACCOUNT", "SUNDRY DEBTORS"}, t.Rows.Cast(Of DataRow).Select(Function(r) r("acgpname").ToString).ToArray)
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub PreferenceTreeNamesTheTransactionMenus()
        WithYear(Sub()
                     H.Exec("INSERT INTO " & Db & ".menumaster (trnasid,menudesc,menutype,menu_for,catlgorder) VALUES (1,'&SALES',201,'T','0'),(2,'PURCHASE',101,'T','0');")
                     Using f As New frmPrefSettings(Db, 1)
                         Dim node As New TreeNode("Transaction")
                         f.GetTransSubMenuList(node, 0)
                         Assert.Equal({"SALES", "PURCHASE"}, node.Nodes.Cast(Of TreeNode).Select(Function(n) n.Text).ToArray)
                     End Using
                 End Sub)
    End Sub

    <Fact>
    Public Sub MergeAccountsMovesTheRoundOffPostingOfTheSourceParty()
        WithYear(Sub()
                     H.Exec("INSERT INTO " & Db & ".accountmaster (trnasid,acname) VALUES (20,'ALPHA FABRICS'),(21,'BETA MILLS');")
                     Using c As New MySqlConnection(MiscDb.ServerText & "database=" & Db)
                         c.Open()
                         ' The pads' round-off posting (ledger rows written column by column after the schema).
                         Assert.True(New GARRETRA.Common.DataSaver().SaveRoundOff(5, 21, 201, 3, "3", 0.4, 1, "15/12/2061", "2061-2062", c, False, True))
                     End Using
                     Using f As New GARRETRA.Miscellaneous.mrgacfrm(Db)
                         CType(H.Member(f, "txt_source"), Control).Tag = 21
                         CType(H.Member(f, "txt_dest"), Control).Tag = 20
                         Assert.True(CBool(H.Run(f, "MergeAccounts")))
                     End Using
                     Assert.Equal(0, CInt(H.Table("select count(*) from garretra where actrnasid=21 or refactrnasid=21", Db).Rows(0)(0)))
                     Assert.True(CInt(H.Table("select count(*) from garretra where actrnasid=20 or refactrnasid=20", Db).Rows(0)(0)) > 0)
                 End Sub)
    End Sub

    ''' <summary>
    ''' Preferences > print settings edited twice for company 1 on a menu that has only the shared
    ''' company-0 default: the default stays under company 0 for the other companies, and company 1
    ''' gets its own row holding the list once.
    ''' </summary>
    <Fact>
    Public Sub PrintSettingsEditedForOneCompanyKeepTheSharedDefault()
        WithYear(Sub()
                     H.Exec("INSERT INTO " & Db & ".settings (Trnasid,menu_descr,Print,Type,CompanyId) VALUES (1,'SALES','SALES SLIP','DOS',0);")
                     For n As Integer = 1 To 2
                         Using f As New frmPrefSettings(Db, 1)
                             H.Run(f, "ControlFlow", "", "SALES")
                             H.Run(f, "InsertData")
                             H.Run(f, "dgvPrintData_Validating", Nothing, New System.ComponentModel.CancelEventArgs)
                             H.Run(f, "btnSave_Click", Nothing, EventArgs.Empty)
                         End Using
                     Next
                     Assert.Equal({"0 SALES SLIP", "1 SALES SLIP"}, H.Table("select concat(CompanyId,' ',Print) from settings where menu_descr='SALES' order by CompanyId", Db).Rows.Cast(Of DataRow).Select(Function(r) r(0).ToString).ToArray)
                 End Sub)
    End Sub

End Class
