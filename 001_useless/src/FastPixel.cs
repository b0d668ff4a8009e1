using System.Drawing;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;

namespace useless
{
    /// <summary>
    /// Reads a bitmap's pixels from one copy of its bits, taken by Lock as 32-bit ARGB, instead of
    /// calling Bitmap.GetPixel for each one.
    /// </summary>
    public class FastPixel
    {
        private readonly Bitmap bitmap;
        private BitmapData data;
        private int[] pixels;

        public FastPixel(Bitmap bitmap)
        {
            this.bitmap = bitmap;
        }

        public int Width
        {
            get { return bitmap.Width; }
        }

        public int Height
        {
            get { return bitmap.Height; }
        }

        public void Lock()
        {
            data = bitmap.LockBits(new Rectangle(0, 0, Width, Height), ImageLockMode.ReadOnly, PixelFormat.Format32bppArgb);
            pixels = new int[data.Stride / 4 * Height];
            Marshal.Copy(data.Scan0, pixels, 0, pixels.Length);
        }

        /// <summary>
        /// Only valid between Lock and Unlock.
        /// </summary>
        public Color GetPixel(int x, int y)
        {
            return Color.FromArgb(pixels[y * (data.Stride / 4) + x]);
        }

        /// <summary>
        /// Releases the lock. Nothing sets pixels through this class, so with setPixels true as
        /// well there is nothing to write back.
        /// </summary>
        public void Unlock(bool setPixels)
        {
            bitmap.UnlockBits(data);
            pixels = null;
        }
    }
}
