/*
 * Builds an XML file whose root element ID holds one child element per image, each containing that
 * file's bytes as base64. The constructor opens the file and writes the declaration and the root
 * start tag. AddImageNode appends children, and DumpXmlFile closes the root and the file, so it
 * has to be called last and only once.
 */
using System;
using System.IO;
using System.Xml;

namespace XMLBinaryWriter
{
    public class CLookXmlWriter
    {
        private XmlTextWriter m_XmlWriter;
        public CLookXmlWriter(string FileToCreate)
        {
            m_XmlWriter = new XmlTextWriter(FileToCreate, null);
            m_XmlWriter.Formatting = Formatting.Indented;
            // Children are indented five characters per nesting level.
            m_XmlWriter.Indentation = 5;
            m_XmlWriter.Namespaces = false;
            m_XmlWriter.WriteStartDocument();
            m_XmlWriter.WriteStartElement("ID", "");
        }

        public bool AddImageNode(string NodeName, string ImageFileName)
        {
            bool retval = true;
            // An empty node name or file name returns false without writing anything.
            if ((NodeName == "") || (ImageFileName == ""))
            {
                return false;
            }

            byte[] buff;
            if(ReadBinaryFile(ImageFileName, out buff) == false)
            {
                return false;
            }

            try
            {
                m_XmlWriter.WriteStartElement("", NodeName, "");
                // The whole file is encoded in one call; for example, a 3-byte file becomes 4
                // base64 characters.
                m_XmlWriter.WriteBase64(buff, 0, buff.Length);
                m_XmlWriter.WriteEndElement();
            }
            catch (Exception )
            {
                retval = false;
            }

            return retval;
        } 

        public bool DumpXmlFile()
        {
            m_XmlWriter.WriteEndElement();
            m_XmlWriter.WriteEndDocument();
            m_XmlWriter.Flush();
            m_XmlWriter.Close();
            return true;
        }

       
        /// <summary>
        /// Reads the file one byte at a time into a buffer sized from the stream length. On any
        /// error it returns false, and buff may be partly filled or null.
        /// </summary>
        private bool ReadBinaryFile(string Filename, out byte[] buff)
        {
            bool retval = true;
            buff = null;
            try
            {
                FileStream fs = new FileStream(Filename, FileMode.Open, FileAccess.Read);
                BinaryReader br = new BinaryReader(fs);
                int length = (int)fs.Length;
                buff = new byte[length];
                for (int i = 0; i < length; i++)
                {
                    try
                    {
                        buff[i] = br.ReadByte();
                    }
                    catch (Exception e)
                    {
                        retval = false;
                        break;
                    }
                }
                fs.Close();
            }
            catch (Exception e)
            {
                retval = false;
            }

            return retval;
        }
    }
}
