/*
 * Result types for SharePoint calculated columns; DEFAULT is the zero value.
 */
namespace Dratalia.DBProviders.Abstractions;
public enum CDataSharePointCalculatedDataType
{
    DEFAULT,
    STRING,
    BOOLEAN,
    DATE,
    DATETIME,
    DOUBLE,
    INT
}
