''' <summary>
''' Menu types of the entries that the miscellaneous tools post themselves. The cash/bank statement
''' (cbsfrm) posts its received-date journal and its add/less ledger lines under menu type 501, and
''' checks their date against the period with it.
''' </summary>
Public Enum ENTRY_MENU_TYPE As Integer
    CASH_BANK_STATEMENT = 501
End Enum
