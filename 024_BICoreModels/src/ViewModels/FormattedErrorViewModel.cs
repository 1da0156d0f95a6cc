/*
 * An error message and its exception text, both kept as strings.
 */
using System;
using Newtonsoft.Json;

namespace BICoreModels.ViewModels
{
    public class FormattedErrorViewModel
    {
        public FormattedErrorViewModel()
        {
        }

        public string Message { get; set; }
        public string Exception { get; set; }
    }
}
