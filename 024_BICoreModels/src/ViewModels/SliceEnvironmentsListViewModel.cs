/*
 * Wraps a list of SliceEnvironmentsViewModel entries in a single object. The list is null until it
 * is assigned.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Security.Cryptography;
using System.Text.Json.Serialization;
using static System.Net.Mime.MediaTypeNames;

namespace BICoreModels.ViewModels
{
    public class SliceEnvironmentsListViewModel
    {
        public List<SliceEnvironmentsViewModel> Models { get; set; }
    }

}
