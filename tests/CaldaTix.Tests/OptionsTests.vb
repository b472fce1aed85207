' Checks GetOption against sasopt rows inserted in an open transaction on the connection it is
' handed. The matching company-and-year row's lower-case 'y' comes back as "Y". A year without a
' row gives an empty string, although the company has rows for other years.
Imports GARRETRA.Options
Imports Xunit

''' <summary>
''' GARRETRA.Options.GetOption reads the options of one company and year from defaultsas.sasopt.
''' </summary>
Public Class OptionsTests

    <Fact>
    Public Sub GetOption_ReadsTheCompanyYearRow_UpperCase_EmptyForAnotherYear()
        Using conn = CommonTests.OpenConnection()
            CommonTests.Exec(conn, "start transaction;")
            Try
                CommonTests.Exec(conn, "insert into defaultsas.sasopt (id,co_id,ac_year,CO_SHOW_TAX_TYPE) values (99901,9901,'2099','y'),(99902,9901,'2098','n');")
                Using opt As New GetOption(9901, "2099", conn)
                    Assert.Equal("Y", opt.CO_SHOW_TAX_TYPE)
                End Using
                Using opt As New GetOption(9901, "2097", conn)
                    Assert.Equal("", opt.CO_SHOW_TAX_TYPE)
                End Using
            Finally
                ' Rolled back in Finally, so the inserted rows never persist.
                CommonTests.Exec(conn, "rollback;")
            End Try
        End Using
    End Sub

End Class
