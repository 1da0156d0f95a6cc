/*
 * Renews a sign-in from a remember-me token, a path, a product code and an add-in version, which
 * is null unless set.
 */
using System;

namespace BICoreModels.ServiceModels
{
    public class KeepMeSignedInRequest
    {
        public KeepMeSignedInRequest() { }

        public string RememberMeToken { get; set; }

        public string CentralPointPath { get; set; }

        public string ProductCode { get; set; }

        public Version ExcelAddinVersion { get; set; }
    }
}
