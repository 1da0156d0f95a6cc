/*
 * Declares generic conversion of a string or an int into an enum type.
 */
namespace Dratalia.Interfaces
{
    public interface IEnumHelpers
    {
        IServiceManager ServiceManager { get; set; }

        TEnumType ConvertString2EnumValue<TEnumType>(string stringToConvert);

        TEnumType ConvertInt2EnumValue<TEnumType>(int intToConvert);
    }
}
