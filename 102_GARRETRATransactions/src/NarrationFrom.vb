''' <summary>
''' Where a receipt's ledger posting comes from, passed to DataSaver.SaveGARRETRA in its posting
''' count place (LOOPCOUNT): a receipt cheque posts both sides of the entry, as the other
''' two-sided postings pass 2.
''' </summary>
Public Enum NARRATION_FROM
    Receipt_Cheque_Detail = 2
End Enum
