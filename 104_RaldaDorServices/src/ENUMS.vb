''' <summary>
''' Numbered from 1, so an unset value of 0 is no voucher kind.
''' </summary>
Public Enum VoucherFor
    Bill = 1
    Payments = 2
    Receipts = 3
    Journal = 4
    CuttingReport = 5
    ' The handwork outward challan (067) is numbered as a bill of billmaster.
    ItemInOutChallan = Bill
    ' The data tools' imports (063) number their sale bills, returns and receipts' bills so.
    Sales = Bill
    Regular = Bill
    Invoices = Bill
    ' The general outward (069) is numbered as a bill of billmaster.
    OUT_MENU = Bill
    ' The purchase bills (092) are numbered as bills of billmaster.
    Purchase = Bill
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
    LEDGER_ACCOUNTS
End Enum
