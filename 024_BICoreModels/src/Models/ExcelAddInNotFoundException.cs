/*
 * Plain exception with an empty constructor and a message constructor, but none taking an inner
 * exception.
 */
using System;

namespace BICoreModels.Models
{
    public class ExcelAddInNotFoundException : Exception
    {
        public ExcelAddInNotFoundException()
        {
        }

        public ExcelAddInNotFoundException(string message) : base(message)
        {
        }
    }
}
