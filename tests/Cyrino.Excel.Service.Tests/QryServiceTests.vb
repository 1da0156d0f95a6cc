Imports BICoreModels.ServiceModels
Imports Cyrino.BusinessLogic
Imports Cyrino.Excel.Service
Imports Excel.GartaZo
Imports Session
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The query service as the add-in drives it after a login: jdoe (U2) signed in on the server, the
''' token handed to InitializeLogin, cells of the sales process 101 in ENV1.
''' </summary>
Public Class QryServiceTests
    Implements IClassFixture(Of CentralPointServerFixture)

    Private ReadOnly _service As New QryService()
    Private _token As String

    Public Sub New(server As CentralPointServerFixture)
        SignIn("jdoe", "Plain#2024", "U2")
        Dim errorMessage As String = Nothing
        _service.ResetCacheAll(errorMessage)
        _service.ResetCacheReportingTree()
    End Sub

    Private Sub SignIn(userName As String, password As String, userId As String)
        _token = CentralPointServerFixture.SignIn(userName, password)
        SessionVariables.UserID = userId
        Dim errorMessage As String = Nothing
        Assert.True(_service.InitializeLogin(_token, userId, errorMessage))
    End Sub

    Private Function Query(measure As String, operation As String, dimensions As String, values As String, Optional groupBy As String = "", Optional ordering As Integer = 0, Optional distinct As Boolean = False) As String
        Dim message As String = Nothing
        Return _service.Query(message, "CP1", _token, "101", "ENV1", groupBy, measure, operation, dimensions, ordering, distinct, values, False)
    End Function

    <Fact>
    Public Sub ValueComesFromOneGroupedQueryKeptUntilTheCacheIsReset()
        ' One query grouped by region answers every region.
        Assert.Equal("230", Query("S.Amount", "sum", "R.Name", "East", groupBy:="R.Name"))
        Assert.Equal("230.5", Query("S.Amount", "sum", "R.Name", "West", groupBy:="R.Name"))
        ' A list for a grouped dimension can't be looked up in the kept rows and is asked directly.
        Assert.Equal("460.5", Query("S.Amount", "sum", "R.Name", "East,West", groupBy:="R.Name"))
        Dim info = QryService.GetCacheInfo()
        Assert.Equal(1, info.Rows.Count)
        Assert.Equal(4, info.Rows(0)("Values"))
        Assert.Equal(1, info.Rows(0)("Hits"))

        ' With the session closed on the server the kept value is still answered; after a reset
        ' the server is asked again and refuses.
        Call New DrataliaExcelAuthClient().Logout(New LogoutRequest With {.LoginToken = _token})
        Assert.Equal("230", Query("S.Amount", "sum", "R.Name", "East", groupBy:="R.Name"))
        Dim errorMessage As String = Nothing
        Assert.True(_service.ResetCache("101", "ENV1", errorMessage))
        Assert.StartsWith("#Error!", Query("S.Amount", "sum", "R.Name", "East", groupBy:="R.Name"))
        Assert.Equal(0, QryService.GetCacheInfo().Rows.Count)
    End Sub

    <Fact>
    Public Sub ListComesFromTheSourceOrderedAndWithoutDuplicates()
        Assert.Equal("*BLANK,East,North,West", Query("R.Name", "list", "S.Year", "2024", ordering:=1, distinct:=True))
        Assert.Equal("West,West,North,East,East,East,*BLANK", Query("R.Name", "list", "", "", ordering:=-1))
        ' A value the dimension's type refuses gives the query's cell code.
        Assert.Equal("#Parameter!", Query("S.Amount", "sum", "S.Year", "twenty"))
    End Sub

    <Fact>
    Public Sub ReportingTreeNodeFiltersRestrictTheValue()
        Assert.Equal({"RT1"}, _service.GetReportingTrees().Select(Function(t) t.Id))
        Assert.Equal({"N1", "N2", "N3"}, _service.GetCurrentReportingTreeNode("RT1").Select(Function(n) n.Id))
        ' The group node N1 has no filter of its own: it stands for its children's.
        Assert.Equal({"East", "West"}, _service.GetReportingTreeNodeFilters("N1").Select(Function(g) g.Single().Value))
        Assert.Equal("West", _service.GetReportingTreeNodeName("N3"))
        Assert.Equal("REGION", _service.GetGlobalParameter("F1"))

        Assert.Equal("230", Query("S.Amount", "sum", "%ReportingTreeNode%", "N2"))
        Assert.Equal("460.5", Query("S.Amount", "sum", "%ReportingTreeNode%", "N1"))
    End Sub

    <Fact>
    Public Sub FieldAboveTheUsersDisplayLevelIsRefusedButNotToASecurityOfficer()
        ' Quantity is visible from level 5; jdoe displays up to 3.
        Assert.Equal("#Authorization!Field", Query("S.Quantity", "sum", "R.Name", "*"))
        SignIn("officer", "Officer#2024", "U1")
        Assert.Equal("18", Query("S.Quantity", "sum", "R.Name", "*"))
        ' Signed in again under the same id once the server no longer names it an officer.
        SignIn("jdoe", "Plain#2024", "U1")
        Assert.Equal("#Authorization!Field", Query("S.Quantity", "sum", "R.Name", "*"))
    End Sub

    <Fact>
    Public Sub UnknownProcessOrEnvironmentGivesItsCellCode()
        Dim message As String = Nothing
        Assert.Equal("#Process!", _service.Query(message, "CP1", _token, "999", "ENV1", "", "S.Amount", "sum", "R.Name", 0, False, "East", False))
        Assert.Equal("#Environment!", _service.Query(message, "CP1", _token, "101", "ENV9", "", "S.Amount", "sum", "R.Name", 0, False, "East", False))
    End Sub

End Class
