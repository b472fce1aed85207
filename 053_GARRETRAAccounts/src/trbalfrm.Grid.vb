Partial Public Class trbalfrm

    ''' <summary>
    ''' Column indexes into flxtrbal (0 to 16), assigned in InitializeGrd.
    ''' </summary>
    Structure GrdCol
        Dim AccGrp As Integer
        Dim sel As Integer
        Dim acode As Integer
        Dim AccName As Integer
        Dim city As Integer
        Dim pan As Integer
        Dim prebalance As Integer
        Dim Opening As Integer
        Dim Debit As Integer
        Dim Credit As Integer
        Dim Balance As Integer
        Dim perc As Integer
        Dim AcYear As Integer
        Dim UsId As Integer
        Dim CompId As Integer
        Dim AcTrnID As Integer
        Dim types As Integer
    End Structure

    ''' <summary>
    ''' Column indexes into flx_filters (0 to 5), assigned in InitializeGrd.
    ''' </summary>
    Structure filterGrd
        Dim srno As Integer
        Dim acgroup As Integer
        Dim show As Integer
        Dim summery As Integer
        Dim acgpid As Integer
        Dim oldShow As Integer
    End Structure

End Class
