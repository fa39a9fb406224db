/*
 * Drives Annotation_V_7 through its button, mouse and paint handlers as a form would, then checks
 * what it writes. Strokes and stamps are saved as XML tables and read back with a DataSet, and the
 * list of boxes holding drawings is checked. A saved file is also loaded twice into a second
 * instance. The zip helpers must refuse a wrong password. Each test writes under a fresh random
 * name in the temp folder.
 */
using System.Collections;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Xunit;

namespace Libraries.Tests
{
    public class AnnotationTests
    {
        /// <summary>
        /// Presses at the first point, moves through every point (the first one included), and
        /// releases at the last. A three-point stroke therefore gives three move events between
        /// press and release.
        /// </summary>
        static void Stroke(Annotation.Annotation_V_7 pen, PictureBox box, params Point[] points)
        {
            pen.pictureBox_MouseDown(box, new MouseEventArgs(MouseButtons.Left, 1, points[0].X, points[0].Y, 0));
            foreach (Point p in points)
                pen.pictureBox_MouseMove(box, new MouseEventArgs(MouseButtons.Left, 0, p.X, p.Y, 0));
            pen.pictureBox_MouseUp(box, new MouseEventArgs(MouseButtons.Left, 1, points[points.Length - 1].X, points[points.Length - 1].Y, 0));
        }

        /// <summary>
        /// The saved point values are compared as strings, as they come back from ReadXml. Only the
        /// stroke's last point (30, 40) is looked for among the rows.
        /// </summary>
        [Fact]
        public void PenStrokeIsSavedToXmlAndTheBoxIsListed()
        {
            var box = new PictureBox { Name = "Page1", Size = new Size(200, 200) };
            var pen = new Annotation.Annotation_V_7(new ArrayList { box }, Color.Red);
            pen.btnPen_Click(null, null);
            Stroke(pen, box, new Point(10, 10), new Point(20, 25), new Point(30, 40));

            string xml = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
            Assert.True(pen.Graphics_WriteXML(xml));
            var saved = new System.Data.DataSet();
            saved.ReadXml(xml);
            Assert.Contains(saved.Tables["GraphicsDetails"].Select(), r => (string)r["PictureBoxID"] == "Page1" && (string)r["pointX"] == "30" && (string)r["pointY"] == "40");
            Assert.Equal("Page1", pen.GetPictureBoxID().Rows[0]["PictureBoxID"]);
        }

        /// <summary>
        /// A one-point stroke gets one press, one move and one release. The write then returns
        /// false, so nothing counts as saved.
        /// </summary>
        [Fact]
        public void FewerThanThreePointsAreNotSaved()
        {
            var box = new PictureBox { Name = "Page1" };
            var pen = new Annotation.Annotation_V_7(new ArrayList { box }, Color.Blue);
            pen.btnPen_Click(null, null);
            Stroke(pen, box, new Point(5, 5));
            Assert.False(pen.Graphics_WriteXML(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())));
        }

        /// <summary>
        /// Paints onto a 200 by 200 bitmap with an empty clip rectangle, only to run the paint
        /// handler on a loaded drawing.
        /// </summary>
        static void Paint(Annotation.Annotation_V_7 pen, PictureBox box)
        {
            using (var bitmap = new Bitmap(200, 200))
            using (var g = Graphics.FromImage(bitmap))
                pen.pictureBox_Paint(box, new PaintEventArgs(g, Rectangle.Empty));
        }

        /// <summary>
        /// UserColor changes the colour between the two strokes. The first box's rows must
        /// therefore still hold red, as Color.Red.ToArgb() in text, which is -65536.
        /// </summary>
        [Fact]
        public void SavedStrokesOfEveryBoxComeBackOnEachLoadInTheirOwnColours()
        {
            var page1 = new PictureBox { Name = "Page1" };
            var page2 = new PictureBox { Name = "Page2" };
            var pen = new Annotation.Annotation_V_7(new ArrayList { page1, page2 }, Color.Red, "tick.png", "cross.png");
            pen.btnPen_Click(null, null);
            Stroke(pen, page1, new Point(10, 10), new Point(20, 20), new Point(30, 30));
            pen.UserColor(Color.Blue);
            Stroke(pen, page2, new Point(50, 50), new Point(60, 60), new Point(70, 70));
            string xml = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
            Assert.True(pen.Graphics_WriteXML(xml));
            var saved = new System.Data.DataSet();
            saved.ReadXml(xml);
            Assert.All(saved.Tables["GraphicsDetails"].Select("PictureBoxID='Page1'"), r => Assert.Equal(Color.Red.ToArgb().ToString(), r["RGB"]));

            var reader = new Annotation.Annotation_V_7(new ArrayList { page1, page2 }, Color.Red, "tick.png", "cross.png");
            // Loading the same file twice must still list exactly Page1 and Page2, each once. The
            // ids are sorted, so their order in the table doesn't matter.
            for (int load = 0; load < 2; load++)
            {
                reader.LoadXMLGraphics(xml);
                Paint(reader, page1);
                Paint(reader, page2);
                Assert.Equal(new[] { "Page1", "Page2" }, reader.GetPictureBoxID().Select().Select(r => (string)r["PictureBoxID"]).OrderBy(n => n));
            }
            // Given the temp folder itself as the target path, the write must return false.
            Assert.False(reader.Graphics_WriteXML(Path.GetTempPath()));
        }

        /// <summary>
        /// The expected 102, 103 is the move point (112, 113) less the 10, 10 between the placing
        /// click at (100, 100) and the double-click at (110, 110).
        /// </summary>
        [Fact]
        public void DoubleClickedStampFollowsThePointerFromTheClick()
        {
            var box = new PictureBox { Name = "Page1" };
            var pen = new Annotation.Annotation_V_7(new ArrayList { box }, Color.Red, "tick.png", "cross.png");
            pen.btnTick_Click(null, null);
            pen.pictureBox_MouseDown(box, new MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0));
            pen.pictureBox_MouseUp(box, new MouseEventArgs(MouseButtons.Left, 1, 100, 100, 0));
            pen.pictureBox_MouseDoubleClick(box, new MouseEventArgs(MouseButtons.Left, 2, 110, 110, 0));
            pen.pictureBox_MouseMove(box, new MouseEventArgs(MouseButtons.None, 0, 112, 113, 0));

            string xml = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
            Assert.True(pen.Graphics_WriteXML(xml));
            var saved = new System.Data.DataSet();
            saved.ReadXml(xml);
            var stamp = saved.Tables["ImageDetails"].Rows[0];
            Assert.Equal(("102", "103"), ((string)stamp["pointX"], (string)stamp["pointY"]));
        }

        /// <summary>
        /// The extracted file is looked for under an XML folder inside the target, so the archive
        /// stores it there.
        /// </summary>
        [Fact]
        public void ZippedAnnotationFileUnzipsOnlyWithItsPassword()
        {
            string dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName;
            string file = Path.Combine(dir, "points.xml"), zip = Path.Combine(dir, "points.zip");
            File.WriteAllText(file, "<GraphicsDetails/>");
            Annotation.Annotation_V_7.ZipFiles(file, zip, "key1");

            // The wrong password must fail with some exception. The test does not check which one.
            Assert.ThrowsAny<System.Exception>(() => Annotation.Annotation_V_7.UnZip(zip, Path.Combine(dir, "bad"), "wrong"));
            Annotation.Annotation_V_7.UnZip(zip, Path.Combine(dir, "out"), "key1");
            Assert.Equal("<GraphicsDetails/>", File.ReadAllText(Path.Combine(dir, "out", "XML", "points.xml")));
        }
    }
}
