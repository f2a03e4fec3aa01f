// Stand-in for the vision library's image files: reads and writes them as grey through
// System.Drawing, and .raw as the bare pixels.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Runtime.InteropServices;
using FVIL.Data;

namespace FVIL.File
{
    public static class Function
    {
        private static readonly string[] Readable = { ".bmp", ".dib", ".png", ".jpg", ".jpeg", ".tif", ".tiff" };

        /// <summary>Reads a .bmp/.dib/.png/.jpg/.jpeg/.tif/.tiff file into the image as grey levels.</summary>
        public static void LoadImageFile(string filename, CFviImage image, PixelMode mode)
        {
            if (image == null)
                throw new CFviException(CFviException.BadArgument, "LoadImageFile");
            if (Array.IndexOf(Readable, Path.GetExtension(filename ?? "").ToLowerInvariant()) < 0)
                throw new CFviException(CFviException.UnsupportedFormat, "LoadImageFile");
            try
            {
                using (Bitmap bmp = new Bitmap(filename))
                {
                    int width = bmp.Width, height = bmp.Height;
                    BitmapData data = bmp.LockBits(new Rectangle(0, 0, width, height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb);
                    byte[] argb = new byte[data.Stride * height];
                    Marshal.Copy(data.Scan0, argb, 0, argb.Length);
                    bmp.UnlockBits(data);
                    byte[] grey = new byte[width * height];
                    for (int y = 0; y < height; y++)
                        for (int x = 0; x < width; x++)
                        {
                            int i = y * data.Stride + x * 4;
                            grey[y * width + x] = (byte)((argb[i] * 29 + argb[i + 1] * 150 + argb[i + 2] * 77 + 128) >> 8);
                        }
                    image.Assign(width, height, grey);
                }
            }
            catch (Exception ex)
            {
                throw new CFviException(CFviException.FileRead, "LoadImageFile", ex.Message);
            }
        }

        /// <summary>Writes the image in the format its extension names; .raw holds the bare pixels.</summary>
        public static void SaveImageFile(string filename, CFviImage image)
        {
            string ext = Path.GetExtension(filename ?? "").ToLowerInvariant();
            ImageFormat format;
            switch (ext)
            {
                case ".raw": format = null; break;
                case ".bmp": case ".dib": format = ImageFormat.Bmp; break;
                case ".png": format = ImageFormat.Png; break;
                case ".jpg": case ".jpeg": format = ImageFormat.Jpeg; break;
                case ".tif": case ".tiff": format = ImageFormat.Tiff; break;
                default: throw new CFviException(CFviException.UnsupportedFormat, "SaveImageFile");
            }
            if (image == null)
                throw new CFviException(CFviException.BadArgument, "SaveImageFile");
            if (format != null && image.HorzSize == 0)
                throw new CFviException(CFviException.UnsupportedImage, "SaveImageFile", "An empty image can only be saved as raw.");
            try
            {
                if (format == null)
                {
                    System.IO.File.WriteAllBytes(filename, image.Pixels);
                    return;
                }
                using (Bitmap bmp = new Bitmap(image.HorzSize, image.VertSize, PixelFormat.Format24bppRgb))
                {
                    BitmapData data = bmp.LockBits(new Rectangle(0, 0, bmp.Width, bmp.Height), ImageLockMode.WriteOnly, bmp.PixelFormat);
                    byte[] rgb = new byte[data.Stride * bmp.Height];
                    for (int y = 0; y < bmp.Height; y++)
                        for (int x = 0; x < bmp.Width; x++)
                            for (int c = 0; c < 3; c++)
                                rgb[y * data.Stride + x * 3 + c] = image.Pixels[y * bmp.Width + x];
                    Marshal.Copy(rgb, 0, data.Scan0, rgb.Length);
                    bmp.UnlockBits(data);
                    bmp.Save(filename, format);
                }
            }
            catch (Exception ex)
            {
                throw new CFviException(CFviException.FileWrite, "SaveImageFile", ex.Message);
            }
        }
    }
}
