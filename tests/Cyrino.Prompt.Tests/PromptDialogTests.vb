Imports System.Windows.Forms
Imports BICoreModels
Imports BICoreModels.BusinessEntities
Imports Cyrino.BusinessLogic
Imports Cyrino.Prompt
Imports Session
Imports Xunit

''' <summary>
''' Drives the multi-select prompt dialog as a user would and checks what it shows and returns. Each
''' test sets the dialog's source and its earlier selections, then hooks Shown so the grids are
''' already filled when controls are looked up by name and buttons are clicked. ShowDialog blocks
''' until that handler closes the dialog, so the assertions after it see the final state. One test
''' loads rows from the server through a query built from a catalog prompt. The other uses an inline
''' delimited list.
''' </summary>
Public Class PromptDialogTests
    Implements IClassFixture(Of CentralPointServerFixture)

    ''' <summary>
    ''' Runs before every test, so each test works under a signed-in session.
    ''' </summary>
    Public Sub New(server As CentralPointServerFixture)
        CentralPointServerFixture.SignIn("jdoe", "Plain#2024")
    End Sub

    ''' <summary>
    ''' Searches nested containers too; Single fails the test if the name matches no control or
    ''' several.
    ''' </summary>
    Private Shared Function Find(Of T As Control)(form As Form, name As String) As T
        Return CType(form.Controls.Find(name, True).Single(), T)
    End Function

    <Fact>
    Public Sub MultiSelectDialogIsFilledFromTheServerAndReturnsTheSelections()
        ' The query the add-in builds for the region prompt of process 101 (GetPromptQAM).
        Dim prompt = New CatalogBL("U2", SessionVariables.ServiceManager).GetPrompt("REGIONS", "ENV1")
        Dim model As New QueryAggregateModel With {.EnvId = "ENV1", .ParentProcessId = "101", .ProcessId = prompt.PromptProcessID, .Distinct = prompt.PromptDistinct}
        ' One query field per prompt column, ordered ascending by the second column, so the rows
        ' come back in name order.
        model.Fields = prompt.PromptColumns.Select(Function(c) New QueryFieldModel(c.FieldKeyInScript, Nothing)).ToList()
        model.OrderBy.Add(New QueryOrderByModel(QueryOrderByDirection.Ascending, prompt.PromptColumns(1).FieldKeyInScript, Nothing))

        Using dialog As New MultiSelectPromptDialog With {.PromptQAM = model, .ProcessID = prompt.PromptProcessID,
                .EnvInfo = New EnvironmentBL(SessionVariables.ServiceManager).GetAllObjects()("ENV1")}
            ' Preselecting W keeps it out of the available grid.
            dialog.SelectionsDelimited(",") = "W"
            Dim available As String() = Nothing
            Dim header As String = Nothing
            ' Once shown: North is picked among the regions left and the dialog is closed with OK.
            AddHandler dialog.Shown, Sub()
                                         Dim grid = Find(Of DataGridView)(dialog, "dgvAvailable")
                                         ' Column index 1 holds the displayed value; with West
                                         ' gone, row 1 is North.
                                         available = grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray()
                                         header = grid.Columns(1).HeaderText
                                         grid.Rows(1).Selected = True
                                         Find(Of Button)(dialog, "btnAddSelected").PerformClick()
                                         Find(Of Button)(dialog, "btnOK").PerformClick()
                                     End Sub
            Assert.Equal(DialogResult.OK, dialog.ShowDialog())
            ' West was selected before, so East and North were offered, under the process's heading.
            Assert.Equal({"East", "North"}, available)
            Assert.Equal("Region", header)
            Assert.Equal("W,N", dialog.SelectionsDelimited(","))
        End Using
    End Sub

    <Fact>
    Public Sub ListDialogPreselectsByItsIdColumnAndKeepsTheSelectionsWhenCancelled()
        ' Semicolons split rows and commas split columns; IdColumn 1 matches selections against
        ' the second column.
        Using dialog As New MultiSelectPromptDialog With {.PromptList = "Name,Code;Alpha,A;Beta,B;Gamma,C", .IdColumn = 1}
            dialog.SelectionsDelimited(", ") = "A, C"
            Dim selected As String() = Nothing
            AddHandler dialog.Shown, Sub()
                                         selected = Find(Of DataGridView)(dialog, "dgvSelected").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(1).Value)).ToArray()
                                         Find(Of Button)(dialog, "btnCancel").PerformClick()
                                     End Sub
            ' Cancelling must leave the preselection unchanged, in the same delimiter it was
            ' given.
            Assert.Equal(DialogResult.Cancel, dialog.ShowDialog())
            Assert.Equal({"A", "C"}, selected)
            Assert.Equal("A, C", dialog.SelectionsDelimited(", "))
        End Using
    End Sub

End Class
