Partial Public Class ReceiptAdvFrm

    ''' <summary>
    ''' Column indexes of flx_BillList (the bill picker shown under the Type column).
    ''' </summary>
    Private Enum BillListCols
        SrNo = 0
        Bill
        BillDate
        NetAmount
        BillID
    End Enum

    ''' <summary>
    ''' Column indexes of flx_Entry. ClearCols blanks every column from BillOrCheqno to the
    ''' last one, so SrNo, Type and TypeID (kept when a type is re-chosen) come first.
    ''' </summary>
    Private Enum entryCols
        SrNo = 0
        Type
        TypeID
        BillOrCheqno
        BillOrCheqDate
        BankName
        DrAmount
        CrAmount
        Balance
        SideDays
        IntPerc
        Remarks
        OldSlipNo
        Clear
        Expression
        OutPut
        Bill_AlTransID
        ALAccountID_Paydays
        ALAmount
        ALBehaviour
        ALKind
    End Enum

    ''' <summary>
    ''' Column indexes of flx_BillDetails (other information of the bills received).
    ''' </summary>
    Private Enum OtherInfoCols
        SrNo = 0
        BillNo
        Broker
        TotalPcs
        TotalQty
        TDSAmount
        DharaDays
        TotalDays
        IntDisAmount
        RGAmount
        BillRemarks
        BillID
    End Enum

End Class
