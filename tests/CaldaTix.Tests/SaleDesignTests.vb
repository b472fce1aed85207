' Checks the basic sale screen's private steps that save a bill's header, lines and add/less
' lines, and those that pick a design's picture and summarise VAT, calling them by reflection on a
' form that is never shown. The save tests make a fresh year database from table.sql, fill the
' grids by hand, run the steps in the order a save needs and read the rows back with SQL before
' dropping the database in Finally. The picture and VAT tests build the form against the
' defaultsas database name and check only its own fields and tables. A timer closes modal boxes so
' a failing step ends in an assertion rather than a hang.
Imports System.Reflection
Imports System.Windows.Forms
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The basic sale screen (048, SaleDesgnIxvezoBasicFrm): a new bill is saved and then updated
''' through Insert_Bill_Master / Update_Bill_Master and its add/less line through
''' Insert_bill_add_less_trans, against a scratch year database loaded from table.sql. Needs
''' MariaDB on 127.0.0.1:3310 and the mysql client.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class SaleDesignTests

    Private Const ScratchDb As String = "garretra_saletest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

    ''' <summary>
    ''' Walks up from the test binary's folder until an ancestor holds
    ''' 105_CaldaTix/src/Database/name, throwing FileNotFoundException once past the root.
    ''' </summary>
    Private Shared Function DatabaseFile(ByVal name As String) As String
        Dim dir As New IO.DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory)
        While dir IsNot Nothing
            Dim f As String = IO.Path.Combine(dir.FullName, "105_CaldaTix", "src", "Database", name)
            If IO.File.Exists(f) Then Return f
            dir = dir.Parent
        End While
        Throw New IO.FileNotFoundException(name)
    End Function

    Private Shared Function NewYearDatabase() As MySqlConnection
        Using c As New MySqlConnection(ServerText)
            c.Open()
            ' Drop then create, so a database left by an interrupted run is replaced.
            Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb & "; CREATE DATABASE " & ScratchDb & ";", c)
                cmd.ExecuteNonQuery()
            End Using
        End Using
        Dim psi As New ProcessStartInfo("mysql", "-h127.0.0.1 -P3310 -uroot " & ScratchDb)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardError = True
        Using p As Process = Process.Start(psi)
            p.StandardInput.Write(IO.File.ReadAllText(DatabaseFile("table.sql")))
            ' Closing standard input ends the script for the client; standard error is drained
            ' before waiting so a full pipe cannot stall it.
            p.StandardInput.Close()
            Dim err As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, "table.sql does not load: " & err)
        End Using
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Return conn
    End Function

    ''' <summary>The screen reports a failing step in a modal box: closed here so the test goes on and fails.</summary>
    Private Shared Function CloseDialogsSoon() As Timer
        Dim t As New Timer With {.Interval = 200}
        ' Ticks run on the UI thread's message loop, which a modal box keeps pumping, so the box
        ' is closed while ShowDialog is blocking the test.
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then f.Close()
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function Member(ByVal frm As Object, ByVal name As String) As Object
        Dim t As Type = frm.GetType()
        ' Field first, then property; a name that is neither ends in NullReferenceException.
        Dim fi As FieldInfo = t.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        If fi IsNot Nothing Then Return fi.GetValue(frm)
        Return t.GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(frm)
    End Function

    Private Shared Sub SetField(ByVal frm As Object, ByVal name As String, ByVal value As Object)
        frm.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(frm, value)
    End Sub

    Private Shared Function CallPrivate(ByVal frm As Object, ByVal name As String, ParamArray args() As Object) As Object
        ' Non-public instance methods only; exceptions inside arrive as TargetInvocationException.
        Return frm.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, args)
    End Function

    Private Shared Function Scalar(ByVal conn As MySqlConnection, ByVal sql As String) As Object
        Using cmd As New MySqlCommand(sql, conn)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    ''' <summary>
    ''' A design saved in Masters > Designs without a picture keeps the image name default.png; picked
    ''' into a line, its picture is the blank placeholder shipped in images\designs beside the program.
    ''' </summary>
    <Fact>
    Public Sub APickedDesignWithoutAPictureShowsThePlaceholder()
        ' Built against defaultsas, a database this test neither creates nor drops; InitilizeGrd
        ' must succeed before the grid columns are renamed.
        Using closer As Timer = CloseDialogsSoon(), frm As New SaleDesignIxvezoBasics.SaleDesgnIxvezoBasicFrm(Nothing, "defaultsas", 1, "2026-2027", 1, 0)
            Assert.True(CBool(CallPrivate(frm, "InitilizeGrd")))
            Dim entry = CType(Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
            entry.Rows.Count = 2
            entry.Cols(1).Name = "DESG" : entry.Cols(2).Name = "DESIGN_ID" : entry.Cols(3).Name = "DESIGN_IMG"
            ' Row 1 holds design 1 whose image name is default.png, and DP_ADD_IMAGES(1) picks the
            ' picture for that row.
            entry(1, 1) = "D101" : entry(1, 2) = 1 : entry(1, 3) = "default.png"
            frm.DP_ADD_IMAGES(1)
            ' fsctrl is read late-bound through the Object that Member returns; image 1 is the
            ' placeholder.
            Assert.Equal(1, CInt(Member(frm, "fsctrl").SelectedImageID))
        End Using
    End Sub

    ''' <summary>
    ''' The item-wise VAT summary of a bill: two 5% lines under different add/less heads (gross 100
    ''' and 200, tax 5 and 10) give one row per head with that head's own totals.
    ''' </summary>
    <Fact>
    Public Sub ItemwiseVATIsSummedPerHeadAtOneRate()
        ' Two 5% lines under AL_ID 31 and 32 must stay apart, 100/5 and 200/10, rather than merge
        ' into one row of 300/15 as the challan screen does for one rate.
        Using closer As Timer = CloseDialogsSoon(), frm As New SaleDesignIxvezoBasics.SaleDesgnIxvezoBasicFrm(Nothing, "defaultsas", 1, "2026-2027", 1, 0)
            Dim entry = CType(Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
            Dim names() As String = {"SrNo", "DESC1", "ITEMCODE", "VATPERCENTAGE", "GROSSAMT", "VATAMT", "AL_ID", "AL_AC_ID", "AL_DESC", "KIND"}
            entry.Cols.Count = names.Length : entry.Rows.Count = 3
            ' Every column, column 0 included, gets one of these names, so the summary can find
            ' each by name.
            For i As Integer = 0 To names.Length - 1 : entry.Cols(i).Name = names(i) : Next
            entry(1, "DESC1") = "COTTON" : entry(1, "ITEMCODE") = 11 : entry(1, "VATPERCENTAGE") = 5 : entry(1, "GROSSAMT") = 100 : entry(1, "VATAMT") = 5
            entry(1, "AL_ID") = 31 : entry(1, "AL_AC_ID") = 91 : entry(1, "AL_DESC") = "VAT 5%" : entry(1, "KIND") = "VAT"
            entry(2, "DESC1") = "SILK" : entry(2, "ITEMCODE") = 12 : entry(2, "VATPERCENTAGE") = 5 : entry(2, "GROSSAMT") = 200 : entry(2, "VATAMT") = 10
            entry(2, "AL_ID") = 32 : entry(2, "AL_AC_ID") = 92 : entry(2, "AL_DESC") = "CST 5%" : entry(2, "KIND") = "VAT"
            ' VATSummery takes no arguments and leaves its rows in the form's ITEMWISE_VAT_TABLE
            ' field.
            CallPrivate(frm, "VATSummery")
            Dim vat = CType(Member(frm, "ITEMWISE_VAT_TABLE"), DataTable)
            Assert.Equal(2, vat.Rows.Count)
            Assert.Equal(100.0, CDbl(vat.Select("AL_ID=31")(0)("GROSSAMT")))
            Assert.Equal(5.0, CDbl(vat.Select("AL_ID=31")(0)("VATAMT")))
            Assert.Equal(200.0, CDbl(vat.Select("AL_ID=32")(0)("GROSSAMT")))
            Assert.Equal(10.0, CDbl(vat.Select("AL_ID=32")(0)("VATAMT")))
        End Using
    End Sub

    <Fact>
    Public Sub SaleBillIsSavedUpdatedAndItsAddLessLineKept()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                Dim frm As New SaleDesignIxvezoBasics.SaleDesgnIxvezoBasicFrm(Nothing, ScratchDb, 1, "2024-2025", 1, 0)
                CType(Member(frm, "txtmsk_Date"), MaskedTextBox).Text = "06/05/2024"
                CType(Member(frm, "txtmsk_chDate"), MaskedTextBox).Text = "06/05/2024"
                ' InitilizeGrd and the two side-grid steps must each return True before the save,
                ' so a setup failure stops the test here.
                Assert.True(CBool(CallPrivate(frm, "InitilizeGrd")))
                ' The LR date starts as the bill date.
                Assert.True(CBool(CallPrivate(frm, "SetMiscInfoGrd")))
                Assert.True(CBool(CallPrivate(frm, "SetMisc_DefaultGrd")))
                ' One item line of 3 pieces, 12.5 metres.
                Dim entry = CType(Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' The entry grid is cut down to item code, pieces and quantity, the fields whose
                ' totals the header save is checked for, with row 1 as the only data row.
                entry.Cols.Count = 4 : entry.Rows.Count = 2
                entry.Cols(1).Name = "ITEMCODE" : entry.Cols(2).Name = "pcs" : entry.Cols(3).Name = "qty"
                entry(1, 1) = 11 : entry(1, 2) = 3 : entry(1, 3) = 12.5
                CType(Member(frm, "txt_VucherNo"), TextBox).Text = "5"
                CType(Member(frm, "txt_Bill"), TextBox).Text = "S-5"
                ' The party is given by the account box's Tag, account id 7, not by its text.
                CType(Member(frm, "txt_Account"), TextBox).Tag = 7
                ' Both amounts are 1050, so the act_recamt check holds whichever of them the save
                ' writes there.
                SetField(frm, "NET_AMOUNT", 1050.0)
                SetField(frm, "ACTUAL_NET_AMOUNT", 1050.0)

                ' Returns the new billmaster trnasid, which UpdateBillMaster and the add/less save
                ' then use.
                Dim billID As Integer = CInt(CallPrivate(frm, "SaveInBillMaster", 7, 0))
                Assert.True(billID > 0)
                Assert.Equal(3D, CDec(Scalar(conn, "SELECT tot_pcs FROM billmaster WHERE trnasid=" & billID)))
                Assert.Equal(12.5D, CDec(Scalar(conn, "SELECT tot_qty FROM billmaster WHERE trnasid=" & billID)))
                Assert.Equal(1050D, CDec(Scalar(conn, "SELECT act_recamt FROM billmaster WHERE trnasid=" & billID)))

                ' The bill is corrected to 2 pieces and 1100 and saved again over the same row.
                entry(1, 2) = 2
                SetField(frm, "NET_AMOUNT", 1100.0)
                ' The same row is rewritten from the current grid and fields: pcs 2 replaces 3 and
                ' NET_AMOUNT 1100 becomes netamount, while ACTUAL_NET_AMOUNT stays 1050.
                Assert.True(CBool(CallPrivate(frm, "UpdateBillMaster", billID)))
                Assert.Equal(2D, CDec(Scalar(conn, "SELECT tot_pcs FROM billmaster WHERE trnasid=" & billID)))
                Assert.Equal(1100D, CDec(Scalar(conn, "SELECT netamount FROM billmaster WHERE trnasid=" & billID)))

                ' A 5% add/less line on 1000; a row without a TransID is not saved.
                Dim al = CType(Member(frm, "flx_AddLess"), C1.Win.C1FlexGrid.C1FlexGrid)
                al.Rows.Count = 3
                ' Amount 50 is 5% of OnAmount 1000 and OutPutAmount 1050 is their sum; the last
                ' assert reads the stored 50 back.
                al(1, "SrNo") = 1 : al(1, "Description") = "VAT 5%" : al(1, "RateAmount") = 5 : al(1, "OnAmount") = 1000
                al(1, "Amount") = 50 : al(1, "OutPutAmount") = 1050 : al(1, "ALTransID") = 4 : al(1, "ACTransID") = 9
                al(1, "Expression") = "" : al(1, "Behavior") = "ADD" : al(1, "CalWithBill") = "1" : al(1, "ALOutput") = "ADD" : al(1, "SourceValue") = 0
                ' Lines are keyed to the bill by billtransid, the id returned by the header save.
                Assert.True(CBool(CallPrivate(frm, "SaveBillAddLessTransactions", billID)))
                Assert.Equal(1L, CLng(Scalar(conn, "SELECT COUNT(*) FROM bill_add_less_trans WHERE billtransid=" & billID)))
                Assert.Equal(50D, CDec(Scalar(conn, "SELECT amount FROM bill_add_less_trans WHERE billtransid=" & billID)))
                frm.Dispose()
            Finally
                ' The database is dropped inline here, with the same statement the other classes'
                ' drop helpers run.
                Using c As New MySqlConnection(ServerText)
                    c.Open()
                    Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb & ";", c)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub BillLinesAreSavedWhenTheFirstGridRowHoldsNoItem()
        Using conn As MySqlConnection = NewYearDatabase(), closer As Timer = CloseDialogsSoon()
            Try
                Dim frm As New SaleDesignIxvezoBasics.SaleDesgnIxvezoBasicFrm(Nothing, ScratchDb, 1, "2024-2025", 1, 0)
                CType(Member(frm, "txtmsk_Date"), MaskedTextBox).Text = "06/05/2024"
                ' A cleared first line, then an item line of 3 pieces, 12.5 metres.
                Dim entry = CType(Member(frm, "flx_Entry"), C1.Win.C1FlexGrid.C1FlexGrid)
                entry.Cols.Count = 4 : entry.Rows.Count = 3
                ' srno in column 0, then item code, pieces and quantity; row 1 is all zeros and
                ' row 2 is the item line.
                entry.Cols(0).Name = "srno" : entry.Cols(1).Name = "ITEMCODE" : entry.Cols(2).Name = "pcs" : entry.Cols(3).Name = "qty"
                entry(1, 0) = 1 : entry(1, 1) = 0 : entry(1, 2) = 0 : entry(1, 3) = 0
                entry(2, 0) = 2 : entry(2, 1) = 11 : entry(2, 2) = 3 : entry(2, 3) = 12.5
                Dim services = CType(Member(frm, "Services"), RaldaDor.Services.Fetch)
                ' SchemaDataTable is filled from the btrans schema of the scratch database, read
                ' over the form's own connection, before SaveBillTransactions runs.
                SetField(frm, "SchemaDataTable", services.GetSchema("btrans", ScratchDb, CType(Member(frm, "conn"), MySqlConnection)).Tables(0))

                ' 5 is only the billtransid the lines are filed under; no billmaster row of that
                ' id exists here.
                Assert.True(CBool(CallPrivate(frm, "SaveBillTransactions", 5)))
                ' Only row 2 is written: one btrans row, with the 12.5 metres in sqty, the column
                ' where the return test finds them as pqty instead.
                Assert.Equal(1L, CLng(Scalar(conn, "SELECT COUNT(*) FROM btrans WHERE billtransid=5")))
                Assert.Equal(12.5D, CDec(Scalar(conn, "SELECT sqty FROM btrans WHERE billtransid=5")))
                frm.Dispose()
            Finally
                Using c As New MySqlConnection(ServerText)
                    c.Open()
                    Using cmd As New MySqlCommand("DROP DATABASE IF EXISTS " & ScratchDb & ";", c)
                        cmd.ExecuteNonQuery()
                    End Using
                End Using
            End Try
        End Using
    End Sub

End Class
