/*
 * Loads WPF bitmap images and builds file paths relative to the folder of the assembly that
 * contains this class; it is exported as a shared MEF part.
 */
using System;
using System.ComponentModel.Composition;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using System.Windows.Media.Imaging;

namespace Wix.Common.UI
{
    [Export(typeof(IImageLoader))]
    [PartCreationPolicy(CreationPolicy.Shared)]
    public class ImageLoader : IImageLoader
    {
        public BitmapImage LoadImage(string path)
        {
            return new BitmapImage(new Uri(Path.Combine(GetExecutingDirectory(), path)));
        }

        public string GetGifFullPath(string path)
        {
            return Path.Combine(GetExecutingDirectory(), path);
        }

        public List<BitmapImage> LoadImages(string path)
        {
            List<BitmapImage> images = [];

            DirectoryInfo folder = new(Path.Combine(GetExecutingDirectory(), path));

            // Loads only top-level files whose extension is .png in any letter case, in the order
            // GetFiles returns them; a missing folder makes GetFiles throw.
            foreach (FileInfo file in folder.GetFiles())
            {
                if (file.Extension.ToLower() == ".png")
                    images.Add(new BitmapImage(new Uri(file.FullName)));
            }

            return images;
        }

        private string GetExecutingDirectory()
        {
            var location = Assembly.GetExecutingAssembly().Location;

            return Directory.GetParent(location).FullName;
        }
    }
}
