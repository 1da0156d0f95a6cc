/*
 * SharePoint editions, online or on-premise, with Description display text.
 */
using System.ComponentModel;

namespace Dratalia.DBProviders.Abstractions;
public enum CDataSharePointEdition
{
    [Description("SharePoint Online")]
    Online,
    [Description("SharePoint OnPremise")]
    OnPremise
}
