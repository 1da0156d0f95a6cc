/*
 * Attaches an image file to a report: each constructor with arguments passes the image data to the
 * ImageFile base and then records the owning report id.
 */
using BICoreModels.BusinessEntities;
using BICoreModels.Interfaces;
using Insight.Database;

namespace ORMModels.DomainModels
{
    public class ReportImage : ImageFile
    {
        private string _reportId = string.Empty;

        public ReportImage()
        {
            // Empty constructor with no implementation.
        }
        public ReportImage(string reportId, string name) : base(name)
        { 
            ReportId = reportId;
        }

        public ReportImage(string reportId, string name, byte[] content, int size, string type, string path) :
            base(name, content, size, type, path)
        {
            ReportId = reportId;
        }

        /// <summary>
        /// Reads every member from image, so image must not be null; the values are passed on as
        /// given.
        /// </summary>
        public ReportImage(IImageFile image, string reportId) :
             base(image.Name, image.Content, image.Size, image.Type, image.Path)
        {
            ReportId = reportId;
        }

        /// <summary>
        /// Marked as the parent link that ties the image to its report for Insight.Database
        /// mapping.
        /// </summary>
        [ParentRecordId]
        public string ReportId
        {
            get => _reportId; set => _reportId = value;
        }
    }
}
