/*
 * Identifies a landing page element by its id, type and parent id.
 */
using System;

namespace BICoreModels.ViewModels
{
    public class LandingPageViewModel
    {
        public string Id { get; set; }

        public string Type { get; set; }

        public string ParentId { get; set; }
    }
}
