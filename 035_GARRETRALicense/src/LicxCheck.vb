' Runs the key form's check for one transaction date and shows a wait cursor meanwhile. The date
' is passed as dd/MM/yyyy text, and any exception yields False.
Imports DevExpress.XtraEditors
Imports MySql.Data.MySqlClient
Public Module LicxCheck
    Public Function CheckLincenseOnTransaction(ByVal pDate As Date, ByVal mysqlconn As MySqlConnection) As Boolean

        Dim XB As Boolean = False

        Cursor.Current = Cursors.WaitCursor
        Dim newkey As XtraKeyfrm
        Try
            newkey = New XtraKeyfrm(mysqlconn)
            XB = newkey.XShow(0, 0, pDate.ToString("dd/MM/yyyy"), False, False)
        Catch ex As Exception
            XB = False
        Finally
            newkey = Nothing
            Cursor.Current = Cursors.Default
        End Try
        Return XB
    End Function
End Module
