/*
 * Odoo editions, online or on-premise, with Description display text.
 */
using System.ComponentModel;

namespace Dratalia.DBProviders.Abstractions;
public enum CDataOdooEdition
{
    [Description("Odoo Online")]
    OdooOnline,
    [Description("Odoo OnPremise")]
    OdooOnPremise
}
