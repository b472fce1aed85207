''' <summary>
''' Data > Merge > State: merges the marked states into the kept one, as frmCityMerging does for
''' cities. accountmaster.acstate and companymaster.costate hold statemaster.trnasid as text, the
''' bills and the employees hold it as a number.
''' </summary>
Public Class frmStateMerging
    Inherits MasterMergeForm

    Public Sub New(ByVal DatabaseName As String)
        MyBase.New(DatabaseName, "State")
    End Sub

    Public Sub ShowMe(ByVal Parant As System.Windows.Forms.Form, CompId As Integer)
        ShowList(Parant, CompId)
    End Sub

    Protected Overrides ReadOnly Property MasterTable As String = "statemaster"
    Protected Overrides ReadOnly Property KeyColumn As String = "trnasid"
    Protected Overrides ReadOnly Property NameColumn As String = "stname"
    Protected Overrides ReadOnly Property References As String(,) = {
        {"accountmaster", "acstate"}, {"companymaster", "costate"}, {"billmaster", "state_id"},
        {"prol_employi", "prem_state_id"}, {"prol_employi", "pres_state_id"}}
End Class
