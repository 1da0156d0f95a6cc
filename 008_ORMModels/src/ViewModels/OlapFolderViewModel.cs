/*
 * The abstract base for the dimension and measure folder view models. It holds the folder ID, cube
 * ID, description and IsNew flag. The CubeFolder constructor copies the first three and leaves
 * IsNew false, and the subclasses chain to it before adding their children.
 */
using ORMModels.DomainModels;

namespace ORMModels.ViewModels
{
    public abstract class OlapFolderViewModel
    {
        private string iD;
        private string? cubeID;
        private string? description;
        private bool isNew;

        public string ID
        {
            get { return iD; }
            set { iD = value; }
        }
        public string? CubeID
        {
            get { return cubeID; }
            set { cubeID = value; }
        }
        public string? Description
        {
            get { return description; }
            set { description = value; }
        }
        public bool IsNew
        {
            get { return isNew; }
            set { isNew = value; }
        }


        public OlapFolderViewModel() { }
        public OlapFolderViewModel(CubeFolder entity)
        {
            this.ID = entity.ID;
            this.CubeID = entity.CubeID;
            this.Description = entity.Description;
        }
    }
}
