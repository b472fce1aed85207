' Returns the amount of the first row in the add/less grid whose behavior is TDS, or 0 if there is
' none.
Imports System.Windows.Forms.Design
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Printing
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports System.Math
Imports GARRETRA.Masters
Imports GARRETRA.Listers
Imports GARRETRA.UsersTableAdapters
Imports GARRETRA.Printing

Partial Public Class salereturnfrm
    Inherits System.Windows.Forms.Form

    Private Function GetTDSAmount() As Double
        GetTDSAmount = 0
        Try
            With flx_AddLess
                Dim i As Integer
                ' The scan starts at row 1, so row 0 is never checked.
                For i = 1 To .Rows.Count - 1
                    If Not IsNothing(.Item(i, flxALCols.Behavior)) Then
                        ' The match ignores case, so "tds" also matches.
                        If .Item(i, flxALCols.Behavior).ToString.ToUpper = "TDS".ToUpper Then
                            ' Val reads only a leading number and gives 0 for non-numeric text;
                            ' later TDS rows are ignored.
                            GetTDSAmount = Val(.Item(i, flxALCols.ALAmount))
                            Exit For
                        End If
                    End If
                Next
            End With
        Catch ex As Exception
            ' Errors are reported instead of raised, and the function returns whatever amount was
            ' set, 0 if none.
            Exceptions(ex.Message, "CalculateAddLessValue")
        End Try
    End Function

End Class
