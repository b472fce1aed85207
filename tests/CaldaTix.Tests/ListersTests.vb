Imports System.Windows.Forms
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports Xunit
Imports GARRETRA.Common
Imports GARRETRA.Listers

''' <summary>
''' The account lister (072 acLister) and the product lister (073 xtraProLister) against a scratch
''' year database loaded from table.sql. Each lister fills its grid before its modal window opens;
''' a timer reads the listed rows from the open window, then picks the first row with the
''' lister's own select button or closes the window. Any other modal window (an error message) is
''' closed, so nothing blocks.
''' </summary>
Public Class ListersTests
    Implements IDisposable

    Private Const ScratchDb As String = "lst_listers_test"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"
    Private ReadOnly _conn As MySqlConnection
    Private ReadOnly _timer As Timer
    Private ReadOnly _listed As New List(Of String)
    Private _listerType As Type
    Private _idColumn As String = ""
    Private _selectButton As String = ""
    Private _typed As String = ""

    Private Shared Function DatabaseFile(ByVal name As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        Throw New IO.FileNotFoundException(name)
    End Function

    Private Shared Sub Exec(ByVal conn As MySqlConnection, ByVal sql As String)
        Using cmd As New MySqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Sub New()
        Using c As New MySqlConnection(ServerText)
            c.Open()
            Exec(c, "DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";")
        End Using
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            p.StandardInput.Close()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        _conn = New MySqlConnection(ServerText & "database=" & ScratchDb)
        _conn.Open()
        ' Company 1 shares its accounts with its master company 2; company 3 stands alone.
        Exec(_conn, "DELETE FROM companymaster; DELETE FROM accountmaster; DELETE FROM itemmaster;" &
            "INSERT INTO companymaster (trnasid, mastercoid) VALUES (1, 2), (2, 0), (3, 0);" &
            "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES " &
            "(1, 'ALPHA SALES', 'A1', 1, 'sale'), (2, 'ALPHA PURCHASE', 'A2', 1, 'purc'), (3, 'ALPHA OTHERCO', 'A3', 3, 'sale')," &
            "(4, 'ALPHA MASTERCO', 'A4', 2, 'sale'), (5, 'ALPHA SKIPPED', 'A5', 1, 'sale'), (6, 'BETA ALPHA', 'B1', 1, 'sale');" &
            "INSERT INTO itemmaster (trnasid, itemname, itemrate, itemsalerate, rl_03) VALUES " &
            "(1, 'COTTON', 10, 20, 30), (2, 'SILK', 11, 21, 31);")
        _timer = New Timer With {.Interval = 300}
        AddHandler _timer.Tick, AddressOf OnTick
        _timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _timer.Dispose()
        Exec(_conn, "DROP DATABASE IF EXISTS " & ScratchDb & ";")
        _conn.Dispose()
    End Sub

    ''' <summary>
    ''' Reads the rows of the open lister's grid into _listed, then picks row 1 with the select
    ''' button (when one is named) or closes the window.
    ''' </summary>
    Private Sub OnTick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If _listerType IsNot Nothing AndAlso _listerType.IsInstanceOfType(f) AndAlso f.Visible Then
                _listerType = Nothing
                If _typed.Length > 0 Then CType(f.Controls.Find("txtSearch", True)(0), DevExpress.XtraEditors.TextEdit).SelectedText = _typed
                Dim grid As C1FlexGrid = CType(f.Controls.Find("flxLister", True)(0), C1FlexGrid)
                For r As Integer = 1 To grid.Rows.Count - 1
                    _listed.Add(grid.GetDataDisplay(r, _idColumn))
                Next
                If _selectButton.Length > 0 AndAlso grid.Rows.Count > 1 Then
                    grid.Row = 1
                    CType(f.Controls.Find(_selectButton, True)(0), IButtonControl).PerformClick()
                End If
                If f.Visible Then f.Close()
            ElseIf f.Modal Then
                f.Close()
            End If
        Next
    End Sub

    Private Sub Expect(ByVal lister As Type, ByVal idColumn As String, ByVal selectButton As String)
        _listed.Clear()
        _listerType = lister
        _idColumn = idColumn
        _selectButton = selectButton
        _typed = ""
    End Sub

    <Fact>
    Public Sub AccountLister_SalesPartiesAreTheCompanyGroupsSaleAccountsStartingWithTheTextLessTheSkippedOne()
        Expect(GetType(acLister), "p_id", "")
        Using f As New acLister(_conn)
            f.xShow(Nothing, "ALPHA", Enumerations.ACCOUNTTYPES.SALESPARTY, 5, 1, False)
        End Using
        Assert.Equal(New String() {"4", "1"}, _listed.ToArray())
    End Sub

    <Fact>
    Public Sub AccountLister_SelectReturnsThePickedPurchaseParty()
        Expect(GetType(acLister), "p_id", "BTN_SELECT")
        Dim picked As DataTable
        Using f As New acLister(_conn)
            picked = f.xShow(Nothing, "alpha", Enumerations.ACCOUNTTYPES.PURCHASEPARTY, 0, 1, False)
        End Using
        Assert.Equal(New String() {"2"}, _listed.ToArray())
        Assert.Equal(1, picked.Rows.Count)
        Assert.Equal(2, CInt(picked.Rows(0)("p_id")))
        Assert.Equal("ALPHA PURCHASE [A2]", CStr(picked.Rows(0)("party")))
    End Sub

    <Fact>
    Public Sub AccountLister_OpenedOnTheFirstLetterKeepsItWhenTheRestIsTyped()
        ' A party box opens the lister on its first key, seeded with that letter; the keys typed
        ' next in the open lister add to it.
        Expect(GetType(acLister), "p_id", "")
        _typed = "ETA"
        Using f As New acLister(_conn)
            f.xShow(Nothing, "B", Enumerations.ACCOUNTTYPES.SALESPARTY, 0, 1, False)
        End Using
        Assert.Equal(New String() {"6"}, _listed.ToArray())
    End Sub

    <Fact>
    Public Sub AccountLister_StudentAndTDSBoxesListTheAccountsOfTheirType()
        ' The school fee receipt's student box asks for Student, All Transaction Entries' TDS A/C box for TDS.
        Exec(_conn, "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (7, 'ALPHA STUDENT', 'S1', 1, 'STUD'), (8, 'ALPHA TDS', 'T1', 2, 'TDSA');")
        For Each pair In {Tuple.Create(Enumerations.ACCOUNTTYPES.Student, "7"), Tuple.Create(Enumerations.ACCOUNTTYPES.TDS, "8")}
            Expect(GetType(acLister), "p_id", "")
            Using f As New acLister(_conn)
                f.xShow(Nothing, "ALPHA", pair.Item1, 0, 1, False)
            End Using
            Assert.Equal(New String() {pair.Item2}, _listed.ToArray())
        Next
    End Sub

    <Fact>
    Public Sub ProductLister_OpenedOnTheFirstLetterKeepsItWhenTheRestIsTyped()
        ' An item cell of the agency entries opens the lister on its first key (C); the next keys
        ' typed in the open lister (OT) add to it.
        Expect(GetType(xtraProLister), "itemcode", "")
        _typed = "OT"
        Using f As New xtraProLister(_conn, Enumerations.ProductManageMode.MASTER)
            f.xShow(Nothing, "C", 1, 0, 0, Enumerations.RateType.PURCHASE, "0")
        End Using
        Assert.Equal(New String() {"1"}, _listed.ToArray())
    End Sub

    <Fact>
    Public Sub ProductLister_SaleRateComesFromTheRateLevelColumnOrElseTheSaleRate()
        Expect(GetType(xtraProLister), "itemcode", "btnOK")
        Dim picked As DataTable
        Using f As New xtraProLister(_conn, Enumerations.ProductManageMode.MASTER)
            picked = f.xShow(Nothing, "COT", 1, 0, 0, Enumerations.RateType.SALE, "3")
        End Using
        Assert.Equal(New String() {"1"}, _listed.ToArray())
        Assert.Equal(30, CDbl(picked.Rows(0)("rate")))

        Expect(GetType(xtraProLister), "itemcode", "btnOK")
        Using f As New xtraProLister(_conn, Enumerations.ProductManageMode.MASTER)
            picked = f.xShow(Nothing, "SILK", 1, 0, 0, Enumerations.RateType.SALE, "")
        End Using
        Assert.Equal(21, CDbl(picked.Rows(0)("rate")))
    End Sub

    <Fact>
    Public Sub GroupLister_PackRateOutsideTheSaleMenusAddsTenPercentOfTheItemRate()
        ' Menu 100 is no sale menu, so COTTON lists its item rate 10; a pack rate adds 10% of it.
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim t As Type = GetType(xtraGrpLister)
        Using f As New xtraGrpLister()
            t.GetField("_CONN", flags).SetValue(f, _conn)
            t.GetField("_MenuType", flags).SetValue(f, 100)
            t.GetField("_PACKRATE", flags).SetValue(f, 5.0)
            t.GetMethod("GetMasterData", flags).Invoke(f, New Object() {"+COTTON"})
            Dim dt As DataTable = CType(CType(f.Controls.Find("grcCtrl", True)(0), DevExpress.XtraGrid.GridControl).DataSource, DataTable)
            Assert.Equal(11.0, CDbl(dt.Select("DESC1 = 'COTTON'")(0)("RATE")))
        End Using
    End Sub

    <Fact>
    Public Sub YarnProductionAndChequeListers_CancelButtonGivesNoSelection()
        ' Two productions of denier 5 and two cheques of bank book 9 open their lists; the
        ' "Cancel [Esc]" button closes them without handing a row back.
        Exec(_conn, "INSERT INTO yarnproduction (trnasid, voucher, companyid, danierid, chease, edate, upd) VALUES (1, '1', 1, 5, '4', '2026-05-05', '0'), (2, '2', 1, 5, '4', '2026-05-06', '0');" &
            "INSERT INTO accountmaster (trnasid, acname, accode, companyid, ac_tr_type) VALUES (9, 'BANK ONE', 'K1', 1, 'BANK');" &
            "INSERT INTO recdtrn (trnasid, voucherno, transdate, companyid, mnuactransid, actransid, chq_no, chq_dt, amount) VALUES (1, '1', '2026-05-05', 1, 9, 1, 'Q1', '2026-05-05', 10), (2, '2', '2026-05-06', 1, 9, 1, 'Q2', '2026-05-06', 20);")
        Dim cancel As EventHandler = Sub()
                                         For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible AndAlso (TypeOf x Is xtraYarnProdLister OrElse TypeOf x Is xtraChequeLister)).ToList()
                                             CType(f.Controls.Find("BTN_OK", True)(0), IButtonControl).PerformClick()
                                         Next
                                     End Sub
        RemoveHandler _timer.Tick, AddressOf OnTick
        AddHandler _timer.Tick, cancel
        AddHandler _timer.Tick, AddressOf OnTick
        Assert.Null(New xtraYarnProdLister(_conn).xShow(Nothing, 1, 5))
        Assert.Null(New xtraChequeLister(_conn).xShow(Nothing, 1))
    End Sub

    <Fact>
    Public Sub MachineMasterLister_ProductNameCheckedAgainstTheListedBeamsIsNoExistingProduct()
        Exec(_conn, "INSERT INTO machine_master (trnasid, machine_no, beam_no, beam_qty, prod_qty) VALUES ('1', 'L-01', 'B1', 100, 0);")
        Using f As New xtraMachineMasterLister(_conn)
            ' Typing the name loads the beams into the product grid, as the product page does.
            CType(f.Controls.Find("txtProduct", True)(0), Control).Text = "B1"
            Assert.False(CBool(GetType(xtraMachineMasterLister).GetMethod("CheckExisted", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, Nothing)))
        End Using
    End Sub

    <Fact>
    Public Sub StockLister_BillConsumedByTwoLinesShowsItsOwnTotalLessBoth()
        ' Whole-bill matching: challan C1 (10 pcs, 100 qty) is consumed by lines of two other
        ' bills (2 pcs / 20 and 3 pcs / 30), so 5 pcs and 50 qty stay pending.
        Exec(_conn, "INSERT INTO billmaster (trnasid, voucherno, coid, menutype, actrnasid, mnuactransid, bill, billdate) VALUES (10, 1, 1, 100, 1, 9, 'C1', '2026-05-05');" &
            "INSERT INTO btrans (trnasid, billtransid, pur_bill_id, pcs, qty) VALUES ('1', 10, 0, 10, 100), ('2', 20, 10, 2, 20), ('3', 21, 10, 3, 30);")
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim t As Type = GetType(xtraStockLister)
        Using f As New xtraStockLister()
            f.REFACCOUNTID = 9
            f.CHECKCOLUMN = Enumerations.LSTCHECKINGCOLUMN.COUNT
            t.GetField("_CONN", flags).SetValue(f, _conn)
            t.GetField("_COMPANYID", flags).SetValue(f, 1)
            t.GetField("_CHALLAN", flags).SetValue(f, "")
            Assert.True(CBool(t.GetMethod("SetControls", flags).Invoke(f, Nothing)))
            Assert.True(CBool(t.GetMethod("SetMasterData", flags).Invoke(f, New Object() {False})))
            Dim cols As Object = t.GetField("_FCOLMST", flags).GetValue(f)
            Dim grid As C1FlexGrid = CType(f.Controls.Find("FLX_MASTER", True)(0), C1FlexGrid)
            Assert.Equal(2, grid.Rows.Count)
            Assert.Equal(5.0, CDbl(grid(1, CInt(cols.GetType.GetField("BPCS").GetValue(cols)))))
            Assert.Equal(50.0, CDbl(grid(1, CInt(cols.GetType.GetField("BQTY").GetValue(cols)))))
        End Using
    End Sub

End Class
