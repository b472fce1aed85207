Imports Xunit
Imports H = CaldaTix.Tests.Masters074Tests

''' <summary>
''' Faults met using the program as a new user would (Masters > Products > New, 075
''' GARRETRA.Masters.xtraProductMst). Helpers and scratch year database as in Masters074Tests.
''' </summary>
<Collection("ProcedureScratchDb")>
Public Class JourneyTests

    Private Const Db As String = "garretra_journey_t1"

    ''' <summary>
    ''' A first product saved with the Pack box left as the window opens it (empty) is stored with
    ''' pack 0 instead of failing on the integer column.
    ''' </summary>
    <Fact>
    Public Sub FirstProductSavedWithPackLeftEmptyIsStoredWithPackZero()
        H.NewYearDatabase(Db)
        Try
            Using H.CloseDialogsSoon()
                Using f As New GARRETRA.Masters.xtraProductMst(Db)
                    f.ShowGUI(Nothing, 1, "2087-2088")
                    CType(H.Member(f, "TXT_PRODCT"), DevExpress.XtraEditors.TextEdit).Text = "COTTON SAREE"
                    CType(H.Member(f, "TXT_CODE"), DevExpress.XtraEditors.TextEdit).Text = "D100"
                    CType(H.Member(f, "TXT_HSN"), DevExpress.XtraEditors.TextEdit).Text = "540752"
                    Assert.True(CBool(H.Run(f, "SaveMaster")))
                    Dim row As DataRow = H.Table("select itemname, pack from itemmaster", Db).Rows(0)
                    Assert.Equal("COTTON SAREE", row("itemname").ToString.ToUpper)
                    Assert.Equal(0, CInt(row("pack")))
                End Using
            End Using
        Finally
            H.Exec("DROP DATABASE IF EXISTS " & Db)
        End Try
    End Sub
End Class
