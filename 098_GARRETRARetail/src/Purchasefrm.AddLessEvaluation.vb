Imports C1.Win.C1FlexGrid

''' <summary>
''' The add/less calculations that Purchasefrm's pieces call by name: they are the form's
''' expression evaluator's (EvaluatEv) own calculations, so each hands its row to it.
''' </summary>
Partial Public Class Purchasefrm

    ''' <summary>
    ''' An add/less row's amount from its rate, its on-amount and its expression parts; a TDS row
    ''' passes IsThisTDSEntry.
    ''' </summary>
    Private Function EvaluateExpression(ByVal ALGrd As C1FlexGrid, ByVal SourceGrd As C1FlexGrid, ByVal RateAmount As Double, ByVal OnAmount As Double,
                                        ByVal ALExp As Array, ByVal mRow As Integer, ByVal CalculationKind As String, Optional ByVal IsThisTDSEntry As Boolean = False) As Double
        Return EvaluatEv.EvaluateExpression(ALGrd, SourceGrd, RateAmount, OnAmount, ALExp, mRow, CalculationKind, IsThisTDSEntry)
    End Function

    ''' <summary>The running total after an add/less row: the amount before it with the row's amount added or taken off.</summary>
    Private Function GetAddLessOutPut(ByVal Algrd As C1FlexGrid, ByVal mRow As Integer, ByVal mGrossAmount As Double, ByVal mALAmount As Double,
                                      ByVal mBehavior As String, ByVal mCalWithGross As String, ByVal ExpressionAryLength As Integer) As Double
        Return EvaluatEv.GetAddLessOutPut(Algrd, mRow, mGrossAmount, mALAmount, mBehavior, mCalWithGross, ExpressionAryLength)
    End Function

    ''' <summary>The amount a TDS row is worked out on, from the gross amount and the rows above it.</summary>
    Private Function CalculateTDSOnAmount(ByVal Algrd As C1FlexGrid, ByVal mGrossAmount As Double) As Double
        Return EvaluatEv.CalculateTDSOnAmount(Algrd, mGrossAmount)
    End Function

End Class
