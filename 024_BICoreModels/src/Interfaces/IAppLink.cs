namespace BICoreModels.Interfaces
{
    /// <summary>
    /// Descriptor that carries what is needed to reopen a resource.
    /// </summary>
    public interface IAppLink
    {
        // Unique identifier of the AppLink
        string ID { get; set; }

        // Description of the AppLink
        string Description { get; set; }

        // File type of the AppLink (df-Report, df-ReportLink, cf-CommandCenter, p(Process)
        string AppLinkFileType { get; set; }

        // Content of the AppLink, all the necessary identifiers to open the resource
        string AppLinkContent { get; set; }

        // Indicates if the AppLink is a legacy or current version
        AppLinkType Type { get; set; }

        // Indicates the version of the AppLink
        AppLinkVersion Version { get; set; }
    }
}
