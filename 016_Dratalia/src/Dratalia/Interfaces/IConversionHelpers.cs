/*
 * Declares string conversions to int, DateTime, double, bool and DrataliaDataTypes, each paired
 * with a default value of the target type. It also declares a byte-array conversion, a
 * data-reader-to-DataTable copy and an XML-to-string transform.
 */
using System;
using System.Data;
using BICoreModels;

namespace Dratalia.Interfaces
{
    public interface IConversionHelpers
    {
        int ConvertFromString(string stringToConvert, int defaultValue);

        DateTime ConvertFromString(string stringToConvert, DateTime defaultValue);

        double ConvertFromString(string stringToConvert, double defaultValue);

        bool ConvertFromString(string stringToConvert, bool defaultValue);

        byte[] ConvertFromString(string stringToConvert);

        DrataliaDataTypes ConvertFromString(string stringToConvert, DrataliaDataTypes defaultValue);

        DataTable ConvertDataReaderToDataTable(IDataReader dr, string dataTableName);

        /// <summary>
        /// The ref parameter lets an implementation replace the caller's string variable directly
        /// instead of returning a new value.
        /// </summary>
        void XmlToString(ref string data);
    }
}
