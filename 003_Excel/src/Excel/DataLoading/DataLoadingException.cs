/*
 * Exception pairing a short Excel-style error text, ExcelMessage, with the detailed exception
 * message.
 */
using System;

namespace Excel.DataLoading;

public class DataLoadingException : Exception
{
    public string ExcelMessage { get; }

    public DataLoadingException(string excelMessage, string exceptionMessage) : base(exceptionMessage)
    {
        ExcelMessage = excelMessage;
    }
}
