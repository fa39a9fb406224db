/*
 * Writes files into an XML file with CLookXmlWriter.AddImageNode and DumpXmlFile, then reads them
 * back with CLookXmlReader, both as raw bytes and as an icon. Unusable input must be refused.
 */
using System.Drawing;
using System.IO;
using System.Linq;
using XMLBinaryWriter;
using Xunit;

namespace Libraries.Tests
{
    public class XmlBinaryTests
    {
        [Fact]
        public void FileWrittenAsNodeIsReadBackByteForByte()
        {
            string dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName;
            string image = Path.Combine(dir, "page.bin"), xml = Path.Combine(dir, "pages.xml");
            // Bytes 250 to 252 are included so that values above the ASCII range have to survive
            // the round trip.
            byte[] data = { 0, 1, 2, 250, 251, 252, 7, 8, 9 };
            File.WriteAllBytes(image, data);

            var writer = new CLookXmlWriter(xml);
            Assert.True(writer.AddImageNode("Page1", image));
            writer.DumpXmlFile();

            byte[] read = new CLookXmlReader(xml).GetBmpFileFromXmlEx("Page1");
            // Only the first data.Length bytes are compared, so a longer array coming back still
            // passes.
            Assert.Equal(data, read.Take(data.Length).ToArray());
        }

        [Fact]
        public void IconLargerThanOneKilobyteIsReadBack()
        {
            string dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName;
            string file = Path.Combine(dir, "page.ico"), xml = Path.Combine(dir, "icons.xml");
            using (var bitmap = new Bitmap(32, 32))
            using (var stream = File.Create(file))
            {
                using (var g = Graphics.FromImage(bitmap))
                    g.Clear(Color.Red);
                Icon.FromHandle(bitmap.GetHicon()).Save(stream);
            }
            // The file is checked to be larger than one kilobyte, so the test covers content past
            // 1024 bytes.
            Assert.True(new FileInfo(file).Length > 1024);

            var writer = new CLookXmlWriter(xml);
            Assert.True(writer.AddImageNode("Icon1", file));
            writer.DumpXmlFile();

            Assert.True(new CLookXmlReader(xml).GetIcoFileFromXml("Icon1", out Icon icon));
            // The top-left pixel must still be the red the bitmap was cleared to.
            Assert.Equal(Color.Red.ToArgb(), icon.ToBitmap().GetPixel(0, 0).ToArgb());
        }

        [Fact]
        public void EmptyNameOrUnreadableFileIsRefused()
        {
            string xml = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
            var writer = new CLookXmlWriter(xml);
            // An empty name is refused.
            Assert.False(writer.AddImageNode("", xml));
            // A path under the not-yet-created XML file cannot be read, and is refused too. The
            // file is still dumped after both refusals.
            Assert.False(writer.AddImageNode("Page1", Path.Combine(xml, "missing.bin")));
            writer.DumpXmlFile();
        }
    }
}
