' Handles the row-level work of the entry grid on this form: deleting rows, reading a row's
' remark, checking the selected account's code, and showing a popup of account details beside the
' grid. Entering the grid can open the popup at the current row, and leaving the grid or removing
' a row closes it. ShowACTips positions the popup and applies the balance option, then
' GetAcTipdata fills its labels from one aggregate query. RemoveRow deletes saved vouchers from
' the database before it takes the row out of the grid.
Imports C1.Win.C1FlexGrid
Imports MySql.Data.MySqlClient
Imports GARRETRA.Common.CommonTasks
Imports GARRETRA.Options

Partial Public Class msform
    Inherits System.Windows.Forms.Form

#Region " Decelerations "

    Private Enum DFILEDS As Integer
        VOUCHER = 0
        PARTY = 1
        BILL = 2
        BILLDATE = 3
        AMOUNT = 4
    End Enum

#End Region

#Region " Custom Methods "

    ''' <summary>
    ''' Returns the row's REMARK text cut to its first 30 characters, then trimmed and uppercased.
    ''' It returns an empty string when the grid has no REMARK column or when reading the cell
    ''' fails.
    ''' </summary>
    Private Function GetRemarks(ByVal mrow As Integer) As String

        Dim rmk As String = ""
        Try

            If (FindColumn("REMARK") >= 0) Then

                rmk = Mid(flx_entry.GetDataDisplay(mrow, "REMARK"), 1, 30).Trim.ToUpper
            End If

        Catch ex As Exception
            Exceptions(ex.Message, "GetRemarks")
        End Try

        Return rmk

    End Function

    ''' <summary>
    ''' Looks up the account held in txt_account.Tag and reports whether its code contains "CBCA",
    ''' ignoring case. Each non-null row overwrites the result, so the last one read decides it. No
    ''' row, a null code or any error gives False.
    ''' </summary>
    Private Function Check_Bill_Can_Clear() As Boolean

        Dim mRtn As Boolean = False

        Dim reader As MySqlDataReader = Nothing
        Dim query As String = "SELECT accode FROM accountmaster WHERE TrnasID=" & Val(txt_account.Tag) & ";"

        Try

            Using oCommand As New MySqlCommand(query, CONN)
                reader = oCommand.ExecuteReader
            End Using

            While reader.Read
                If Not reader.IsDBNull(0) Then
                    mRtn = reader.GetString("accode").ToUpper.Contains("CBCA")
                End If
            End While

        Catch ex As Exception
            mRtn = False
            Exceptions(ex.Message, "Check_Bill_Can_Clear")
        Finally
            If Not IsNothing(reader) Then reader.Close()
        End Try

        Return mRtn

    End Function

    ''' <summary>
    ''' Saves only the grid's current row.
    ''' </summary>
    Private Sub btn_save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btn_save.Click
        SaveData(flx_entry.Row)
    End Sub

    Private Sub flx_entry_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles flx_entry.KeyDown

        If e.KeyCode = Keys.Insert Then
            InsertNewRow(False)
        End If

        ' Comparison binds tighter than And, so this is Shift held together with Delete. After a
        ' successful removal, a form opened from the ledger closes itself.
        If e.Shift And e.KeyCode = Keys.Delete Then
            If RemoveRow(flx_entry.Row) Then
                MessageBox.Show("Data has been removed successfully.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                If LOADED_FRM_LEDGER Then Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Row 0 is the grid's header, so only rows above 0 are considered. A row is taken out of the
    ''' grid only when the user confirms and, for a saved voucher, every database delete succeeds.
    ''' The return value tells the caller whether the row was removed.
    ''' </summary>
    Private Function RemoveRow(ByVal mrow As Integer) As Boolean

        Dim isReg As Boolean = False

        Dim msg As String = ""

        Try

            If mrow > 0 Then

                With flx_entry

                    ' A BILLTRANSID above 0 marks a voucher already stored. Its confirmation
                    ' defaults to No, while an unsaved row's defaults to Yes.
                    If Val(.GetDataDisplay(mrow, "BILLTRANSID")) > 0 Then

                        msg = "This voucher [ " & .GetDataDisplay(mrow, "VOUCHER") & " ] already saved." + vbCrLf + "Are you sure you want to remove this Voucher?"
                        If MessageBox.Show(msg, My.Application.Info.Title + " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            ' The three deletes are chained, so each one runs only if the one
                            ' before it returned True. A failure part-way leaves the row in the
                            ' grid with the earlier deletes already made.
                            If Services.ExecuteQuery("DELETE FROM billmaster WHERE TrnasID=" + Val(.GetDataDisplay(mrow, "BILLTRANSID")).ToString + ";", True, CONN) Then
                                If Services.ExecuteQuery("DELETE FROM btrans WHERE BILLTRANSID=" + Val(.GetDataDisplay(mrow, "BILLTRANSID")).ToString + ";", True, CONN) Then
                                    If Services.RemoveFromGARRETRA(RaldaDor.Services.Fetch.RemoveWhat.SaleBill, Val(.GetDataDisplay(mrow, "BILLTRANSID")).ToString, MENU_TYPE, COMPANY_ID, 0, 0, CONN) Then
                                        ' The tips describe the row being removed, so they are
                                        ' closed first.
                                        ShowACTips(False, 0, 0, 0)
                                        .RemoveItem(mrow)
                                        isReg = True
                                    End If
                                End If
                            End If
                        End If
                    Else
                        msg = "Are you sure you want to remove this Data Row?"
                        If MessageBox.Show(msg, My.Application.Info.Title + " - Confirm Delete", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                            ShowACTips(False, 0, 0, 0)
                            .RemoveItem(mrow)
                            isReg = True
                        End If
                    End If

                End With

            End If

        Catch ex As Exception
            isReg = False
            Exceptions(ex.Message, "RemoveRow")
        End Try

        Return isReg

    End Function

    Private Sub mtex_vhdt_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles mtex_vhdt.Enter
        ' Puts the caret at the start of the masked date when the field gets focus.
        SendKeys.Send("{HOME}")
    End Sub

    ''' <summary>
    ''' With mShow False the popup is hidden and its labels are reset, and the position and account
    ''' arguments are ignored. With mShow True it places the popup at mTop/mLeft, shows the first
    ''' panel while data loads, then swaps to the second panel.
    ''' </summary>
    Private Sub ShowACTips(ByVal mShow As Boolean, ByVal mTop As Integer, ByVal mLeft As Integer, acid As Integer)

        Try

            If Not mShow Then

                gp_ac_tips.Visible = False
                lbl_code.Text = ""
                lbl_address.Text = ""
                lbl_group.Text = ""
                lbl_balance.Text = "0.00"
                lbl_city.Text = ""
                ' DoEvents lets the form repaint the change before the next query runs.
                Application.DoEvents()
            Else

                pnl_ac_tip_2.Visible = False
                pnl_ac_tip_1.Visible = True
                gp_ac_tips.Top = mTop
                gp_ac_tips.Left = mLeft
                gp_ac_tips.Visible = True
                Application.DoEvents()

                Using mOpt As New GARRETRA.Options.GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")

                    ' The company option decides whether the balance labels are shown at all.
                    If mOpt.CO_SHOW_BAL_AC_TIPS = "1" Then
                        lbl_balance.Visible = True
                        lbl_act_bal.Visible = True
                    Else
                        lbl_balance.Visible = False
                        lbl_act_bal.Visible = False
                    End If

                End Using

                GetAcTipdata(acid, COMPANY_ID)

                pnl_ac_tip_1.Visible = False
                pnl_ac_tip_2.Visible = True
                Application.DoEvents()

            End If
            Return

        Catch ex As Exception
            Exceptions(ex.Message, "ShowACTips")
        End Try

    End Sub

    ''' <summary>
    ''' Fills the popup labels for one account. The LEFT JOIN with IFNULL keeps an account that has
    ''' no postings for the company, giving it a balance of 0. Grouping on TrnasID yields a single
    ''' row, so the loop sets the labels once.
    ''' </summary>
    Private Sub GetAcTipdata(macid As Integer, mcoid As Integer)

        Dim mTab As New DataTable
        Dim query As String = ""
        Try
            query = "SELECT accountmaster.`AcName` AS AC_NAME,accountmaster.accode AS AC_CODE, " & _
                "accountmaster.AcGpName AS AC_GP_NAME,accountmaster.AcFlatNo AS AC_ADD1, " & _
                "accountmaster.CityName AS AC_CITY,IFNULL(SUM(garretra.DrAmount)-SUM(garretra.CrAmount),0) AS AC_BAL " & _
                "FROM accountmaster LEFT JOIN garretra ON (accountmaster.TrnasID = garretra.AcTrnasID AND garretra.CompanyID =" & mcoid & ") " & _
                "WHERE (accountmaster.TrnasID =" & macid & ") GROUP BY accountmaster.`TrnasID`;"
            mTab = Services.ExecuteQuery(query, CONN).Tables(0)

            For Each irow As DataRow In mTab.Rows

                gp_ac_tips.Text = "Tips of " + irow("AC_NAME").ToString.ToUpper
                lbl_code.Text = irow("AC_CODE").ToString.ToUpper
                lbl_address.Text = irow("AC_ADD1").ToString.ToUpper
                lbl_group.Text = irow("AC_GP_NAME").ToString.ToUpper

                ' The balance is debits minus credits, so a negative value is a credit. For
                ' example, Dr 500 and Cr 800 give -300.00 [Credit Balance], while Dr 800 and Cr
                ' 500 give 300.00 [Debit Balance].
                If Val(irow("AC_BAL")) < 0 Then
                    lbl_balance.Text = Val(irow("AC_BAL")).ToString("0.00") + "  [Credit Balance]"
                Else
                    lbl_balance.Text = Val(irow("AC_BAL")).ToString("0.00") + "  [Debit Balance]"
                End If

                lbl_city.Text = irow("AC_CITY").ToString.ToUpper

            Next

        Catch ex As Exception
            Exceptions(ex.Message, "GetAcTipdata")
        Finally
            mTab.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Closes the popup whenever the grid loses focus.
    ''' </summary>
    Private Sub flx_entry_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles flx_entry.Leave
        ShowACTips(False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Opens the account popup for the current row when the grid gains focus. When the option
    ''' CO_ALSW_AC_TIPS_ENTS is "1", any column qualifies but the row needs an AL_AC_ID above 0.
    ''' Otherwise only the PARTY column qualifies and the id is not checked. Any exception is
    ''' ignored, which leaves the popup as it was.
    ''' </summary>
    Private Sub flx_entry_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles flx_entry.Enter

        Try

            With flx_entry

                If .Row <= 0 Then Exit Sub

                Using oDS As New GARRETRA.Options.GetOption(COMPANY_ID, AC_YEAR, CONN, "defaultsas")

                    If oDS.CO_ALSW_AC_TIPS_ENTS = "1" Then

                        If Val(.GetDataDisplay(.Row, .Cols("AL_AC_ID").Index)) > 0 Then

                            ' The top edge falls 3 pixels below the current cell, using the grid
                            ' and group box offsets. For example, a cell top of 40 and height of
                            ' 20, a grid top of 10 and a group box top of 100 give 173. The left
                            ' edge lines up with the PARTY column.
                            ShowACTips(True, .GetCellRect(.Row, .Col).Top + .Top + gp_entry.Top + .GetCellRect(.Row, .Col).Height + 3, .Cols("PARTY").Left + .Left + gp_entry.Left, CInt(Val(.GetDataDisplay(.Row, "AL_AC_ID"))))

                        End If

                    Else

                        If .Col = .Cols("PARTY").Index Then

                            ShowACTips(True, .GetCellRect(.Row, .Col).Top + .Top + gp_entry.Top + .GetCellRect(.Row, .Col).Height + 3, .Cols("PARTY").Left + .Left + gp_entry.Left, CInt(Val(.GetDataDisplay(.Row, "AL_AC_ID"))))
                        Else
                            ShowACTips(False, 0, 0, 0)
                        End If

                    End If

                End Using

            End With

        Catch ex As Exception
        End Try


    End Sub

#End Region

End Class
