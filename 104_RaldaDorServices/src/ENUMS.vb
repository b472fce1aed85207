''' <summary>
''' Numbered from 1, so an unset value of 0 is no voucher kind.
''' </summary>
Public Enum VoucherFor
    Bill = 1
    Payments = 2
    Receipts = 3
    Journal = 4
    CuttingReport = 5
End Enum
Public Enum BillEnum
    Pending
    Paid
    Both
End Enum
''' <summary>
''' Implicit numbering from 0; inserting a member renumbers all later ones.
''' </summary>
Public Enum ACCOUNTTRTYPES
    BROKER
    CREDITORS
    DEBTORS
    CASH
    BANK
    LOANSADVANCES
    TDS
    VAT
    OTHERS
    TRADINGGROUPS
    PLGROUPS
    BSGROUPS
    NONE
    LOCATION
End Enum
