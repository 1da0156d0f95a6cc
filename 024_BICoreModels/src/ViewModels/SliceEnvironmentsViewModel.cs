/*
 * Pairs a slice with an environment and carries a description, a selection flag, a record count
 * and a run status.
 */
using System.ComponentModel.DataAnnotations;
using System.Security.Cryptography;
using System.Text.Json.Serialization;
using static System.Net.Mime.MediaTypeNames;

namespace BICoreModels.ViewModels
{
    public class SliceEnvironmentsViewModel
    {
        public SliceEnvironmentsViewModel() { }

        /// <summary>
        /// The optional arguments default to unselected, zero records and NotRunning, the same
        /// values the property initializers give the parameterless constructor.
        /// </summary>
        public SliceEnvironmentsViewModel(string sliceID, string envID , string description, bool isSelected = false, int recordCount = 0, SliceEnvironmentStatus status = SliceEnvironmentStatus.NotRunning) 
        {
            SliceID = sliceID;
            EnvironmentID = envID;
            RecordCount = recordCount;
            Status = status;
            Description = description;
            IsSelected = isSelected;
        }
        public string SliceID { get; set; }

        public SliceEnvironmentStatus Status { get; set; } = SliceEnvironmentStatus.NotRunning;

        public int RecordCount { get; set; }

        /// <summary>
        /// Starts as an empty string, not null, under the parameterless constructor. The other
        /// constructor overwrites it with envID.
        /// </summary>
        public string EnvironmentID { get; set; } = string.Empty;

        public string Description { get; set; }

        public bool IsSelected { get; set; }

    }
}
