''' <summary>
''' What xtraCutting's files use but the checkout lacks: the unit in which a cut lot is marked
''' cleared (SetLotClearFlag writes it into btrans.pbill_id, where 0 is a lot not cut yet).
''' </summary>
Partial Public Class xtraCutting

    Private Enum unitType As Integer
        Pieces = 1
    End Enum
End Class
