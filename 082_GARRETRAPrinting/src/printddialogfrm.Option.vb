Imports GARRETRA.Common.Enumerations

Partial Public Class printddialogfrm
    ''' <summary>
    ''' The print option chosen in the dialog, under the name the payment voucher (101) reads; the
    ''' same value as PrintOptionIndex.
    ''' </summary>
    Public ReadOnly Property PrintOption() As PRINTOPTION
        Get
            Return _OPTIONINDEX
        End Get
    End Property
End Class
