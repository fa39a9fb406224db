Imports System.IO
Imports EncDecFIles

Namespace Global.CryptoXML
    '*****************************************************************************************************/
    'XMLEncryptor.vb
    'Keeps a DataSet in an encrypted file: the DataSet's XML with its inline schema (so tables, columns,
    'types and empty tables come back as they were), encrypted in the file format of EncDecFIles.CryptoHelp
    'with a key made from the two constructor arguments. A wrong key fails with a CryptographicException.
    '*****************************************************************************************************/
    Public Class XMLEncryptor
        Private ReadOnly _key As String

        Public Sub New(ByVal key As String, ByVal secondKey As String)
            _key = key & ChrW(0) & secondKey
        End Sub

        ''' <summary>
        ''' Decrypts the file written by WriteEncryptedXML and returns its DataSet.
        ''' </summary>
        Public Function ReadEncryptedXML(ByVal path As String) As DataSet
            Dim ds As New DataSet()
            Using xml As New MemoryStream(CryptoHelp.DecryptBytes(File.ReadAllBytes(path), _key))
                ds.ReadXml(xml, XmlReadMode.ReadSchema)
            End Using
            Return ds
        End Function

        ''' <summary>
        ''' Writes the DataSet with its schema to path, encrypted, replacing any file already there.
        ''' </summary>
        Public Sub WriteEncryptedXML(ByVal ds As DataSet, ByVal path As String)
            Using xml As New MemoryStream()
                ds.WriteXml(xml, XmlWriteMode.WriteSchema)
                File.WriteAllBytes(path, CryptoHelp.EncryptBytes(xml.ToArray(), _key))
            End Using
        End Sub

        ''' <summary>
        ''' A copy of ds whose null values survive a write and a read. The XML leaves a null value out,
        ''' and reading fills a left-out value from the column's default value or auto-increment seed;
        ''' the copy's columns have neither, so a null reads back as DBNull. Rows and values are kept.
        ''' </summary>
        Public Shared Function GetXmlIncludingNull(ByVal ds As DataSet) As DataSet
            Dim copy As DataSet = ds.Copy()
            For Each table As DataTable In copy.Tables
                For Each column As DataColumn In table.Columns
                    column.AutoIncrement = False
                    column.DefaultValue = DBNull.Value
                Next
            Next
            Return copy
        End Function
    End Class
End Namespace
