using System;
using System.IO;
using System.Text;

namespace WelleTro
{
    public class FileOperations
    {
        /// <summary>
        /// Name in the user's documents folder: type_serNr_yyyyMMdd_HHmmss.ext
        /// </summary>
        public static string GenerateFilenameForResults(string type, string serNr, string ext)
        {
            string name = type + "_" + serNr.Trim() + "_" + DateTime.Now.ToString("yyyyMMdd_HHmmss") + "." + ext;
            return Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), name);
        }

        /// <summary>
        /// Writes the sequence's results as a tab-separated table, one row per usable pixel.
        /// </summary>
        public void WriteExcelfile(string filename, Result r)
        {
            StringBuilder table = new StringBuilder("Pixel\tDark\tLight\tReference\tSample\r\n");
            for (int i = 0; i < r.totalpix; i++)
                table.Append((i + r.pixstart) + "\t" + r.Dark[i] + "\t" + r.Light[i] + "\t" + r.Reference[i] + "\t" + r.Sample[i] + "\r\n");
            File.WriteAllText(filename, table.ToString());
        }
    }
}
