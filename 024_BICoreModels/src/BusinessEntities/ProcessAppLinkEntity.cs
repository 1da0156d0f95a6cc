/*
 * Ties a process to an app link by id, with a link type defaulting to FILEOPEN and empty
 * link-field and file-id strings.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class ProcessAppLinkEntity : IProcessAppLink
    {

        public AppLinkType AppLinkType { get; set; } = AppLinkType.FILEOPEN;

        public string LinkFields { get; set; } = string.Empty;//token_name->$[DIM_CURN]$

        public string AppLinkFileId { get; set; } = string.Empty;
        public ProcessAppLinkEntity()
        {
        }
        public string AppLinkId { get; set; }
    }
}
