/*
 * Drives Form1 through its menus, file dialogs and public helpers to check image loading, OBJ
 * export and the colour and number helpers. Each test gets a fresh form and its own temp folder. A
 * timer answers the file dialogs, so Answer must be called before the click that opens one. Tests
 * run one at a time because they share the UI thread's open forms and its culture.
 */
using System;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace useless.Tests
{
    public class Form1Tests : IDisposable
    {
        /// <summary>
        /// Random folder for each test instance, deleted with all its contents in Dispose.
        /// </summary>
        private readonly string dir = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
        private readonly Form1 form = new Form1();
        /// <summary>
        /// A Windows Forms timer ticks on the UI thread, even inside a dialog's modal loop, so it
        /// can reach a dialog while PerformClick is still waiting on it.
        /// </summary>
        private readonly System.Windows.Forms.Timer answerer = new System.Windows.Forms.Timer { Interval = 50 };
        private string answerPath;
        private bool answered;

        public Form1Tests()
        {
            // Images go in a folder of their own: Mono's file dialog can deadlock when it closes
            // while it is still drawing thumbnails of the images in the folder it shows.
            Directory.CreateDirectory(Path.Combine(dir, "images"));
            form.OpenBmpDlg.InitialDirectory = dir;
            form.SaveObjDlg.InitialDirectory = dir;
            answerer.Tick += AnswerDialog;
            form.Show();
        }

        public void Dispose()
        {
            answerer.Dispose();
            form.Dispose();
            Directory.Delete(dir, true);
        }

        /// <summary>
        /// Answers the next file dialog as a user would: types the path into its File name box and
        /// presses its Open or Save button.
        /// </summary>
        private void Answer(string path)
        {
            answerPath = path;
            answered = false;
            answerer.Start();
        }

        private void AnswerDialog(object sender, EventArgs e)
        {
            // Only works where the file dialog is itself a managed Form in Application.OpenForms.
            // Forms lacking an editable name box and an Open or Save button are skipped, and the
            // timer keeps ticking.
            foreach (Form dialog in Application.OpenForms.Cast<Form>().Where(f => f.Visible).ToArray())
            {
                var nameBox = Descendants(dialog).OfType<ComboBox>().FirstOrDefault(c => c.DropDownStyle == ComboBoxStyle.DropDown);
                var accept = Descendants(dialog).OfType<Button>().FirstOrDefault(b => b.Text == "Open" || b.Text == "Save");
                if (nameBox == null || accept == null)
                    continue;
                // Stopped before clicking, so the same path is not typed into a later dialog as
                // well.
                answerer.Stop();
                nameBox.Text = answerPath;
                accept.PerformClick();
                answered = true;
                return;
            }
        }

        private static Control[] Descendants(Control parent)
        {
            // Returns each child followed by all of its own descendants, depth first, so controls
            // nested inside panels are found.
            return parent.Controls.Cast<Control>().SelectMany(c => new[] { c }.Concat(Descendants(c))).ToArray();
        }

        /// <summary>
        /// Writes a 3x2 image whose pixels are (10,20,30) (40,50,60) (70,80,90) on the first row and
        /// (100,110,120) (130,140,150) (160,170,180) on the second, with black at blackX, blackY.
        /// </summary>
        private string MakeImage(int blackX = -1, int blackY = -1)
        {
            string path = Path.Combine(dir, "images", Path.GetRandomFileName() + ".png");
            using (var bmp = new Bitmap(3, 2))
            {
                for (int y = 0; y < 2; y++)
                    for (int x = 0; x < 3; x++)
                    {
                        // Gives 10, 40, 70 on row 0 and 100, 130, 160 on row 1. For x 1, y 1 that
                        // is 130, so the pixel is (130,140,150).
                        int v = 10 + 30 * (x + 3 * y);
                        bmp.SetPixel(x, y, x == blackX && y == blackY ? Color.Black : Color.FromArgb(v, v + 10, v + 20));
                    }
                bmp.Save(path, System.Drawing.Imaging.ImageFormat.Png);
            }
            return path;
        }

        private void LoadImage(string path)
        {
            Answer(path);
            form.LoadBitmapToolStripMenuItem.PerformClick();
        }

        private string[] Export()
        {
            string path = Path.Combine(dir, Path.GetRandomFileName() + ".obj");
            Answer(path);
            form.ExportobjToolStripMenuItem.PerformClick();
            return File.ReadAllLines(path);
        }

        [Fact]
        public void LoadBitmapShowsThePickedImage()
        {
            LoadImage(MakeImage());

            var shown = (Bitmap)form.BmpBox.Image;
            Assert.Equal(new Size(3, 2), shown.Size);
            Assert.Equal(Color.FromArgb(130, 140, 150).ToArgb(), shown.GetPixel(1, 1).ToArgb());
        }

        [Fact]
        public void ExportWritesOneVertexPerPixelAndAQuadPerCell()
        {
            LoadImage(MakeImage());
            // Z scale is set after loading. The expected rows are 16 apart in z and the columns 32
            // apart in x. Each y is 1.5 times the pixel's green value, which here equals the
            // channel average: 20 gives 30.
            form.nuScale_Z.Value = 16;

            Assert.Equal(new[]
            {
                "#3x2",
                "v 0 30 0", "v 32 75 0", "v 64 120 0",
                "v 0 165 16", "v 32 210 16", "v 64 255 16",
                "vt 0 0", "vt 2 0", "vt 4 0",
                "vt 0 4", "vt 2 4", "vt 4 4",
                "f 4/4 5/5 2/2 1/1 ",
                "f 5/5 6/6 3/3 2/2 ",
            }, Export());
        }

        [Fact]
        public void UsedColorPicksTheCheckedChannel()
        {
            var col = Color.FromArgb(30, 60, 120);
            form.rbCol_R.Checked = true;
            Assert.Equal(30, form.GetUsedColor(col));
            form.rbCol_G.Checked = true;
            Assert.Equal(60, form.GetUsedColor(col));
            form.rbCol_B.Checked = true;
            Assert.Equal(120, form.GetUsedColor(col));
            form.rbCol_Avg.Checked = true;
            // (30 + 60 + 120) / 3 = 70.
            Assert.Equal(70, form.GetUsedColor(col));
        }

        [Fact]
        public void VertNumCountsRowsOfTheMapWidth()
        {
            // Expects 1 * 4 + 2 + 1 = 7: row 1 of a map whose first dimension is 4, column 2,
            // counted from 1 as the f lines are.
            Assert.Equal(7, form.VertNum(new double[4, 3], 2, 1));
        }

        [Fact]
        public void NumbersAreWrittenWithAPeriodWhateverTheCulture()
        {
            var culture = Thread.CurrentThread.CurrentCulture;
            // German culture uses a comma as the decimal separator, so a culture-dependent format
            // would give 0,25.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("de-DE");
            try
            {
                Assert.Equal("0.25", form.DoubleToString(0.25));
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = culture;
            }
        }

        [Fact]
        public void HolesSkipOnlyCellsWhoseTopLeftSampleIsBlack()
        {
            // Black at (1,0) is the top-left of the second cell and the top-right of the first, so
            // only the second face should be dropped.
            LoadImage(MakeImage(1, 0));

            Assert.Equal(new[] { "f 4/4 5/5 2/2 1/1 " }, Export().Where(l => l.StartsWith("f ")));
            // Holes are on by default; turning them off brings the dropped face back.
            form.cbHoles.Checked = false;
            Assert.Equal(2, Export().Count(l => l.StartsWith("f ")));
        }

        [Fact]
        public void ExportWithoutAnImageAsksForNoFile()
        {
            Answer(Path.Combine(dir, "none.obj"));
            form.ExportobjToolStripMenuItem.PerformClick();

            // No dialog was shown, so the timer never filled one in.
            Assert.False(answered);
            // GetFiles lists only the top level, so the images folder is not counted.
            Assert.Empty(Directory.GetFiles(dir));
        }
    }
}
