''' <summary>
''' A dialog that lets the user choose how a list is written into cells: one comma-delimited cell,
''' or a horizontal or vertical run that either replaces or shifts existing cells. It also sets the
''' sort order and whether duplicates are dropped. The constructor turns the caller's current
''' settings into checked controls. The caller shows the dialog and, after OK, reads the three
''' read-only properties, which are worked out from the control state each time they are read. On
''' load, every caption is replaced with a string from the shared resource manager, and checking the
''' single-cell option disables the orientation group.
''' </summary>
Public Class ListAdvancedSettings

    ''' <summary>
    ''' The sign gives the direction and zero means unsorted.
    ''' </summary>
    Public Enum ListSettingOrderingEnum
        Descending = -1
        NoOrder = 0
        Ascending = 1
    End Enum

    Public Enum ListSettingOrientationAndInsertMethodEnum
        ''' <summary>
        ''' The constructor maps NotSet, and any other unlisted value, to the single-cell option.
        ''' </summary>
        NotSet = -1
        SingleCellCommaDelimited = 0
        HorizontalReplacement = 1
        HorizontalShift = 2
        VerticalReplacement = 3
        VerticalShift = 4
    End Enum
    ''' <summary>
    ''' The insertion-method group is checked first, and orientation is read only for replace or
    ''' shift; for example, Shift plus Vertical yields VerticalShift (4). If no branch assigns a
    ''' value, the return variable keeps its default of 0, so the property yields
    ''' SingleCellCommaDelimited, never NotSet.
    ''' </summary>
    ReadOnly Property ListSettingOrientationAndInsertMethod As ListSettingOrientationAndInsertMethodEnum
        Get
            If rdoSingleCell.Checked Then
                ListSettingOrientationAndInsertMethod = ListSettingOrientationAndInsertMethodEnum.SingleCellCommaDelimited
            ElseIf rdoReplace.Checked Then
                If rdoHorizontalList.Checked Then
                    ListSettingOrientationAndInsertMethod = ListSettingOrientationAndInsertMethodEnum.HorizontalReplacement
                ElseIf rdoVerticalList.Checked Then
                    ListSettingOrientationAndInsertMethod = ListSettingOrientationAndInsertMethodEnum.VerticalReplacement
                End If
            ElseIf rdoShift.Checked Then
                If rdoHorizontalList.Checked Then
                    ListSettingOrientationAndInsertMethod = ListSettingOrientationAndInsertMethodEnum.HorizontalShift
                ElseIf rdoVerticalList.Checked Then
                    ListSettingOrientationAndInsertMethod = ListSettingOrientationAndInsertMethodEnum.VerticalShift
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' With no ordering radio checked, the default 0 makes this NoOrder.
    ''' </summary>
    ReadOnly Property ListSettingOrdering As ListSettingOrderingEnum
        Get
            If rdoNoOrder.Checked Then
                ListSettingOrdering = ListSettingOrderingEnum.NoOrder
            ElseIf rdoAscending.Checked Then
                ListSettingOrdering = ListSettingOrderingEnum.Ascending
            ElseIf rdoDescending.Checked Then
                ListSettingOrdering = ListSettingOrderingEnum.Descending
            End If
        End Get
    End Property

    ReadOnly Property ListSettingDistinct As Boolean
        Get
            ListSettingDistinct = chkDistinct.Checked
        End Get
    End Property

    ''' <summary>
    ''' Setting DialogResult on a form shown with ShowDialog closes it and hands this value back to
    ''' the caller.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Captions are set here, after InitializeComponent, so they override the designer text.
    ''' </summary>
    Private Sub ListAdvancedSettings_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        TranslateForm()
    End Sub
    Private Sub TranslateForm()
        Me.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_LIST_SETTINGS")

        grpListType.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_LIST_ORIENTATION")
        rdoHorizontalList.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_HORIZONTAL")
        rdoVerticalList.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_VERTICAL")
        grpInsertMethod.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_LIST_INSERTION_METHOD")
        rdoSingleCell.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_SINGLE_COMMA_DELIMITED_CELL")
        rdoReplace.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_REPLACE_EXISTING_CELLS")
        rdoShift.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_SHIFT_EXISTING_CELLS")
        grpOrdering.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_LIST_ORDERING")
        rdoNoOrder.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_COMBO_NONE")
        rdoAscending.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_COMBO_ASCENDING")
        rdoDescending.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_COMBO_DESCENDING")
        chkDistinct.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_EXCLUDE_DUPLICATES")
        btnOK.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_OK")
        btnCancel.Text = Dratalia.SharedResources.SharedResourceManager.GetString("STR_CANCEL")
    End Sub
    ''' <summary>
    ''' InitializeComponent must run first so the controls exist. Checking a radio button clears the
    ''' other buttons in its container, so each group ends with one choice. The single-cell case
    ''' leaves the orientation buttons at their designer state.
    ''' </summary>
    Public Sub New(ByVal orientationAndInsertMethodSetting As ListSettingOrientationAndInsertMethodEnum, ByVal orderingSetting As ListSettingOrderingEnum, ByVal distinctSetting As Boolean)
        InitializeComponent()
        Select Case orientationAndInsertMethodSetting
            Case ListSettingOrientationAndInsertMethodEnum.SingleCellCommaDelimited
                rdoSingleCell.Checked = True
                Exit Select
            Case ListSettingOrientationAndInsertMethodEnum.HorizontalReplacement
                rdoHorizontalList.Checked = True
                rdoReplace.Checked = True
                Exit Select
            Case ListSettingOrientationAndInsertMethodEnum.HorizontalShift
                rdoHorizontalList.Checked = True
                rdoShift.Checked = True
                Exit Select
            Case ListSettingOrientationAndInsertMethodEnum.VerticalReplacement
                rdoVerticalList.Checked = True
                rdoReplace.Checked = True
                Exit Select
            Case ListSettingOrientationAndInsertMethodEnum.VerticalShift
                rdoVerticalList.Checked = True
                rdoShift.Checked = True
                Exit Select
            ' Covers NotSet and any out-of-range value.
            Case Else
                rdoSingleCell.Checked = True
        End Select
        ' Any value other than -1 or 1, including 0, selects NoOrder.
        Select Case orderingSetting
            Case ListSettingOrderingEnum.Descending
                rdoDescending.Checked = True
            Case ListSettingOrderingEnum.Ascending
                rdoAscending.Checked = True
            Case Else
                rdoNoOrder.Checked = True
        End Select
        chkDistinct.Checked = distinctSetting
    End Sub

    ''' <summary>
    ''' This also runs when the constructor sets the Checked property, so the group starts out
    ''' correctly enabled or disabled. A disabled orientation group keeps its checked button, and
    ''' ListSettingOrientationAndInsertMethod ignores that button for the single-cell case.
    ''' </summary>
    Private Sub rdoSingleCell_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSingleCell.CheckedChanged
        If rdoSingleCell.Checked Then
            grpListType.Enabled = False
        Else
            grpListType.Enabled = True
        End If
    End Sub
End Class
