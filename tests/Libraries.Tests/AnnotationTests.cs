using System.Collections;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace Libraries.Tests
{
    public class AnnotationTests
    {
        static void Stroke(Annotation.Annotation_V_7 pen, PictureBox box, params Point[] points)
        {
            pen.pictureBox_MouseDown(box, new MouseEventArgs(MouseButtons.Left, 1, points[0].X, points[0].Y, 0));
            foreach (Point p in points)
                pen.pictureBox_MouseMove(box, new MouseEventArgs(MouseButtons.Left, 0, p.X, p.Y, 0));
            pen.pictureBox_MouseUp(box, new MouseEventArgs(MouseButtons.Left, 1, points[points.Length - 1].X, points[points.Length - 1].Y, 0));
        }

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

        [Fact]
        public void FewerThanThreePointsAreNotSaved()
        {
            var box = new PictureBox { Name = "Page1" };
            var pen = new Annotation.Annotation_V_7(new ArrayList { box }, Color.Blue);
            pen.btnPen_Click(null, null);
            Stroke(pen, box, new Point(5, 5));
            Assert.False(pen.Graphics_WriteXML(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())));
        }

        [Fact]
        public void ZippedAnnotationFileUnzipsOnlyWithItsPassword()
        {
            string dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName;
            string file = Path.Combine(dir, "points.xml"), zip = Path.Combine(dir, "points.zip");
            File.WriteAllText(file, "<GraphicsDetails/>");
            Annotation.Annotation_V_7.ZipFiles(file, zip, "key1");

            Assert.ThrowsAny<System.Exception>(() => Annotation.Annotation_V_7.UnZip(zip, Path.Combine(dir, "bad"), "wrong"));
            Annotation.Annotation_V_7.UnZip(zip, Path.Combine(dir, "out"), "key1");
            Assert.Equal("<GraphicsDetails/>", File.ReadAllText(Path.Combine(dir, "out", "XML", "points.xml")));
        }
    }
}
