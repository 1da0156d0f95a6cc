' A user control that moves items between an available list box and a selected list box, lets the
' selected items be moved up or down, and records the net items added and removed since the last
' reset. Each move handler shifts items and then calls RefreshButtons, which both lists'
' SelectedIndexChanged events also call to enable buttons from selections, counts and
' ActionButtonsEnabled. ManageArrayLists keeps the added and removed lists as a net change, so
' moving an item back cancels its entry. The tracking lists are created in Load, so the item
' members need Load to have run. LockControls and UnLockControls share _eventLock with the
' handlers to freeze the buttons.
Imports System.Windows.Forms.UserControl
Imports System.Windows.Forms.ControlCollection
Imports System
Imports System.Math
Imports System.Collections

Public Class AvailableSelected


    Private _ShowLabels As Boolean = True
    ''' <summary>
    ''' Chooses which of the four add and remove buttons RefreshButtons may enable; Up and Down
    ''' ignore it.
    ''' </summary>
    Private _ActionButtonsEnabled As ButtonsEnabled = ButtonsEnabled.Both
    Private _UpBitmap As Bitmap = Nothing
    Private _DownBitmap As Bitmap = Nothing
    ''' <summary>
    ''' Net removals: items taken out of the selected list that were not added since the last reset.
    ''' </summary>
    Private _ItemsRemoved As ArrayList = Nothing
    ''' <summary>
    ''' Net additions: items put into the selected list that were not removed since the last reset.
    ''' </summary>
    Private _ItemsAdded As ArrayList = Nothing
    Private _ItemsPossiblyReordered As ArrayList = Nothing
    ''' <summary>
    ''' Set by LockControls; while True, RefreshButtons changes nothing and btnAdd and btnRemove
    ''' ignore clicks, so selection changes cannot re-enable the buttons.
    ''' </summary>
    Private _eventLock As Boolean = False
    Private Enum Actions
        Added
        Removed
    End Enum
    Public Enum ButtonsEnabled
        Both
        AddButtonsOnly
        RemoveButtonsOnly
    End Enum

    Public Property UpBitmap As Bitmap
        Get
            Return _UpBitmap
        End Get
        Set(value As Bitmap)
            _UpBitmap = value
            ' Applied to the button at once; Load applies the stored value again, so setting it
            ' before or after Load shows the image.
            btnUp.Image = Me.UpBitmap
        End Set
    End Property
    Public Property DownBitmap As Bitmap
        Get
            Return _DownBitmap
        End Get
        Set(value As Bitmap)
            _DownBitmap = value
            btnDown.Image = Me.DownBitmap
        End Set
    End Property
    Public Property ActionButtonsEnabled As ButtonsEnabled
        Get
            Return _ActionButtonsEnabled
        End Get
        Set(value As ButtonsEnabled)
            ' Only stored; the buttons follow a new value at the next RefreshButtons call, such as
            ' the next selection change.
            _ActionButtonsEnabled = value
        End Set
    End Property
    Public Property ShowLabels As Boolean
        Get
            Return _ShowLabels
        End Get
        Set(value As Boolean)
            _ShowLabels = value
            ' The Layout handler also reads ShowLabels to decide whether the list boxes start
            ' below the labels or at the top edge.
            Me.lblAvailable.Visible = value
            Me.lblSelected.Visible = value
        End Set
    End Property
    Public Property AvailableLabel As Windows.Forms.Label
        Get
            Return Me.lblAvailable
        End Get
        Set(value As Windows.Forms.Label)
            Me.lblAvailable = value
        End Set
    End Property
    Public Property SelectedLabel As Windows.Forms.Label
        Get
            Return Me.lblSelected
        End Get
        Set(value As Windows.Forms.Label)
            Me.lblSelected = value
        End Set
    End Property

    Public Property AvailableListBox As Windows.Forms.ListBox
        Get
            Return Me.lstAvailable
        End Get
        Set(value As Windows.Forms.ListBox)
            ' Replaces the field that layout and the handlers use; since Handles clauses need
            ' WithEvents fields, the handlers move to the new instance.
            Me.lstAvailable = value
        End Set
    End Property
    Public Property SelectedListBox As Windows.Forms.ListBox
        Get
            Return Me.lstSelected
        End Get
        Set(value As Windows.Forms.ListBox)
            Me.lstSelected = value
        End Set
    End Property

    Public Sub LockControls()
        Me.btnAddAll.Enabled = False
        Me.btnDown.Enabled = False
        Me.btnRemove.Enabled = False
        Me.btnRemoveAll.Enabled = False
        Me.btnUp.Enabled = False
        Me.btnAdd.Enabled = False
        _eventLock = True
    End Sub
    ''' <summary>
    ''' Enables all six buttons whatever the list contents or ActionButtonsEnabled; they match the
    ''' lists again after the next RefreshButtons.
    ''' </summary>
    Public Sub UnLockControls()
        Me.btnAddAll.Enabled = True
        Me.btnDown.Enabled = True
        Me.btnRemove.Enabled = True
        Me.btnRemoveAll.Enabled = True
        Me.btnUp.Enabled = True
        Me.btnAdd.Enabled = True
        _eventLock = False
    End Sub

    ''' <summary>
    ''' Example: an item removed and then added again first goes into _ItemsRemoved, then is taken
    ''' out of it instead of entering _ItemsAdded, so neither list holds it. Contains and Remove use
    ''' the items' Equals and Remove drops only the first match.
    ''' </summary>
    Private Sub ManageArrayLists(ByVal obj As Object, ByVal action As Actions)

        Select Case action

            Case Actions.Added

                If _ItemsRemoved.Contains(obj) Then
                    _ItemsRemoved.Remove(obj)
                Else
                    _ItemsAdded.Add(obj)
                End If

            Case Actions.Removed

                If _ItemsAdded.Contains(obj) Then
                    _ItemsAdded.Remove(obj)
                Else
                    _ItemsRemoved.Add(obj)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Starts a new round of change tracking from the current lists; the lists must exist, so Load
    ''' must have run.
    ''' </summary>
    Public Sub ItemListsReset()
        _ItemsAdded.Clear()
        _ItemsRemoved.Clear()
        _ItemsPossiblyReordered.Clear()
    End Sub
    Public ReadOnly Property ItemsAdded As ArrayList
        Get
            Return _ItemsAdded
        End Get
    End Property

    Public ReadOnly Property ItemsRemoved As ArrayList
        Get
            Return _ItemsRemoved
        End Get
    End Property
    Public ReadOnly Property ItemsPossiblyReordered As ArrayList
        Get
            'Only items added and removed are reliable, the only other item that needs to be retrieved is the
            'member variable in the selected list which have thier index possibly changed but can never change
            'in content they would have been added or removed. (But we prefer them at the start of the list!)

            _ItemsPossiblyReordered.Clear()
            ' Refills the same ArrayList on each read, so a reference kept from an earlier read
            ' changes as well.
            For i As Integer = 0 To lstSelected.Items.Count - 1
                _ItemsPossiblyReordered.Add(lstSelected.Items(i))
            Next

            ' Example: the selected list holds A, B, C and B was added since the reset, so the
            ' result is A, C.
            For i As Integer = 0 To _ItemsAdded.Count - 1
                If _ItemsPossiblyReordered.Contains(_ItemsAdded(i)) Then
                    _ItemsPossiblyReordered.Remove(_ItemsAdded(i))
                End If
            Next

            Return _ItemsPossiblyReordered

        End Get
    End Property

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click

        ' Removing an item from lstAvailable also drops it from SelectedItems, so the loop runs
        ' backwards to keep index i valid. Each item goes in at the same index, the old end of the
        ' list: with A then B selected and three items already present, B goes to 3, then A to 3,
        ' leaving A, B in order.
        If Me.lstAvailable.SelectedItems.Count > 0 And Not _eventLock Then
            Dim idx As Int32 = Me.lstSelected.Items.Count
            idx = Max(idx, 0)
            For i As Int32 = Me.lstAvailable.SelectedItems.Count - 1 To 0 Step -1
                ManageArrayLists(Me.lstAvailable.SelectedItems(i), Actions.Added)
                Me.lstSelected.Items.Insert(idx, Me.lstAvailable.SelectedItems(i))
                Me.lstAvailable.Items.Remove(Me.lstAvailable.SelectedItems(i))
            Next
        End If
        RefreshButtons()

    End Sub

    Private Sub btnAddAll_Click(sender As Object, e As EventArgs) Handles btnAddAll.Click

        ' Appends in list order, tracking each item, then empties the source in one step; it does
        ' not read _eventLock.
        For i As Integer = 0 To Me.lstAvailable.Items.Count - 1
            ManageArrayLists(Me.lstAvailable.Items(i), Actions.Added)
            Me.lstSelected.Items.Add(Me.lstAvailable.Items(i))
        Next
        Me.lstAvailable.Items.Clear()
        RefreshButtons()

    End Sub

    Private Sub btnRemove_Click(sender As Object, e As EventArgs) Handles btnRemove.Click

        If Me.lstSelected.SelectedItems.Count > 0 And Not _eventLock Then
            ' Mirrors btnAdd_Click: items go to the end of the available list in their original
            ' order and are tracked as removed.
            Dim idx As Int32 = Me.lstAvailable.Items.Count
            idx = Max(idx, 0)
            For i As Int32 = Me.lstSelected.SelectedItems.Count - 1 To 0 Step -1
                ManageArrayLists(Me.lstSelected.SelectedItems(i), Actions.Removed)
                Me.lstAvailable.Items.Insert(idx, Me.lstSelected.SelectedItems(i))
                Me.lstSelected.Items.Remove(Me.lstSelected.SelectedItems(i))
            Next
        End If
        RefreshButtons()

    End Sub

    Private Sub btnRemoveAll_Click(sender As Object, e As EventArgs) Handles btnRemoveAll.Click

        For i As Integer = 0 To Me.lstSelected.Items.Count - 1
            ManageArrayLists(Me.lstSelected.Items(i), Actions.Removed)
            Me.lstAvailable.Items.Add(Me.lstSelected.Items(i))
        Next
        Me.lstSelected.Items.Clear()
        RefreshButtons()

    End Sub

    Private Sub btnUp_Click(sender As Object, e As EventArgs) Handles btnUp.Click

        Dim stk As New Stack
        If Me.lstSelected.SelectedItems.Count > 0 Then
            ' Nothing moves while the top item is selected, which keeps index - 1 from going below
            ' zero.
            If Not Me.lstSelected.SelectedItems.Contains(Me.lstSelected.Items(0)) Then
                For i As Int32 = 0 To Me.lstSelected.SelectedItems.Count - 1
                    ' Removing an item drops it from the selection and inserting does not reselect
                    ' it, so SelectedItems(0) is the next item still selected, from the top down.
                    ' Example: A, B, C, D with B and D selected becomes B, A, D, C.
                    Dim index As Integer = Me.lstSelected.Items.IndexOf(Me.lstSelected.SelectedItems(0))
                    Dim obj As Object = Me.lstSelected.Items.Item(index)
                    Me.lstSelected.Items.RemoveAt(index)
                    Me.lstSelected.Items.Insert(index - 1, obj)
                    stk.Push(obj)
                Next
            End If
        End If
        ' Reselects the moved items, whose selection the removals cleared.
        Do While stk.Count > 0
            Dim obj As Object = stk.Pop
            Me.lstSelected.SelectedItems.Add(obj)
        Loop

    End Sub

    Private Sub btnDown_Click(sender As Object, e As EventArgs) Handles btnDown.Click

        Dim stk As New Stack
        If Me.lstSelected.SelectedItems.Count > 0 Then
            ' Nothing moves while the bottom item is selected, which keeps index + 1 inside the
            ' list.
            If Not Me.lstSelected.SelectedItems.Contains(Me.lstSelected.Items(Me.lstSelected.Items.Count - 1)) Then
                ' Works from the lowest selected item upward so a moved item never jumps over
                ' another selected one. Example: A, B, C, D, E with B and D selected: D goes to
                ' index 4, then B to index 2, giving A, C, B, E, D.
                For i As Int32 = Me.lstSelected.SelectedItems.Count - 1 To 0 Step -1
                    Dim index As Integer = Me.lstSelected.Items.IndexOf(Me.lstSelected.SelectedItems(i))
                    Dim obj As Object = Me.lstSelected.Items.Item(index)
                    Me.lstSelected.Items.RemoveAt(index)
                    Me.lstSelected.Items.Insert(index + 1, obj)
                    stk.Push(obj)
                Next
            End If
        End If
        Do While stk.Count > 0
            Dim obj As Object = stk.Pop
            Me.lstSelected.SelectedItems.Add(obj)
        Loop

    End Sub

    Private Sub AvailableSelected_Layout(sender As Object, e As LayoutEventArgs) Handles Me.Layout

        ' Gap in pixels between the lists, the button panels and the labels.
        Dim spacing As Int32 = 6

        If Me.ShowLabels Then

            Me.lblAvailable.Location = New Drawing.Point(0, 0)
            Me.lstAvailable.Location = New Drawing.Point(0, Me.lblAvailable.Bottom + spacing)
            ' The two lists share what is left after both panels and three gaps. Example: width
            ' 400, panels 40 each: (400 - 98) \ 2 = 151, so the parts sit at 0, 157, 203 and 360
            ' and end at 400.
            Me.lstAvailable.Size = New Drawing.Size((Me.Width - (Me.pnlCenterButtons.Width + Me.pnlRightButtons.Width + (3 * spacing))) \ 2, Me.ClientSize.Height - Me.lstAvailable.Top)
            Me.pnlCenterButtons.Location = New Drawing.Point(Me.lstAvailable.Right + spacing, Me.lstAvailable.Top)
            Me.pnlCenterButtons.Height = Me.lstAvailable.Height
            Me.lblSelected.Location = New Drawing.Point(Me.pnlCenterButtons.Right + spacing, 0)
            Me.lstSelected.Location = New Drawing.Point(Me.lblSelected.Left, Me.lblSelected.Bottom + spacing)
            Me.lstSelected.Size = Me.lstAvailable.Size
            Me.pnlRightButtons.Location = New Drawing.Point(Me.lstSelected.Right + spacing, Me.lstSelected.Top)
            Me.pnlRightButtons.Height = Me.lstSelected.Height

        Else

            ' Without labels the lists start at the top edge, so they take the full client height.
            Me.lstAvailable.Location = New Drawing.Point(0, 0)
            Me.lstAvailable.Size = New Drawing.Size((Me.Width - (Me.pnlCenterButtons.Width + Me.pnlRightButtons.Width + (3 * spacing))) \ 2, Me.ClientSize.Height - Me.lstAvailable.Top)
            Me.pnlCenterButtons.Location = New Drawing.Point(Me.lstAvailable.Right + spacing, Me.lstAvailable.Top)
            Me.pnlCenterButtons.Height = Me.lstAvailable.Height
            Me.lstSelected.Location = New Drawing.Point(Me.pnlCenterButtons.Right + spacing, 0)
            Me.lstSelected.Size = Me.lstAvailable.Size
            Me.pnlRightButtons.Location = New Drawing.Point(Me.lstSelected.Right + spacing, Me.lstSelected.Top)
            Me.pnlRightButtons.Height = Me.lstSelected.Height

        End If

    End Sub

    Private Sub AvailableSelected_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.btnUp.Image = Me.UpBitmap
        Me.btnDown.Image = Me.DownBitmap
        ' The tracking lists start here; until Load runs they are Nothing and any move or item
        ' member would fail on them.
        _ItemsAdded = New ArrayList
        _ItemsRemoved = New ArrayList
        _ItemsPossiblyReordered = New ArrayList

    End Sub

    Private Sub lstAvailable_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstAvailable.SelectedIndexChanged

        RefreshButtons()

    End Sub

    Private Sub lstSelected_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstSelected.SelectedIndexChanged

        RefreshButtons()

    End Sub

    Public Sub RefreshButtons()

        If Not _eventLock Then

            ' Add buttons need items in the available list and a mode of Both or AddButtonsOnly;
            ' remove buttons below follow the same rule for the selected list.
            Me.btnAdd.Enabled = Me.lstAvailable.SelectedItems.Count > 0 And (Me.ActionButtonsEnabled = ButtonsEnabled.AddButtonsOnly Or Me.ActionButtonsEnabled = ButtonsEnabled.Both)
            Me.btnAddAll.Enabled = Me.lstAvailable.Items.Count > 0 And (Me.ActionButtonsEnabled = ButtonsEnabled.AddButtonsOnly Or Me.ActionButtonsEnabled = ButtonsEnabled.Both)
            Me.btnRemove.Enabled = Me.lstSelected.SelectedItems.Count > 0 And (Me.ActionButtonsEnabled = ButtonsEnabled.RemoveButtonsOnly Or Me.ActionButtonsEnabled = ButtonsEnabled.Both)
            Me.btnRemoveAll.Enabled = Me.lstSelected.Items.Count > 0 And (Me.ActionButtonsEnabled = ButtonsEnabled.RemoveButtonsOnly Or Me.ActionButtonsEnabled = ButtonsEnabled.Both)
            ' AndAlso keeps Items(0) from being read when nothing is selected; with a selection
            ' the list cannot be empty.
            Me.btnUp.Enabled = Me.lstSelected.SelectedItems.Count > 0 AndAlso Not Me.lstSelected.SelectedItems.Contains(Me.lstSelected.Items(0))
            Me.btnDown.Enabled = Me.lstSelected.SelectedItems.Count > 0 AndAlso Not Me.lstSelected.SelectedItems.Contains(Me.lstSelected.Items(Me.lstSelected.Items.Count - 1))

        End If

    End Sub

End Class
