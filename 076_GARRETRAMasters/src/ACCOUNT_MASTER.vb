Namespace Global.GARRETRA.CLS.accounts

    ''' <summary>
    ''' Values of the account master's columns that the student master (xtraStudent, which imports
    ''' GARRETRA.CLS.accounts) passes to DataSaver.SaveShortAccountMaster.
    ''' </summary>
    Public Class ACCOUNT_MASTER
        ''' <summary>
        ''' accountmaster.actype: SaveShortAccountMaster reads 1 as the trading account, 2 as
        ''' profit and loss and anything else as the balance sheet; a student's ledger account is a
        ''' debtor, a balance sheet account.
        ''' </summary>
        Public Enum AccountType
            Student = 3
        End Enum
    End Class
End Namespace
