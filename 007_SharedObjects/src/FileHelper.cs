/*
 * Merges files of one JSON value per line into a JSON array, takes a page counted back from the
 * last line, and returns it as JSON text in a rewound MemoryStream the caller must dispose; the
 * list overload first joins several files in order. Two more methods empty a directory tree while
 * keeping its root, or create it.
 */
using Newtonsoft.Json.Linq;
using System;
using System.IO;
using System.Linq;
using System.Collections.Generic;
using System.Text;

namespace Shared.Objects
{
    public static class FileHelper
    {
        public static MemoryStream GetPartialJsonArrayFile(string path, int offset, int limit)
        {
            var jarray = "";
            using (FileStream fs = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            using (StreamReader sr = new StreamReader(fs))
            {
                // Newlines become commas, so "{a}\n{b}\n" gives "[{a},{b},]"; the next line
                // removes that last comma at Length - 2, so the content must end with a newline.
                jarray = "[" + sr.ReadToEnd().Replace("\n", ",") + "]";
                jarray = jarray.Remove(jarray.Length - 2, 1);
            }

            var jarraryFile = JArray.Parse(jarray);

            var partialFile = new JArray();
            // A limit of 0 takes every entry from the offset back to the first.
            if (limit == 0) limit = jarraryFile.Count;
            // Walks backwards, last line first: with 10 entries, offset 2 and limit 3, i is 7, 6,
            // 5.
            for (int i = jarraryFile.Count - offset - 1; i > jarraryFile.Count - offset - limit - 1; i--)
            {
                try
                {
                    partialFile.Add(jarraryFile.Children().ElementAt(i));
                }
                catch (ArgumentOutOfRangeException)
                {
                    // ElementAt throws once i goes below 0, so the page just ends early.
                    break;
                }
            }

            var memStream = new MemoryStream();

            // leaveOpen keeps memStream open after the writer is disposed.
            using (var sw = new StreamWriter(memStream, Encoding.UTF8, 1024, leaveOpen: true))
            {
                sw.Write(partialFile.ToString());
                sw.Flush();
            }
            memStream.Position = 0;

            return memStream;
        }

        public static MemoryStream GetPartialJsonArrayFile(List<string> paths, int offset, int limit)
        {
            if (paths == null) throw new ArgumentNullException("paths");

            var jarray = "[";
            foreach (var path in paths)
            {
                using (FileStream fs = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                using (StreamReader sr = new StreamReader(fs))
                {
                    jarray = jarray + sr.ReadToEnd().Replace("\n", ",") + string.Empty;
                }
            }
            // Drops the comma left by the last file's final newline.
            jarray = jarray.Remove(jarray.Length - 1, 1);
            jarray += "]";

            var jarraryFile = JArray.Parse(jarray);

            var partialFile = new JArray();
            if (limit == 0) limit = jarraryFile.Count;
            for (int i = jarraryFile.Count - offset - 1; i > jarraryFile.Count - offset - limit - 1; i--)
            {
                try
                {
                    partialFile.Add(jarraryFile.Children().ElementAt(i));
                }
                catch (ArgumentOutOfRangeException)
                {
                    break;
                }
            }

            var memStream = new MemoryStream();

            using (var sw = new StreamWriter(memStream, Encoding.UTF8, 1024, leaveOpen: true))
            {
                sw.Write(partialFile.ToString());
                sw.Flush();
            }
            memStream.Position = 0;

            return memStream;
        }

        public static void CleanOrCreateDirectory(string path)
        {
            var dir = new DirectoryInfo(path);
            if (Directory.Exists(path))
            {
                EmptyDirectory(dir, true);
            }
            else
            {
                Directory.CreateDirectory(path);
            }
        }

        /// <summary>
        /// Contents are removed before each subdirectory's own Delete(), since a non-recursive
        /// delete fails on a non-empty directory; only the root call keeps its directory.
        /// </summary>
        public static void EmptyDirectory(DirectoryInfo directory, bool isRoot)
        {
            if (directory == null) throw new ArgumentNullException("directory");

            foreach (var file in directory.EnumerateFiles())
                file.Delete();

            foreach (var subDirectory in directory.EnumerateDirectories())
                EmptyDirectory(subDirectory, false);

            if (!isRoot)
                directory.Delete();
        }


    }
}
