''' <summary>
''' The wait form that the bill register (xtraProRegbills) shows through its splash screen manager
''' while it reads its data; it did not come down with the part.
''' </summary>
Public Class proForm
    Inherits DevExpress.XtraWaitForm.WaitForm
End Class
