/*
 * Checks whether a password is listed in a compromised-password file embedded as a manifest
 * resource. It reads the file one line at a time and returns true on an exact ordinal match, and
 * throws if the resource is absent.
 */
using System;
using System.IO;
using System.Reflection;

namespace CalsaDex.Utils.Security
{
    public static class PasswordValidator
    {
        public static bool IsPasswordCompromised(string password)
        {
            using (Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream("Dratalia.Utils.Encryption.Passwords.compromised-passwords.txt"))
            {
                if (stream == null)
                {
                    throw new InvalidOperationException("Could not find the compromised passwords file.");
                }

                using (var reader = new StreamReader(stream))
                {
                    var comparer = StringComparer.Ordinal;
                    string line;
                    while ((line = reader.ReadLine()) != null)
                    {
                        int comparison = comparer.Compare(line, password);
                        if (comparison == 0)
                        {
                            return true;
                        }

                        // The loop stops once a line sorts after the password, so the resource
                        // must be sorted in ascending ordinal order; a line out of order could
                        // hide a match that follows it.
                        if (comparison > 0)
                        {
                            break;
                        }
                    }
                }
            }

            return false;
        }
    }
}
