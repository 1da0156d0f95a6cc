/*
 * Loads a single bitmap or a list of bitmaps from a path, and resolves a full GIF path.
 */
using System.Collections.Generic;
using System.Windows.Media.Imaging;

namespace Wix.Common.UI
{
    public interface IImageLoader
    {
        BitmapImage LoadImage(string path);

        string GetGifFullPath(string path);

        List<BitmapImage> LoadImages(string path);
    }
}
