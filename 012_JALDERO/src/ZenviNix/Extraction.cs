/*
 * Extracts ZIP archives with the C1Zip library and refuses entries whose resolved path lies
 * outside the destination folder. Whole-archive extraction runs first after every entry is
 * checked. Any failure switches to per-entry extraction through extractFile, which checks each
 * path again and overwrites only files older than the entry. Another overload extracts just the
 * first entry whose name contains a given text.
 */
using System;
using System.IO;
using C1.C1Zip;

namespace ZenviNix
{
    public class Extraction
    {
        public Boolean label_exists;

        public Extraction()
        {
        }

        /// <summary>
        /// Extract the zip file to the same folder
        /// </summary>
        /// <param name="zfpath">zip file to extract</param>
        /// <param name="folder">not evaluated</param>
        /// <returns>true if successfull</returns>
        public Boolean extract(String zfpath, Boolean folder)
        {
            FileInfo fi = new FileInfo(zfpath);
            String dpath = fi.DirectoryName;
            // The folder argument is ignored; the destination is the archive's own directory.
            return extract(zfpath, dpath, true);
        }
        /// <summary>
        /// Extract the zip file to the given folder
        /// </summary>
        /// <param name="zfpath">zip file to extract</param>
        /// <param name="dpath">destination folder</param>
        /// <returns>true if successfull</returns>
        public Boolean extract(String zfpath, String dpath, Boolean folder)
        {
            Boolean result = false;


            if (C1.C1Zip.C1ZipFile.IsZipFile(zfpath))
            {
                C1.C1Zip.C1ZipFile zf = new C1.C1Zip.C1ZipFile(zfpath);
                // A valid archive starts as success; only fallback entries with content that fail
                // extraction turn it false.
                result = true;
                try
                {
                    // One escaping entry aborts the bulk extraction through the thrown exception;
                    // in the per-entry path that follows, only that entry is refused.
                    if (!EntriesStayInside(zf, dpath))
                    {
                        throw new IOException();
                    }
                    zf.Entries.ExtractFolder(dpath);
                }
                catch
                {
                    try
                    {
                        for (int i = 0; i < zf.Entries.Count; i++)
                        {
                            // Empty entries such as folders return false from extractFile but are
                            // not counted as failures.
                            if (!extractFile(zf, zf.Entries[i], dpath) && zf.Entries[i].SizeCompressed > 0)
                            {
                                result = false;
                            }
                        }
                    }
                    catch
                    {
                        result = false;
                    }
                }

            }



            return result;
        }
        /// <summary>
        /// Extract the first ZipEntry containing the matching String
        /// </summary>
        /// <param name="zfpath">zip file to extract</param>
        /// <param name="filename">at least one part of the zip file to extract</param>
        /// <returns>true if successfull</returns>
        public Boolean extract(String zfpath, String filename)
        {
            FileInfo fi = new FileInfo(zfpath);
            String dpath = fi.DirectoryName;
            return extract(zfpath, dpath, filename);
        }


        public Boolean extract(String zfpath, String dpath, String filename)
        {
            Boolean result = false;
            string fn = filename.ToLower();
            if (C1.C1Zip.C1ZipFile.IsZipFile(zfpath))
            {
                C1.C1Zip.C1ZipFile zf = new C1.C1Zip.C1ZipFile(zfpath);

                for (int i = 0; i < zf.Entries.Count; i++)
                {
                    // Case-insensitive substring match on the entry path, so "label" matches
                    // "data/LABEL.ID"; only the first match is extracted.
                    if (zf.Entries[i].FileName.ToLower().LastIndexOf(fn) >= 0)
                    {
                        result = extractFile(zf, zf.Entries[i], dpath);
                        break;
                    }
                }

            }
            return result;
        }

        /// <summary>
        /// Returns false for empty entries and for targets outside dpath, and creates missing
        /// folders. An existing file is replaced only when the entry date is later than its last
        /// write time; a missing file reports a very early time, so it is always written. Returns
        /// true also when a newer file is kept, and false when extraction throws.
        /// </summary>
        protected Boolean extractFile(C1.C1Zip.C1ZipFile zf, C1.C1Zip.C1ZipEntry ze, String dpath)
        {
            Boolean result = false;
            if ((ze.SizeCompressed > 0))
            {

                FileInfo destFile = new FileInfo(Path.Combine(dpath, ze.FileName));
                if (!IsInsideFolder(dpath, destFile.FullName))
                {
                    return false;
                }
                if (!Directory.Exists(destFile.DirectoryName))
                {
                    Directory.CreateDirectory(destFile.DirectoryName);
                }

                try
                {
                    if (ze.Date > destFile.LastWriteTime)
                    {
                        zf.Entries.Extract(ze.FileName, destFile.FullName);
                    }
                    result = true;
                }
                catch (Exception e)
                {
                    String ls = "### " + e.Message;
                }
            }
            return result;
        }

        /// <summary>
        /// Bulk extraction with the same containment check but no per-entry fallback; returns false
        /// if any entry escapes or extraction throws.
        /// </summary>
        protected Boolean extractFolder(String zfpath, String dpath)
        {
            Boolean result = false;
            C1.C1Zip.C1ZipFile zf = new C1.C1Zip.C1ZipFile(zfpath);

            try
            {
                if (EntriesStayInside(zf, dpath))
                {
                    zf.Entries.ExtractFolder(dpath);
                    result = true;
                }
            }
            catch (Exception e)
            {
                String ls = "### " + e.Message;
            }

            return result;
        }

        /// <summary>
        /// Checks every entry's combined, fully resolved path; for example "..\a.txt" resolves to
        /// the parent of dpath and fails.
        /// </summary>
        private static bool EntriesStayInside(C1.C1Zip.C1ZipFile zf, String dpath)
        {
            for (int i = 0; i < zf.Entries.Count; i++)
            {
                string target = Path.GetFullPath(Path.Combine(dpath, zf.Entries[i].FileName));
                if (!IsInsideFolder(dpath, target))
                {
                    return false;
                }
            }
            return true;
        }

        private static bool IsInsideFolder(String folder, String fullPath)
        {
            // An empty folder means the current directory. The added trailing separator keeps a
            // sibling such as "C:\Out2" from passing as inside "C:\Out", and the comparison
            // ignores case.
            string root = Path.GetFullPath(String.IsNullOrEmpty(folder) ? "." : folder);
            if (!root.EndsWith(Path.DirectorySeparatorChar.ToString()))
            {
                root += Path.DirectorySeparatorChar;
            }
            return fullPath.StartsWith(root, StringComparison.OrdinalIgnoreCase);
        }


    }
}
