namespace BICoreModels
{
    /// <summary>
    /// The kinds of view a command center shows.
    /// </summary>
    public enum CommandCenterTypeView
    {
        None,
        Worksheet,
        WorksheetFilter,
        Chart,
        Multidimensional,
        TreeMap,
        BubbleHierarchyChart,
        DeveloperView
    }
}
