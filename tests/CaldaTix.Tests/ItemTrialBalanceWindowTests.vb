' Checks the Item Trial Balance window's layout after ShowMeNow and its data after the Show
' button, on a scratch database from ReportYearDb named for this test. The culture is switched to
' en-GB for the run and restored in the Finally. The dialog closer and the window are disposed by
' nested Using blocks inside the database's lifetime.
Imports System.Globalization
Imports System.Threading
Imports C1.Win.C1FlexGrid
Imports Xunit
Imports R = CaldaTix.Tests.ReportYearDb

''' <summary>
''' Final Reports > Trial Balance > Item Trial Balance (096 itmtrbalform) as the menu shows it
''' (ShowMeNow) on a scratch year database (ReportYearDb): its frame fills the window, so the filter
''' box, the grid and the totals that AlignCtrls places by the window's size are seen, and Show
''' fills the grid.
''' </summary>
Public Class ItemTrialBalanceWindowTests

    <Fact>
    Public Sub ShownWindowLaysOutItsFilterGridAndTotalsAndShowFillsTheGrid()
        Dim oldCulture As CultureInfo = Thread.CurrentThread.CurrentCulture
        Using db As New R("rep_itmtrbal_window")
            Try
                ' Under en-GB the From box is expected to read 01/04/2024 as day/month/year.
                Thread.CurrentThread.CurrentCulture = New CultureInfo("en-GB")
                Using R.CloseDialogsSoon()
                    Using f As New GARRETRA.Reports.Products.itmtrbalform(1, "2024-2025", db.Name, 1)
                        f.ShowMeNow(Nothing)
                        ' DoEvents lets pending layout and paint messages run, so the control
                        ' bounds are settled before they are measured.
                        Application.DoEvents()
                        Dim frame As Control = CType(R.Member(f, "gp_main"), Control)
                        Dim filter As Control = CType(R.Member(f, "gpbx_Filter"), Control)
                        Dim grid As C1FlexGrid = CType(R.Member(f, "flxtrbal"), C1FlexGrid)
                        Dim totals As Control = CType(R.Member(f, "flxtot"), Control)
                        ' The frame must fill the client area exactly, with the grid and the
                        ' totals inside it and the grid below the filter box.
                        Assert.Equal(f.ClientRectangle, frame.Bounds)
                        Assert.True(frame.ClientRectangle.Contains(grid.Bounds) AndAlso frame.ClientRectangle.Contains(totals.Bounds), grid.Bounds.ToString & " " & totals.Bounds.ToString)
                        Assert.True(grid.Top >= filter.Bottom AndAlso grid.Height > 100, grid.Bounds.ToString)
                        For Each name As String In {"txtmak_FromDate", "txtmak_toDate", "cmb_types", "txt_menu"}
                            Dim c As Control = CType(R.Member(f, name), Control)
                            ' Each filter control must lie strictly inside the filter box's height
                            ' and be wider than 50 pixels.
                            Assert.True(c.Top > 0 AndAlso c.Bottom < filter.Height AndAlso c.Width > 50, name & " " & c.Bounds.ToString)
                        Next
                        Assert.Equal("01/04/2024", CType(R.Member(f, "txtmak_FromDate"), MaskedTextBox).Text)
                        CType(R.Member(f, "btn_show"), Button).PerformClick()
                        ' Searches column 2 from row 0 for a case-insensitive full match of
                        ' COTTON, without wrapping; a result above 0 means a row below the header
                        ' was found.
                        Dim row As Integer = grid.FindRow("COTTON", 0, 2, False, True, False)
                        Assert.True(row > 0)
                        ' Val reads the displayed text of column 6 as a number and stops at the
                        ' first character it cannot parse.
                        Assert.Equal(16.0, Val(grid.GetDataDisplay(row, 6)))
                        f.Close()
                    End Using
                End Using
            Finally
                Thread.CurrentThread.CurrentCulture = oldCulture
            End Try
        End Using
    End Sub

End Class
