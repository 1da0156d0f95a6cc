/*
 * Holds a list of generated document view models. By default it starts as an empty list.
 */
using System.Collections.Generic;

namespace BICoreModels.ViewModels
{
    public class GenerateDocumentsViewModel
    {
        public List<GenerateDocumentViewModel> Documents { get; set; } = new List<GenerateDocumentViewModel>();

        public GenerateDocumentsViewModel() { }

        /// <summary>
        /// Keeps the caller's list itself; passing null replaces the empty default with null.
        /// </summary>
        public GenerateDocumentsViewModel(List<GenerateDocumentViewModel> documents)
        {
            Documents = documents;
        }
    }
}
