/*
 * Describes a central point resource file by its file name, path kind and path.
 */
using BICoreModels.Interfaces;

namespace BICoreModels.BusinessEntities
{
    public class CentralPointResourceEntity : EntityBase, ICentralPointResource
    {
        public string Filename { get; set; }
        public PathType PathType { get; set; }
        public IBasicPath Path { get; set; }

        #region Base

        /// <summary>
        /// Filename and PathType are copied as values, while Path goes through its own Clone, so
        /// the copy gets its own path object.
        /// </summary>
        public override object Clone()
        {
            CentralPointResourceEntity o = new CentralPointResourceEntity();

            o.Filename = Filename;
            o.PathType = this.PathType;
            o.Path = this.Path.Clone() as IBasicPath;

            return o;
        }

        #endregion
    }
}
