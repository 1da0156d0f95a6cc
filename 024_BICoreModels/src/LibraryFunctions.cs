/*
 * Converts strings to bytes with ASCII encoding, so characters outside ASCII become question
 * marks.
 */
using System.Text;

namespace BICoreModels
{
    public class LibraryFunctions
    {
        public class ConversionFunctions
        {
            public static byte[] StringToByteArray(string stringToConvert)
            {
                return (new ASCIIEncoding()).GetBytes(stringToConvert);
            }
        }
    }
}
