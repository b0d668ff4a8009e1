/*
 * Turns a loaded image into a Wavefront OBJ height-field mesh. Loading shows the picked image and
 * keeps it for export. Exporting reads one color channel, or the average, of every pixel into a
 * width-by-height grid. It then writes one vertex and one texture coordinate per pixel, row by
 * row, followed by one quad face per grid cell. Because vertices and texture coordinates share
 * that order, each face corner uses the same index for both. Export does nothing until an image
 * has been loaded.
 */
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

namespace useless
{
    public partial class Form1
    {
        private Bitmap inputBmp = null;
        public Form1()
        {
            InitializeComponent();
        }
        /// <summary>
        /// Returns the 1-based OBJ index of grid point (x, y), with rows of map.GetLength(0)
        /// points; for a 4-wide map, (2, 1) gives 1 + 4 + 2 = 7.
        /// </summary>
        public int VertNum<T>(T[,] map, int x, int y)
        {
            return 1 + y * map.GetLength(0) + x;
        }
        /// <summary>
        /// Invariant culture keeps the decimal separator a period whatever the user's locale.
        /// </summary>
        public string DoubleToString(double num)
        {
            return System.Convert.ToString(num, System.Globalization.CultureInfo.InvariantCulture);
        }

        private void LoadBitmapToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (OpenBmpDlg.ShowDialog() == DialogResult.OK)
            {
                // The old bitmap is disposed only after the picture box has been pointed at the
                // new one.
                Bitmap previous = inputBmp;
                inputBmp = new Bitmap(OpenBmpDlg.FileName);
                BmpBox.Image = inputBmp;
                if (previous != null) previous.Dispose();
            }
        }

        private void ExportobjToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (inputBmp != null)
            {
                if (SaveObjDlg.ShowDialog() == DialogResult.OK)
                {
                    FastPixel bmp = new FastPixel(inputBmp);
                    // The "Height" box (nuScale_Y) feeds the vertical axis, while the second
                    // cell-size box (nuScale_Z) feeds the depth axis.
                    double scaleX = Convert.ToDouble(nuScale_X.Value);
                    double scaleY = Convert.ToDouble(nuScale_Z.Value);
                    double scaleZ = Convert.ToDouble(nuScale_Y.Value);
                    double repeatX = Convert.ToDouble(nuTex_U.Value);
                    double repeatY = Convert.ToDouble(nuTex_V.Value);
                    //create map
                    double[,] map = new double[bmp.Width, bmp.Height];
                    bmp.Lock();
                    for (int j = 0; j < bmp.Height; j++)
                    {
                        for (int i = 0; i < bmp.Width; i++)
                            map[i, j] = GetUsedColor(bmp.GetPixel(i, j));
                    }

                    bmp.Unlock(true);
                    //save
                    using (var sw = new StreamWriter(SaveObjDlg.FileName))
                    {
                        // Writes an OBJ comment line with the grid size, e.g. "#4x3".
                        sw.WriteLine("#" + map.GetLength(0) + "x" + map.GetLength(1));
                        for (int j = 0; j <= map.GetUpperBound(1); j++)
                        {
                            for (int i = 0; i <= map.GetUpperBound(0); i++)
                                sw.WriteLine("v " + DoubleToString(i * scaleX) + " " + DoubleToString(map[i, j] * scaleZ) + " " + DoubleToString(j * scaleY));
                        }

                        for (int j = 0; j <= map.GetUpperBound(1); j++)
                        {
                            // Texture coordinates run from 0 at the first column or row to the
                            // repeat count at the last; with 5 columns and 4 repeats, column 2
                            // gets 2 / 4 * 4 = 2.
                            for (int i = 0; i <= map.GetUpperBound(0); i++)
                                sw.WriteLine("vt " + DoubleToString((double)i / map.GetUpperBound(0) * repeatX) + " " + DoubleToString((double)j / map.GetUpperBound(1) * repeatY));
                        }

                        // Cells stop one short of the last row and column because each quad also
                        // uses the points to its right and below; corners go (i,j+1), (i+1,j+1),
                        // (i+1,j), (i,j).
                        for (int j = 0; j <= map.GetUpperBound(1) - 1; j++)
                        {
                            for (int i = 0; i <= map.GetUpperBound(0) - 1; i++)
                            {
                                // With holes on, a cell is skipped only when its top-left pixel
                                // value is exactly 0.
                                if (!(cbHoles.Checked && map[i, j] == 0.0))
                                    sw.WriteLine("f " + VertNum(map, i, j + 1) + "/" + VertNum(map, i, j + 1) + " " + VertNum(map, i + 1, j + 1) + "/" + VertNum(map, i + 1, j + 1) + " " + VertNum(map, i + 1, j) + "/" + VertNum(map, i + 1, j) + " " + VertNum(map, i, j) + "/" + VertNum(map, i, j) + " ");
                            }
                        }
                    }

                }
            }
        }

        /// <summary>
        /// Gives the chosen channel as 0 to 255; the average can be fractional, e.g. (10 + 20 + 31)
        /// / 3 = 20.33.
        /// </summary>
        public double GetUsedColor(Color col)
        {
            if (rbCol_Avg.Checked)
                return (col.R + col.G + col.B) / 3.0;
            else if (rbCol_R.Checked)
                return col.R;
            else if (rbCol_G.Checked)
                return col.G;
            else if (rbCol_B.Checked)
                return col.B;
            // Reached only when no color radio button is checked.
            return 0;
        }
    }
}
