Imports System.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test places the control on a shown Form so that its child controls exist before buttons are
''' clicked. Using disposes the form and the control together.
''' </summary>
Public Class ComponentsTests

    ''' <summary>
    ''' It takes the first recursive match and throws if the name is absent or the control is not a
    ''' Button.
    ''' </summary>
    Private Shared Sub Click(owner As Control, buttonName As String)
        CType(owner.Controls.Find(buttonName, True)(0), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub AvailableSelectedMovesItemsAndTracksWhatChanged()
        Using form As New Form, picker As New Cyrino.Components.AvailableSelected
            form.Controls.Add(picker)
            form.Show()
            picker.AvailableListBox.Items.AddRange({"A", "B", "C"})
            ' Only the selected item is moved by btnAdd, so "B" goes across and "A" and "C" stay.
            picker.AvailableListBox.SelectedItem = "B"

            Click(picker, "btnAdd")
            Assert.Equal({"A", "C"}, picker.AvailableListBox.Items.Cast(Of String)())
            Assert.Equal({"B"}, picker.SelectedListBox.Items.Cast(Of String)())
            ' ItemsAdded records the move as a change from the starting state.
            Assert.Equal({"B"}, picker.ItemsAdded.Cast(Of String)())

            ' Taking back what was just added cancels it out instead of counting it as removed.
            Click(picker, "btnRemoveAll")
            ' All three items are back: "A", "C" and the returned "B".
            Assert.Equal(3, picker.AvailableListBox.Items.Count)
            Assert.Empty(picker.SelectedListBox.Items)
            Assert.Empty(picker.ItemsAdded)
            Assert.Empty(picker.ItemsRemoved)
        End Using
    End Sub

    <Fact>
    Public Sub RequiredComboBoxAndTextBoxAreValidOnlyWhenFilled()
        Using form As New Form, combo As New Cyrino.Components.ComboBox, text As New Cyrino.Components.TextBox
            form.Controls.Add(combo)
            form.Controls.Add(text)
            form.Show()
            combo.Items.AddRange({"One", "Two"})
            combo.RequiredField = True
            text.RequiredField = True

            Assert.False(combo.IsValid)
            Assert.False(text.IsValid)

            ' Index 1 picks "Two", and any selection satisfies RequiredField.
            combo.SelectedIndex = 1
            text.Text = "x"
            Assert.True(combo.IsValid)
            Assert.True(text.IsValid)

            ' A read-only box is never required.
            text.Text = ""
            ' The text is emptied first, so the True result comes from ReadOnly alone.
            text.ReadOnly = True
            Assert.True(text.IsValid)
        End Using
    End Sub

End Class
