' Saves an Excel import definition for one Transactions menu through frmImportExcels. It then
' checks that frmImportExcel_lists shows the definition and that reopening it by id selects the
' same menu. The scratch year database is created first and dropped in Finally, whatever the
' outcome.
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The Excel import definitions (105 frmImportExcel_lists and frmImportExcels): a definition saved
''' for a Transactions menu is listed and reopens on that menu.
''' </summary>
Public Class ImportExcelTests

    <Fact>
    Public Sub ADefinitionSavedForAMenuIsListedAndReopensOnItsMenu()
        Const Db As String = "garretra_impxl_test"
        NewYearDatabase(Db)
        Try
            ' Two menus have menu_for 'T' and one has 'I'. The combo count of 2 below shows that
            ' only the 'T' menus are offered.
            Exec(Db, "INSERT INTO menumaster (trnasid, menudesc, menutype, menu_for) VALUES (1,'SALES A',201,'T'),(2,'SALES B',202,'T'),(3,'INWARD',2001,'I');")
            Using f As New CaldaTix.frmImportExcels(Db)
                f.Show()
                Dim cmb = CType(Member(f, "CMB_MENU"), ComboBox)
                Assert.Equal(2, cmb.Items.Count)
                cmb.SelectedValue = 202
                Run(f, "BTN_SAVE_Click", Nothing, EventArgs.Empty)
            End Using
            Dim saved As DataTable = Rows(Db, "SELECT menutypeid, menu, menutype FROM import_excel_master;")
            Assert.Equal(1, saved.Rows.Count)
            ' The saved row gets menutypeid 1 and stores both the name and the type of the chosen
            ' menu.
            Assert.Equal("1|SALES B|202", String.Join("|", saved.Rows(0).ItemArray))

            Using l As New CaldaTix.frmImportExcel_lists(Db, "1")
                l.Show()
                Dim grd = CType(Member(l, "flx_Import_Excel_List"), C1.Win.C1FlexGrid.C1FlexGrid)
                ' Two rows: the header row plus the one saved definition.
                Assert.Equal(2, grd.Rows.Count)
                Assert.Equal("SALES B", grd(1, 1).ToString)
            End Using
            Using f As New CaldaTix.frmImportExcels(Db)
                ' The id is set before Show, so the form's loading sees it and reselects menu 202.
                f._MenuTypeId = "1"
                f.Show()
                Assert.Equal(202, CInt(CType(Member(f, "CMB_MENU"), ComboBox).SelectedValue))
            End Using
        Finally
            Exec("", "DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub

End Class
