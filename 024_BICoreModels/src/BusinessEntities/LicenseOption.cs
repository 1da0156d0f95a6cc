/*
 * Implements ILicenseOption as an integer code with a string value.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class LicenseOption : ILicenseOption
    {
        public int Code { get; set; }
        public string Value { get; set; }
    }
}
