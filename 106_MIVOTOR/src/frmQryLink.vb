''' <summary>
''' Shows a list of query links in a grid for editing and hands the edited list back through
''' aQryLink. The caller fills aQryLink, each entry a row of five strings. Load builds the five
''' columns and copies the rows in. OK rebuilds aQryLink from every grid row and Cancel leaves it
''' unchanged; both close the form by disposing it.
''' </summary>
Public Class frmQryLink

    Public oParent As Form
    Public aQryLink()() As String

    Private Sub frmQryLink_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        CreateGrid()
        LoadDetail()

    End Sub

    Public Sub LoadDetail()
        obGrid.ClearGrid()

        Dim i As Integer

        ' TypeName returns "Nothing" while the array is unassigned, so the form then opens with an
        ' empty grid.
        If TypeName(aQryLink) <> "Nothing" Then
            For i = 0 To UBound(aQryLink)
                obGrid.AddRow(0) = 1
                obGrid.nRowIndex = i
                obGrid("fieldName") = aQryLink(i)(0)
                obGrid("LinkObj") = aQryLink(i)(1)
                obGrid("SrcTable") = aQryLink(i)(2)
                obGrid("DefFld") = aQryLink(i)(3)
                obGrid("DefIdFld") = aQryLink(i)(4)

            Next
        End If
    End Sub


    Public Sub CreateGrid()

        obGrid.AddColumn("FieldName", "FieldName", 20, "C", " ", True, False, "", False, Class1.FooterType.NONE)
        obGrid.AddColumn("LinkObj", "LinkObj", 20, "C", " ", True, False, "", False, Class1.FooterType.NONE)
        obGrid.AddColumn("SrcTable", "SrcTable", 20, "C", " ", True, False, "", False, Class1.FooterType.NONE)
        obGrid.AddColumn("DefFld", "DefFld", 20, "C", " ", True, False, "", False, Class1.FooterType.NONE)
        obGrid.AddColumn("DefIdFld", "DefIdFld", 20, "C", " ", True, False, "", False, Class1.FooterType.NONE)

    End Sub
   
    Private Sub oOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oOk.Click

        ' With zero grid rows this becomes an array with no elements rather than Nothing.
        ReDim aQryLink(obGrid.RowCount - 1)

        Dim i As Integer

        For i = 0 To obGrid.RowCount - 1
            obGrid.nRowIndex = i
            ' Each entry gets indices 0 to 4, one per column.
            ReDim aQryLink(i)(4)
            aQryLink(i)(0) = obGrid("FieldName")
            aQryLink(i)(1) = obGrid("LinkObj")
            aQryLink(i)(2) = obGrid("SrcTable")
            aQryLink(i)(3) = obGrid("DefFld")
            aQryLink(i)(4) = obGrid("DefIdFld")
        Next

        Me.Dispose()

    End Sub

    Private Sub oCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oCancel.Click
        Me.Dispose()
    End Sub

End Class
