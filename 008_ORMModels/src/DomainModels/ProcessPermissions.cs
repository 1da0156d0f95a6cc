/*
 * Lists the permissions a process role can grant, from NONE through the filter rights;
 * ProcessRole.ChangePermissions looks them up by name.
 */
namespace ORMModels.DomainModels
{
    public enum ProcessPermissions
    {
        /// <summary>
        /// NONE is fixed at 0 and each later member takes the previous value plus one, so
        /// DESIGN_PROCESS is 1. Inserting or reordering members shifts the numbers of every member
        /// after it.
        /// </summary>
        NONE = 0,
        DESIGN_PROCESS,
        MANAGE_SELECTION_PAGES,
        TRANSLATE_PROCESS,
        MANAGE_INFO_PAGES,
        VIEW_INFO_PAGES,
        CREATE_PROCESS_DOC,
        VIEW_PROCESS_DOC,
        RENAME_PROCESS,
        DELETE_PROCESS,
        COPY_PROCESS,
        OVERWRITE_PROCESS,
        MANAGE_STORED_PROCEDURE,
        MANAGE_PROCESS_PARAMETERS,
        RENAME_VIEW,
        PUBLISH_FOR_VIEW,
        EDIT_OWNER_VIEW,
        LOCK_UNLOCK_VIEW,
        EDIT_PROMPT_SELECTION_PAGE_ON_OPEN,
        OPEN_VIEW,
        SAVE_VIEW,
        CREATE_VIEW,
        SAVE_AS_VIEW,
        DELETE_VIEW,
        SUBSCRIBE_VIEW,
        SUBSCRIBE_OTHER_EMAILS,
        EDIT_COMMENT_VIEW,
        EXPORT_VIEW,
        PRINT_VIEW,
        USE_DATA_ENTRY,
        CREATE_CALCULATED_COLUMNS,
        EDIT_CALCULATED_COLUMNS,
        DELETE_CALCULATED_COLUMNS,
        CREATE_FILTER_ITEM,
        SAVE_FILTER_ITEM,
        RENAME_FILTER_ITEM,
        PUBLISH_FOR_FILTER_ITEM,
        EDIT_OWNER_FILTER_ITEM,
        LOCK_UNLOCK_FILTER_ITEM,
        APPLY_PREDEFINED_FILTERS,
        DELETE_FILTER_ITEM,
        LOCK_UNLOCK_FILTERS,
        USE_FILTERING_FUNCTIONS,
        EDIT_ADVANCED_FILTER,
        REMOVE_FILTER
    }
}
