/*
 * Display model for a connection brand: its type, brand, group, description texts, image URL and a
 * coming-soon flag.
 */
using System;

namespace Dratalia.DBProviders.Abstractions;

public class ConnectionBrandModel
{
    public string Description { get; set; }
    public ProviderConnectionType Type { get; set; }
    public ConnectionBrand ConnectionBrand { get; set; }
    public ConnectionBrandGroupType ProviderGroup { get; set; }
    public string ImageURL { get; set; }
    public string DetailedDescription { get; set; }
    public bool IsComingSoon { get; set; } 
}
