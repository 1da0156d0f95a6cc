/*
 * Extends the bare path with a base directory that Init stores; Name passes straight through to
 * the base property, and Clone copies both BaseDirectory and Name.
 */
namespace BICoreModels.BusinessEntities
{
    public class RelativePathEntity : AbsolutePathEntity
    {


        public override void Init(string baseDirectory)
        {
            BaseDirectory = baseDirectory;
        }

        public string BaseDirectory { get; set; }

        public override string Name
        {
            get
            {
                return base.Name;
            }

            set
            {
                base.Name = value;

            }
        }

        /// <summary>
        /// Overridden so a clone keeps BaseDirectory, which the base Clone would drop.
        /// </summary>
        public override object Clone()
        {
            return new RelativePathEntity
            {
                BaseDirectory = this.BaseDirectory,
                Name = this.Name
            };
        }
    }
}
