/*
 * Lists SQL statement and keyword kinds, from data and definition commands to block, control-flow
 * and CASE keywords, with NONE first so it is the default.
 */
namespace BICoreModels
{
    public enum RequestType
    {
        NONE,
        SELECT,
        INSERT,
        UPDATE,
        DELETE,
        CREATE,
        LABEL,
        GRANT,
        EXEC,
        CALL,
        SET,
        DROP,
        EXECUTE,
        COMMENT,
        BEGIN,
        END,
        DECLARE,
        IF,
        ELSE,
        WHILE,
        WITH,
        INTO,
        CASE,
        WHEN,
        THEN,
        TRUNCATE
    }
}
