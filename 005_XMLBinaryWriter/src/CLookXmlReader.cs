/*
 * Pulls base64-encoded binary data back out of an XML file named at construction, finding elements
 * by local name. Each method opens its own XmlTextReader over that file, walks every node and
 * closes it, so calls share only the filename. The byte method returns the decoded array, or null
 * if anything throws. The icon method hands back an Icon through an out parameter. External
 * resolution is switched off on every reader.
 */
using System;
using System.IO;
using System.Xml;
using System.Drawing;

namespace XMLBinaryWriter
{
    public class CLookXmlReader
    {
        string m_strXmlFilename;
        public CLookXmlReader(string XmlFileName)
        {
            m_strXmlFilename = XmlFileName;

        }

        /// <summary>
        /// Makes two passes over the file: the first keeps the text of the last matching element to
        /// size the buffer, and the second decodes base64 from every matching element into that
        /// same buffer at offset 0.
        /// </summary>
        public byte[] GetBmpFileFromXmlEx(string NodeName)
        {
            byte[] buffret = null;
            XmlTextReader xtr = null;
            
            try
            {
                xtr = new XmlTextReader(m_strXmlFilename);
                xtr.XmlResolver = null;
                string content = "";

                while (xtr.Read())
                {
                    if (xtr.NodeType == XmlNodeType.Element)
                    {
                        if (xtr.LocalName.Equals(NodeName))
                        {
                            content = xtr.ReadString();
                        }
                    }
                }
                xtr.Close();

                xtr = new XmlTextReader(m_strXmlFilename);
                xtr.XmlResolver = null;
                // The buffer gets one byte per base64 character, which is more than the decoded
                // size, so the tail stays zero; for example, 8 characters decode to 6 bytes,
                // leaving 2 zero bytes at the end.
                int length = content.Length;
                byte[] binary = new byte[length];
                while (xtr.Read())
                {
                    if (xtr.NodeType == XmlNodeType.Element)
                    {
                        if (xtr.LocalName.Equals(NodeName))
                        {
                            xtr.ReadBase64(binary, 0, length);
                        }
                    }
                }

                xtr.Close();
                // Clearing the reference stops the Close below from running again; that Close only
                // runs when an exception left the reader open.
                xtr = null;

                buffret = binary;
            }
            catch (Exception e)
            {

            }

            if (xtr != null)
            {
                xtr.Close();
            }


            return buffret;
        }

        public bool GetIcoFileFromXml(string NodeName, out Icon ico)
        {
            ico = null;
            XmlTextReader xtr = null;
            try
            {
                xtr = new XmlTextReader(m_strXmlFilename);
                xtr.XmlResolver = null;
                // Decoded bytes are read from the element in chunks of 1024.
                int length = 1024;
                byte[] binary = new byte[length];
                MemoryStream ms = new MemoryStream();
                while (xtr.Read())
                {
                    if (xtr.NodeType == XmlNodeType.Element)
                    {
                        if (xtr.LocalName.Equals(NodeName))
                        {
                            // Each match throws away the bytes gathered so far, so only the last
                            // matching element ends up in the icon.
                            ms.SetLength(0);
                            int read;
                            while ((read = xtr.ReadBase64(binary, 0, length)) > 0)
                            {
                                ms.Write(binary, 0, read);
                            }
                        }
                    }
                }

                xtr.Close();
                xtr = null;

                ms.Position = 0;
                // Any exception here or earlier is swallowed, which leaves ico null while the
                // method still returns true, so callers have to test ico.
                ico = new Icon(ms);

            }
            catch (Exception e)
            {

            }

            if (xtr != null)
            {
                xtr.Close();
            }

            return true;
        }
    }
}
