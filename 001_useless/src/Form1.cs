using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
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
        /// OBJ vertex indices are 1-based and vertices are written row by row, so (x, y) maps to 1
        /// + y*width + x; for a width of 4, (2, 1) gives 7. The same number indexes the matching vt
        /// line.
        /// </summary>
        public int VertNum<T>(T[,] map, int x, int y)
        {
            return (1 + ((y*map.GetLength(0) ) ) ) + x;
        }
        public string DoubleToString(double num)
        {
            // Invariant culture keeps a '.' decimal separator, which OBJ readers expect whatever
            // the system locale.
            return System.Convert.ToString(num, System.Globalization.CultureInfo.InvariantCulture);
        }

        private void LoadBitmapToolStripMenuItem_Click(object sender, EventArgs e)
        {
            if (OpenBmpDlg.ShowDialog() == DialogResult.OK)
            {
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
                    double scaleX = Convert.ToDouble(nuScale_X.Value);
                    // The Z control scales image rows along the OBJ Z axis, and the Y control
                    // scales height along OBJ Y.
                    double scaleY = Convert.ToDouble(nuScale_Z.Value);
                    double scaleZ = Convert.ToDouble(nuScale_Y.Value);
                    double repeatX = Convert.ToDouble(nuTex_U.Value);
                    double repeatY = Convert.ToDouble(nuTex_V.Value);
                    //create map
                    double[,] map = new double[bmp.Width - 1 + 1, bmp.Height - 1 + 1];
                    bmp.Lock();
                    {
                        int loopTo = bmp.Height - 1;
                        for (int j = 0; j <= loopTo; j++)
                        {
                            int loopTo1 = bmp.Width - 1;
                            for (int i = 0; i <= loopTo1; i++)
                                map[i, j] = GetUsedColor(bmp.GetPixel(i, j));
                        }
                    }

                    // Pixels are read into map before the file is opened, so the lock is released
                    // before any writing starts.
                    bmp.Unlock(true);
                    //save
                    using (var sw = new StreamWriter(SaveObjDlg.FileName))
                    {
                        // A leading '#' makes this line an OBJ comment recording the grid size.
                        sw.WriteLine("#" + Conversions.ToString(map.GetLength(0)) + "x" + Conversions.ToString(map.GetLength(1)));
                        {
                            var loopTo2 = map.GetUpperBound(1);
                            for (int j = 0; j <= loopTo2; j++)
                            {
                                var loopTo3 = map.GetUpperBound(0);
                                for (int i = 0; i <= loopTo3; i++)
                                    sw.WriteLine("v " + DoubleToString(i * scaleX) + " " + DoubleToString(map[i, j] * scaleZ) + " " + DoubleToString(j * scaleY));
                            }
                        }

                        {
                            var loopTo4 = map.GetUpperBound(1);
                            for (int j = 0; j <= loopTo4; j++)
                            {
                                var loopTo5 = map.GetUpperBound(0);
                                for (int i = 0; i <= loopTo5; i++)
                                    sw.WriteLine("vt " + DoubleToString((double)i / (double)map.GetUpperBound(0) * repeatX) + " " + DoubleToString((double)j / (double)map.GetUpperBound(1) * repeatY));
                            }
                        }

                        {
                            // Faces span two rows and two columns, so the last row and column only
                            // close quads and start none.
                            var loopTo6 = map.GetUpperBound(1) - 1;
                            for (int j = 0; j <= loopTo6; j++)
                            {
                                var loopTo7 = map.GetUpperBound(0) - 1;
                                for (int i = 0; i <= loopTo7; i++)
                                {
                                    // With holes on, a quad whose top-left sample is exactly zero
                                    // is skipped; its vertices are still written, so indices stay
                                    // aligned.
                                    if (cbHoles.Checked && map[i, j] == 0.0)
                                    {
                                    }
                                    else
                                        sw.WriteLine("f " + Conversions.ToString(VertNum(map, i, (j + 1))) + "/" + Conversions.ToString(VertNum(map, i, (j + 1))) + " " + Conversions.ToString(VertNum(map, i + 1, j + 1)) + "/" + Conversions.ToString(VertNum(map, i + 1, j + 1)) + " " + Conversions.ToString(VertNum(map, i + 1, (j))) + "/" + Conversions.ToString(VertNum(map, i + 1, (j))) + " " + Conversions.ToString(VertNum(map, i, j)) + "/" + Conversions.ToString(VertNum(map, i, j)) + " ");
                                }
                            }
                        }
                    }

                }
            }
        }

        public double GetUsedColor(Color col)
        {
            if (rbCol_Avg.Checked)
                return (col.R + col.G + (double)col.B) / 3.0;
            else if (rbCol_R.Checked)
                return col.R;
            else if (rbCol_G.Checked)
                return col.G;
            else if (rbCol_B.Checked)
                return col.B;
            // Only reached if no channel button is checked; every height is then zero.
            return 0;
        }
    }
}
