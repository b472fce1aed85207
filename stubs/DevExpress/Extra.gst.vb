' Stand-in for DevExpress (DevExpress.XtraGrid.Views.Grid and DevExpress.Dialogs.Core.View): the members that
' the GST part (065) calls beyond the other stand-in files: best-fitting a grid view's columns with the
' auto-width flag, and the view modes of the file dialogs.
Namespace DevExpress.XtraGrid.Views.Grid

    Partial Public Class GridView
        ''' <summary>Fits every column to its contents, as BestFitColumns(); the view's column widths
        ''' are not stretched afterwards, so the flag (stretch to the view's width) has nothing to do.</summary>
        Public Overloads Sub BestFitColumns(applyAutoWidth As Boolean)
            BestFitColumns()
        End Sub
    End Class

End Namespace

Namespace DevExpress.Dialogs.Core.View

    ''' <summary>How a file dialog shows its files (stored by the dialog only).</summary>
    Public Enum ViewMode
        Thumbnails = 0
        Content = 1
    End Enum

End Namespace
