/*
 * Holds an image file's bytes with its name, size, type and path. The full constructor chains to
 * the name-only one to set Name. Size is stored as given and is not derived from Content. Content
 * stays null until set, and the string properties default to empty.
 */
using BICoreModels.Interfaces;

using System;
using System.IO;

namespace BICoreModels.BusinessEntities
{
    public class ImageFile: IImageFile
    {
        #region Construction

        public ImageFile()
        {
        }

        public ImageFile(string name)
        {
            this.Name = name;
        }

        public ImageFile(string name, byte[] content, long size, string type, string path) :
            this(name)
        {
            this.Content = content;
            this.Size = size;
            this.Type = type;
            this.Path = path;
        }

        #endregion

        #region Properties

        public byte[] Content { get; set; }


        public string Name { get; set; } = string.Empty;

        public long Size { get; set; }

        public string Type { get; set; } = string.Empty;

        public string Path { get; set; } = string.Empty;

        #endregion

    }

}
