/*
 * Builds in-memory zip archives, either from the files directly inside a folder or from one text
 * string stored as a single entry. Each method writes through a ZipArchive into a MemoryStream,
 * closes the archive and rewinds the stream. The caller owns the returned stream and must dispose
 * it.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Text;

namespace Shared.Objects
{
    public static class CompressionHelper
    {
        public static MemoryStream GenerateZipStream(string path)
        {
            // Every source file is opened before any entry is written; FileShare.ReadWrite lets a
            // file be read while other handles still have it open for writing.
            List<string> files = GetFiles(path);
            List<FileStreamWrapper> fileStreamWrappers = new List<FileStreamWrapper>();

            foreach (var file in files)
            {
                fileStreamWrappers.Add(new FileStreamWrapper
                {
                    // open the file so that it can be written to the zip file
                    FileStream = new FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite),
                    Name = Path.GetFileName(file)
                });
            }

            MemoryStream ms = new MemoryStream();
            // leaveOpen true keeps ms usable after the archive is disposed, and disposing the
            // archive is what writes the zip's central directory, so ms is only complete after
            // this block.
            using (ZipArchive archive = new ZipArchive(ms, ZipArchiveMode.Update, true))
            {
                foreach (var fileStreamWrapper in fileStreamWrappers)
                {
                    using (var zipFileStream = archive.CreateEntry(fileStreamWrapper.Name).Open())
                    {
                        fileStreamWrapper.FileStream.CopyTo(zipFileStream);
                    }

                    fileStreamWrapper.FileStream.Dispose();
                }
            }

            // Writing left the position at the end; rewinding lets the caller read the archive
            // from its first byte.
            ms.Position = 0;

            return ms;
        }

        public static MemoryStream GenerateZipStreamFromClientLog(string content)
        {
            MemoryStream ms = new MemoryStream();
            using (ZipArchive archive = new ZipArchive(ms, ZipArchiveMode.Update, leaveOpen: true))
            {
                using (Stream zipFileStream = archive.CreateEntry("clientLogs.txt").Open())
                using (MemoryStream stream = new MemoryStream(Encoding.UTF8.GetBytes(content)))
                {
                    stream.CopyTo(zipFileStream);
                }
            }

            ms.Position = 0;
            return ms;
        }

        /// <summary>
        /// Pairs an open source stream with the entry name it gets in the archive, which is the
        /// bare file name, so the zip has no folders.
        /// </summary>
        private class FileStreamWrapper
        {
            public FileStream FileStream { get; set; }
            public string Name { get; set; }
        }

        private static List<string> GetFiles(string path)
        {
            List<string> fileList = new List<string>();
            // The "*" pattern with no search option lists only the top folder, so files in
            // subfolders are not included.
            var allFiles = Directory.EnumerateFiles(path, "*");
            foreach (string filePath in allFiles)
            {
                fileList.Add(filePath);
            }
            return fileList;
        }
    }
}
