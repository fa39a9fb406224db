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
            byte[] data = { 0, 1, 2, 250, 251, 252, 7, 8, 9 };
            File.WriteAllBytes(image, data);

            var writer = new CLookXmlWriter(xml);
            Assert.True(writer.AddImageNode("Page1", image));
            writer.DumpXmlFile();

            byte[] read = new CLookXmlReader(xml).GetBmpFileFromXmlEx("Page1");
            Assert.Equal(data, read.Take(data.Length).ToArray());
        }

        [Fact]
        public void EmptyNameOrUnreadableFileIsRefused()
        {
            string xml = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
            var writer = new CLookXmlWriter(xml);
            Assert.False(writer.AddImageNode("", xml));
            Assert.False(writer.AddImageNode("Page1", Path.Combine(xml, "missing.bin")));
            writer.DumpXmlFile();
        }
    }
}
