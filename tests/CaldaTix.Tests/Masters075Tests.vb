Imports Xunit
Imports H = CaldaTix.Tests.Masters074Tests

''' <summary>
''' The product master (075 GARRETRA.Masters.xtraProductMst, Masters > Products > New): a product
''' saved through the form's own ValidateData/SaveMaster into a scratch year database made from
''' table.sql, opened again from the product list and changed; a second product with the same name
''' and pack is refused. Helpers and database set-up as in Masters074Tests.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class Masters075Tests

    Private Const Db As String = "garretra_m75product"

    <Fact>
    Public Sub ProductIsSavedReopenedFromTheListAndChanged_SameNameAndPackIsRefused()
        H.NewYearDatabase(Db)
        Try
            Using H.CloseDialogsSoon()
                Using f As New GARRETRA.Masters.xtraProductMst(Db)
                    f.ShowGUI(Nothing, 1, "2024-2025")
                    f.GetType.GetField("manage_uniq_product", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f, 1)
                    Dim name As DevExpress.XtraEditors.TextEdit = CType(H.Member(f, "TXT_PRODCT"), DevExpress.XtraEditors.TextEdit)
                    Dim code As DevExpress.XtraEditors.TextEdit = CType(H.Member(f, "TXT_CODE"), DevExpress.XtraEditors.TextEdit)
                    Dim hsn As DevExpress.XtraEditors.TextEdit = CType(H.Member(f, "TXT_HSN"), DevExpress.XtraEditors.TextEdit)
                    name.Text = "COTTON SAREE"
                    code.Text = "CS01"
                    CType(H.Member(f, "TXT_PACK"), DevExpress.XtraEditors.TextEdit).Text = "1"
                    hsn.Text = ""
                    ' HSN is required.
                    Assert.False(CBool(H.Run(f, "ValidateData")))
                    hsn.Text = "5208"
                    Assert.True(CBool(H.Run(f, "ValidateData")))
                    Assert.True(CBool(H.Run(f, "SaveMaster")))
                    Dim row As DataRow = H.Table("select trnasid,itemname,itcode,hsncode from itemmaster", Db).Rows(0)
                    Assert.Equal("CS01", row("itcode").ToString)
                    Assert.Equal("5208", row("hsncode").ToString)

                    ' A new entry with the same name (and pack) is a duplicate.
                    Assert.False(CBool(H.Run(f, "ValidateData")))

                    ' Opened from the list: the form holds the stored product and saves over it.
                    name.Text = ""
                    H.Run(f, "LoadPorductMaster")
                    Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(H.Member(f, "FLX_ITEMS"), C1.Win.C1FlexGrid.C1FlexGrid)
                    ' The list has no header row: row 0 is the first product.
                    Assert.Equal(1, grid.Rows.Count)
                    grid.Row = 0
                    H.Run(f, "OpenForEdit", True)
                    Assert.Equal(CInt(row("trnasid")), CInt(Val(name.Tag)))
                    Assert.Equal("COTTON SAREE", name.Text.ToUpper)
                    hsn.Text = "5209"
                    Assert.True(CBool(H.Run(f, "ValidateData")))
                    Assert.True(CBool(H.Run(f, "SaveMaster")))
                    Dim rows As DataTable = H.Table("select hsncode from itemmaster", Db)
                    Assert.Equal(1, rows.Rows.Count)
                    Assert.Equal("5209", rows.Rows(0)("hsncode").ToString)
                End Using
            End Using
        Finally
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' After the form is cleared (as after a save, a delete or Close in edit mode), typing a name still
    ''' filters the product list.
    ''' </summary>
    <Fact>
    Public Sub AfterTheFormIsCleared_TypingANameStillFiltersTheList()
        H.NewYearDatabase(Db)
        Try
            H.Exec("INSERT INTO " & Db & ".itemmaster (trnasid,itemname,itcode) VALUES (1,'COTTON SAREE','CS01'),(2,'SILK SAREE','SS01');")
            Using H.CloseDialogsSoon()
                Using f As New GARRETRA.Masters.xtraProductMst(Db)
                    f.ShowGUI(Nothing, 1, "2024-2025")
                    f.GetType.GetField("manage_uniq_product", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(f, 1)
                    H.Run(f, "ClearCtrls")
                    CType(H.Member(f, "TXT_PRODCT"), DevExpress.XtraEditors.TextEdit).Text = "SILK"
                    Dim grid As C1.Win.C1FlexGrid.C1FlexGrid = CType(H.Member(f, "FLX_ITEMS"), C1.Win.C1FlexGrid.C1FlexGrid)
                    Assert.Equal(1, grid.Rows.Count)
                End Using
            End Using
        Finally
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' A GST cess and a flood cess with the same description: the GST cess chosen is saved with the
    ''' GST cess entry's id, not the flood cess's.
    ''' </summary>
    <Fact>
    Public Sub GstCessSharingItsDescriptionWithAFloodCess_TheGstCessIdIsTaken()
        H.NewYearDatabase(Db)
        Try
            H.Exec("INSERT INTO " & Db & ".addless_master (trnasid,aldescptn,albehavior) VALUES (1,'CESS 1%','KFCES'),(2,'CESS 1%','GCESS');")
            Using H.CloseDialogsSoon()
                Using f As New GARRETRA.Masters.xtraProductMst(Db)
                    f.ShowGUI(Nothing, 1, "2024-2025")
                    CType(H.Member(f, "CMB_GST_CES"), DevExpress.XtraEditors.ComboBoxEdit).Text = "CESS 1%"
                    Assert.Equal(2, CInt(H.Run(f, "GetGSTCessID")))
                End Using
            End Using
        Finally
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

    ''' <summary>
    ''' Masters > Stock Entry opens in its barcode transfer mode; a company in its first year has no
    ''' previous year database: a warning is shown, the form stays open with its grid, and nothing is
    ''' read from this year as if it were the previous one.
    ''' </summary>
    <Fact>
    Public Sub StockEntry_WithoutAPreviousYear_OpensWithItsGrid()
        Const YearDb As String = "garretra20142015"
        H.NewYearDatabase(YearDb)
        Dim parent As New Form With {.IsMdiContainer = True}
        Try
            Using H.CloseDialogsSoon()
                parent.Show()
                Dim f As New GARRETRA.Masters.xtrastckentry(YearDb)
                f.XShow(parent, 1, 1, "2014-2015")
                Assert.False(f.IsDisposed)
                Assert.True(CType(H.Member(f, "flxEntry"), C1.Win.C1FlexGrid.C1FlexGrid).Cols.Count > 0)
                Assert.Null(H.Member(f, "_OLDCONN"))
                f.Close()
            End Using
        Finally
            parent.Close()
            H.Exec("DROP DATABASE IF EXISTS " & YearDb)
        End Try
    End Sub
End Class
