/*
 * Carries one app link's id, description, file type, content and parameter-set name; every string
 * starts empty rather than null, and Type and Version default to FILEOPEN and APPLINK6.
 */
using System;
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class AppLinkEntity : IAppLink
    {
        public string ID { get; set; } = string.Empty;

        public string Description { get; set; } = string.Empty;

        public string AppLinkFileType { get; set; } = string.Empty;

        public string AppLinkContent { get; set; } = string.Empty;

        public AppLinkType Type { get; set; } = AppLinkType.FILEOPEN;

        public AppLinkVersion Version { get; set; } = AppLinkVersion.APPLINK6;

        public string AppLinkParametersName { get; set; } = string.Empty;
    }
}
