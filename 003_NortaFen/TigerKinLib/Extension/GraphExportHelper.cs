using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;

namespace TigerKinLib.Extension
{
    /// <summary>Batch conversion of images.</summary>
    public static class GraphExportHelper
    {
        static readonly string[] imageExtensions = { ".png", ".jpg", ".jpeg", ".bmp", ".gif", ".tif", ".tiff" };

        /// <summary>
        /// Resizes every image in srcDir to width × height and saves it under its own name in
        /// outDir (made if missing) in the given format; returns how many were converted.
        /// </summary>
        public static int BatchConvertImagesTo24x24(string srcDir, string outDir, ImageFormat fmt, int width, int height)
        {
            Directory.CreateDirectory(outDir);
            var extension = fmt.Equals(ImageFormat.Jpeg) ? ".jpg" : "." + fmt.ToString().ToLowerInvariant();
            int count = 0;
            foreach (var file in Directory.GetFiles(srcDir).Where(f => imageExtensions.Contains(Path.GetExtension(f).ToLowerInvariant())).OrderBy(f => f))
            {
                using (var source = new Bitmap(file))
                using (var icon = new Bitmap(width, height))
                {
                    using (var g = Graphics.FromImage(icon))
                    {
                        g.InterpolationMode = InterpolationMode.HighQualityBicubic;
                        g.DrawImage(source, 0, 0, width, height);
                    }
                    icon.Save(Path.Combine(outDir, Path.GetFileNameWithoutExtension(file) + extension), fmt);
                }
                count++;
            }
            return count;
        }
    }
}
