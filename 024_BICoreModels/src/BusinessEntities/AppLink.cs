/*
 * Copies an IAppLink's content and file type into a plain class; a null source throws
 * NullReferenceException.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities;

public class AppLink
{
    public string AppLinkContent { get; set; }
    public string AppLinkFileType { get; set; }
    public AppLink(IAppLink e)
    {
        this.AppLinkContent = e.AppLinkContent;
        this.AppLinkFileType = e.AppLinkFileType;
    }
}
