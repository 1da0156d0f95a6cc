/*
 * NetSuite schema choices, SuiteQL and SuiteTalk, with matching Description attributes.
 */
using System.ComponentModel;

namespace Dratalia.DBProviders.Abstractions;
public enum CDataNetSuiteSchema
{
    [Description("SuiteQL")]
    SuiteQL,
    [Description("SuiteTalk")]
    SuiteTalk
}
