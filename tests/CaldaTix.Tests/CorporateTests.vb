Imports System.Reflection
Imports MySql.Data.MySqlClient
Imports Xunit

''' <summary>
''' The corporate work order (023): the client rule of its master check and the save and reload of
''' an order, against a scratch year database made from table.sql (the orders themselves are kept
''' in defaultsas.cor_wo, where the test's rows are removed again). Needs MariaDB on 127.0.0.1:3310.
''' </summary>
Public Class CorporateTests

    Private Const ScratchDb As String = "garretra_corporatetest"
    Private Const ServerText As String = "server=127.0.0.1;port=3310;user id=root;password=;SslMode=none;"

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

    ''' <summary>The scratch year database with one client account (CLNT) and one supplier (PURC).</summary>
    Private Shared Function NewYearDatabase() As MySqlConnection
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
        Dim conn As New MySqlConnection(ServerText & "database=" & ScratchDb)
        conn.Open()
        Exec(conn, "INSERT INTO accountmaster (trnasid,acname,cityname,ac_tr_type) VALUES (5,'ACME','SURAT','CLNT'),(6,'BETA','SURAT','PURC');")
        Return conn
    End Function

    ''' <summary>Closes any modal window (an error box) and keeps its texts, so the test fails instead of hanging.</summary>
    Private Shared Function CloseDialogsSoon(ByVal shown As List(Of String)) As System.Windows.Forms.Timer
        Dim t As New System.Windows.Forms.Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.Modal Then
                                       shown.Add(f.Text & ": " & String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)))
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    Private Shared Function Field(ByVal frm As Object, ByVal name As String) As Object
        ' WithEvents controls are properties; plain fields are fields.
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public
        Dim p As PropertyInfo = frm.GetType().GetProperty(name, flags)
        If p IsNot Nothing Then Return p.GetValue(frm)
        Return frm.GetType().GetField(name, flags).GetValue(frm)
    End Function

    Private Shared Function Run(ByVal frm As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return frm.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, args)
    End Function

    ''' <summary>Fills the order's master fields as a user would.</summary>
    Private Shared Sub FillMaster(ByVal frm As Object, ByVal client As String, ByVal orderNo As String)
        CType(Field(frm, "CMB_CLIENTS"), Control).Text = client
        CType(Field(frm, "CMB_DEPAT"), Control).Text = "STORES"
        CType(Field(frm, "TXT_SHRT_NAME"), Control).Text = "ST"
        CType(Field(frm, "TXT_ORDERNO"), Control).Text = orderNo
        CType(Field(frm, "TXT_CONPERSN"), Control).Text = "RAVI"
        CType(Field(frm, "TXT_WO_DT"), Control).Text = New Date(2026, 4, 10).ToShortDateString
        CType(Field(frm, "TXT_DT_VALID"), Control).Text = New Date(2027, 3, 31).ToShortDateString
        CType(Field(frm, "TXT_VOUCHR"), Control).Tag = 0
    End Sub

    <Fact>
    Public Sub WorkOrderIsSavedForAClientAccountAndReloadsByItsNumber()
        Dim orderNo As String = "T" & Guid.NewGuid.ToString("N").Substring(0, 10).ToUpper
        Using conn As MySqlConnection = NewYearDatabase()
            Dim shown As New List(Of String)
            Dim frm As New GARRETRA.Corporate.workorder(ScratchDb)
            Try
                Using CloseDialogsSoon(shown)
                ' A supplier account is no corporate client: the master check fails before any write.
                FillMaster(frm, "BETA [SURAT]", orderNo)
                Assert.False(CBool(Run(frm, "ValidateMaster")))
                FillMaster(frm, "ACME [SURAT]", orderNo)
                Assert.True(CBool(Run(frm, "ValidateMaster")))
                Dim id As Integer = CInt(Run(frm, "SaveMasterData"))
                Assert.True(id > 0)
                Using cmd As New MySqlCommand("select client_id from defaultsas.cor_wo where wo_no=@n;", conn)
                    cmd.Parameters.AddWithValue("@n", orderNo)
                    Assert.Equal(5, CInt(cmd.ExecuteScalar()))
                End Using
                ' The same number under another order id is a duplicate.
                CType(Field(frm, "TXT_VOUCHR"), Control).Tag = 0
                Assert.False(CBool(Run(frm, "ValidateMaster")))
                CType(Field(frm, "CMB_CLIENTS"), Control).Text = ""
                Assert.True(CBool(Run(frm, "LoadWorkOrderMaster", orderNo)))
                Assert.Equal("ACME [SURAT]", CType(Field(frm, "CMB_CLIENTS"), Control).Text)
                Assert.Equal(id, CInt(CType(Field(frm, "TXT_VOUCHR"), Control).Tag))
                End Using
                Assert.Empty(shown)
            Finally
                Using cmd As New MySqlCommand("delete from defaultsas.cor_wo where wo_no=@n;", conn)
                    cmd.Parameters.AddWithValue("@n", orderNo)
                    cmd.ExecuteNonQuery()
                End Using
                Exec(conn, "DROP DATABASE " & ScratchDb & ";")
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Two service rows, each with its line, saved through Save: the first, then (Yes to "add
    ''' amendments", which opens the order again by its number WO-...) the second; opened again, both
    ''' rows come back with the slab as picked and the first row's line under it.
    ''' </summary>
    <Fact>
    Public Sub WorkOrderWithTwoServiceRowsSavesAndReopensWithItsGrids()
        Dim orderNo As String = "WO-" & Guid.NewGuid.ToString("N").Substring(0, 8).ToUpper
        Using conn As MySqlConnection = NewYearDatabase()
            Dim shown As New List(Of String)
            Dim frm As New GARRETRA.Corporate.workorder(ScratchDb)
            ' No order copy; Yes to amendments; any other box is kept and closed.
            Dim answer As New System.Windows.Forms.Timer With {.Interval = 200}
            AddHandler answer.Tick, Sub()
                                        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                            If Not f.Modal Then Continue For
                                            Dim text As String = CStr(f.GetType.GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(f))
                                            If text = "Do you want to add amendments?" Then
                                                f.DialogResult = DialogResult.Yes
                                            Else
                                                If text <> "Do you want to add order copy?" Then shown.Add(f.Text & ": " & text)
                                                f.DialogResult = DialogResult.No
                                            End If
                                        Next
                                    End Sub
            Try
                answer.Start()
                Run(frm, "SetSdisGridCtrls") : Run(frm, "SetItemGridCtrls")
                Dim s As C1.Win.C1FlexGrid.C1FlexGrid = CType(Field(frm, "FLX_SHORTDIS"), C1.Win.C1FlexGrid.C1FlexGrid)
                Dim it As C1.Win.C1FlexGrid.C1FlexGrid = CType(Field(frm, "FLX_ITEMDIS"), C1.Win.C1FlexGrid.C1FlexGrid)
                Dim sc = Function(n As String) CInt(Field(frm, "_fcol_sdis").GetType.GetField(n).GetValue(Field(frm, "_fcol_sdis")))
                Dim ic = Function(n As String) CInt(Field(frm, "_fcol_items").GetType.GetField(n).GetValue(Field(frm, "_fcol_items")))
                FillMaster(frm, "ACME [SURAT]", orderNo)
                ' The slabs of the GST(%) column are those of gstslbmst.
                Assert.Contains("18", s.Cols(sc("gst_slab")).ComboList.Split("|"c))
                s.Rows.Count = 2
                For n As Integer = 1 To 2
                    s.Row = n
                    s(n, sc("srno")) = n : s(n, sc("serno")) = n : s(n, sc("dis")) = "SERVICE " & n : s(n, sc("unit")) = "NOS"
                    s(n, sc("qty")) = 1 : s(n, sc("rate")) = 1000 * n : s(n, sc("gst_slab")) = "18" : s(n, sc("hsnc")) = 9987 : s(n, sc("ok")) = 1
                    it.Rows.Count = 2
                    it(1, ic("serno")) = n : it(1, ic("acod")) = "A" & n : it(1, ic("dis")) = "LINE " & n : it(1, ic("unit")) = "NOS"
                    it(1, ic("qty")) = 1 : it(1, ic("rate")) = 1000 * n : it(1, ic("itemid")) = n : it(1, ic("ok")) = 1 : it(1, ic("id")) = ""
                    Run(frm, "BTN_SAVE_Click", frm, EventArgs.Empty)
                    ' Amendments: the order is open again under its id, with a new service row 2.
                    If n = 1 Then Assert.Equal({"SERVICE 1", "3"}, {s.GetDataDisplay(1, sc("dis")), s.Rows.Count.ToString})
                Next
                ' Opened again: both service rows, and the first one's line under it.
                Run(frm, "ClearCtrls")
                Run(frm, "LoadWOData", orderNo)
                Assert.Equal({"SERVICE 1|18", "SERVICE 2|18"}, {1, 2}.Select(Function(r) s.GetDataDisplay(r, sc("dis")) & "|" & s.GetDataDisplay(r, sc("gst_slab"))).ToArray())
                s.Row = 1 : Run(frm, "LoadSubGridData")
                Assert.Equal("LINE 1", it.GetDataDisplay(1, ic("dis")))
                Using cmd As New MySqlCommand("select sum(gst_slb_id) from defaultsas.cor_wo_shrt where wo_id in (select id from defaultsas.cor_wo where wo_no='" & orderNo & "');", conn)
                    Assert.Equal(36, CInt(cmd.ExecuteScalar()))
                End Using
                Assert.Empty(shown)
            Finally
                answer.Dispose()
                Exec(conn, "delete from defaultsas.cor_wo_sub where wo_id in (select id from defaultsas.cor_wo where wo_no='" & orderNo & "');" &
                     "delete from defaultsas.cor_wo_shrt where wo_id in (select id from defaultsas.cor_wo where wo_no='" & orderNo & "');" &
                     "delete from defaultsas.cor_wo where wo_no='" & orderNo & "';")
                Exec(conn, "DROP DATABASE " & ScratchDb & ";")
            End Try
        End Using
    End Sub

    ''' <summary>Moving to another column of the same service row keeps the lines typed under it.</summary>
    <Fact>
    Public Sub MovingAlongAServiceRowKeepsItsLines()
        Using conn As MySqlConnection = NewYearDatabase()
            Dim frm As New GARRETRA.Corporate.workorder(ScratchDb)
            Try
                Run(frm, "SetSdisGridCtrls") : Run(frm, "SetItemGridCtrls")
                Dim s As C1.Win.C1FlexGrid.C1FlexGrid = CType(Field(frm, "FLX_SHORTDIS"), C1.Win.C1FlexGrid.C1FlexGrid)
                Dim it As C1.Win.C1FlexGrid.C1FlexGrid = CType(Field(frm, "FLX_ITEMDIS"), C1.Win.C1FlexGrid.C1FlexGrid)
                s.Rows.Count = 2 : s.Row = 1 : s.Col = 1
                it.Rows.Count = 3
                s.Col = 2
                Assert.Equal(3, it.Rows.Count)
            Finally
                Exec(conn, "DROP DATABASE " & ScratchDb & ";")
            End Try
        End Using
    End Sub

End Class
