/*
 * Records freehand strokes and stamped tick, cross or masked images drawn with the mouse on a set
 * of PictureBox controls, repaints them, lets them be selected, moved and deleted, and saves or
 * reloads them as XML, with static helpers to zip and unzip a file under a password. A stroke is a
 * list of Points collected between a left press and release; on release it is appended to
 * graphicsList, and FinalList gets the owning box at the same index. Images use three parallel
 * lists: arImage, imageObjectID and ImageSenderArray. Deletions therefore overwrite entries
 * instead of removing them, so the lists stay index-aligned. The string in m_SelectedToolButton
 * decides what the public mouse and paint handlers do, and each handler expects a PictureBox as
 * sender. Loading restores images at once, but rebuilds strokes lazily while each box paints.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using System.Data;
using System.IO;
using System.Linq.Expressions;
using System.Reflection;
using System.Collections.Generic;
using System.Xml;
using Ionic.Zip;

namespace Annotation
{
    /// <summary>
    ///  This class provides all the functionality needed to create Annotation features
    /// </summary>
    public class Annotation_V_6
    {
        private const int minDistance = 225;
        int iPenSize = 1;

        /// <summary>
        /// Colour used as the fallback pen for strokes and saved as the RGB of every stroke row;
        /// set by the constructors and by UserColor.
        /// </summary>
        private Color UserSelectedColor;
        private Color clr;
        private Color lastUsedColor;
        /// <summary>
        /// These three paths are static, so every instance shares them and the last constructor
        /// that sets one decides which file DrawImage loads.
        /// </summary>
        private static string strMaskedImagePath = string.Empty;
        private static string TickPath = string.Empty;
        private static string CrossPath = string.Empty;
        private static ArrayList arImageList = new ArrayList();
        private ArrayList colorList = new ArrayList();

        /// <summary>
        /// Names of boxes whose saved strokes have been rebuilt since the last load; the paint
        /// handler skips these names so their strokes are not appended a second time.
        /// </summary>
        private ArrayList PictureboxGenerated = new ArrayList();
        /// <summary>
        /// The current resized stamp bitmap; DrawImage disposes the previous one before replacing
        /// it on every image it handles.
        /// </summary>
        Bitmap _image;
        Bitmap _originalImage;
        /// <summary>
        /// Index into arImage of the image picked by SelectImage, or -1 when none; static, so
        /// shared by all instances.
        /// </summary>
        private static int ImageMoveIndex;
        /// <summary>
        /// Kind stored with the next placed image: "Image 1" maps to CrossPath and "Image 2" to
        /// TickPath in DrawImage.
        /// </summary>
        private static string strImageObjectID;
        /// <summary>
        /// imageObjectID, arImage and ImageSenderArray hold, at the same index, an image's kind,
        /// its top-left point and the box that owns it.
        /// </summary>
        private ArrayList imageObjectID = new ArrayList();
        private ArrayList arImage = new ArrayList();
        /// <summary>
        /// Scratch rectangle reused by the image hit tests; it is always set to 100 by 100 from the
        /// image's stored point.
        /// </summary>
        Rectangle rec;
        private ArrayList ImageSenderArray = new ArrayList();
        /// <summary>
        /// Tool mode string compared by the handlers: "Line", "Pointer", "Text", "Move", "pointer"
        /// and "GenerateAnnotations" are the values set here. It is static, so all instances share
        /// one mode.
        /// </summary>
        private static string m_SelectedToolButton;
        /// <summary>
        /// Never reassigned in this class, so the pen branches in MouseDown and MouseMove depend
        /// only on the mouse button.
        /// </summary>
        private string currentTool = "P";
        /// <summary>
        /// Last mouse position; it is the far corner of a pointer selection and the reference point
        /// from which move deltas are measured.
        /// </summary>
        private System.Drawing.Point lastPoint = new System.Drawing.Point(0, 0);
        /// <summary>
        /// Only slots 1 and 2 are touched; slot 1 is created on the first left press.
        /// </summary>
        private GraphicsPath[] mousePath = new GraphicsPath[50 + 1];
        private int lastX;
        private int lastY;
        private System.Drawing.Point startPoint = new System.Drawing.Point(0, 0);
        /// <summary>
        /// Live copy of the stroke being drawn, painted by pictureBox_Paint on every repaint and
        /// cleared when the mouse leaves a box.
        /// </summary>
        ArrayList ar = null;
        /// <summary>
        /// Selection rectangle built from startPoint and lastPoint; btnDelete_Click acts only when
        /// its width is nonzero.
        /// </summary>
        Rectangle NetRectangle;
        /// <summary>
        /// FinalList[i] is the PictureBox that owns the stroke graphicsList[i]; the two lists must
        /// always have matching counts and order.
        /// </summary>
        private ArrayList FinalList = new ArrayList();
        private ArrayList graphicsList;
        private ArrayList indexAt;
        private ArrayList deleteIndexAt;
        private static PictureBox CurrentPix = null;
        /// <summary>
        /// Output of CreateObjects, overwritten on each call, so callers read AreaRegion
        /// immediately after building it.
        /// </summary>
        private GraphicsPath AreaPath = null;
        private Region AreaRegion = null;
        /// <summary>
        /// Table used when saving; it is replaced by the loaded GraphicsDetails table in
        /// LoadXMLGraphics.
        /// </summary>
        private DataTable dtGraphicsDetails = null;
        private DataColumn dcGraphicsColumn = null;
        private DataRow drGraphicsRow = null;
        private DataTable dtAnnotationDetails = null;
        private DataColumn dcAnnotationDetails = null;
        private DataRow drAnnotationDetails = null;
        /// <summary>
        /// Points of the stroke in progress. On release this same list object is stored in
        /// graphicsList, which is why DrawPolygon allocates a new list at the next press instead of
        /// clearing this one.
        /// </summary>
        private ArrayList pointArray = null;
        /// <summary>
        /// Loaded stroke rows, queried to rebuild strokes and to pick per-segment colours; null
        /// until a load, or when the file has no GraphicsDetails table.
        /// </summary>
        private DataTable dtGraphicPointsDetails = null;
        /// <summary>
        /// Index of the stroke picked by SelectAt, or -1; static like ImageMoveIndex.
        /// </summary>
        private static int MoveIndex;
        private DataTable dtPoint = null;
        private Color UserSelectedcolor = Color.Black;

        /// <summary>
        /// Position of the latest click or double-click, used to build the hit-test rectangles.
        /// </summary>
        private int CurrentLocationX, CurrentLocationY;
        /// <summary>
        /// Becomes "Done" at the first mouse release and is not reset here; moving is ignored until
        /// then.
        /// </summary>
        private string m_FinishedDraw = string.Empty;
        /// <summary>
        /// Name of the box in which the last pointer selection was released; delete acts only on
        /// strokes and images owned by that box.
        /// </summary>
        private static string strCurrentPictureBox = string.Empty;
        private static string strComments = string.Empty;
        private static int GraphicsPointCount = 0;
        private static int GraphicsImageCount = 0;
        private DataTable dtImageDetails = null;
        private DataColumn dcImageColumn = null;
        private DataRow drImageRow = null;
        private int loopCount = 0;
        ArrayList objRectangle = new ArrayList();
        /// <summary>
        /// All annotated boxes passed to the constructor, repainted after a load and walked when
        /// strokes are rebuilt.
        /// </summary>
        private ArrayList PictureboxID = new ArrayList();


        #region contructor

        /// <summary>
        /// Initializes a new instance of the Annotation_V_6 class.
        /// </summary>
        /// <param name="ar"></param>
        /// <param name="clrUserSelectedColor"></param>
        public Annotation_V_6(ArrayList ar, Color clrUserSelectedColor)
        {
            // Every constructor stores the box list and the user colour; only the four-argument
            // one also builds the save and annotation tables.
            graphicsList = new ArrayList();
            PictureboxID = ar;
            UserSelectedColor = clrUserSelectedColor;
            clr = clrUserSelectedColor;
        }

        /// <summary>
        /// Initializes a new instance of the Annotation_V_6 class.
        /// </summary>
        /// <param name="ar"></param>
        /// <param name="clrUserSelectedColor"></param>
        /// <param name="ImageMaskedPath"></param>
        public Annotation_V_6(ArrayList ar, Color clrUserSelectedColor, string ImageMaskedPath)
        {

            graphicsList = new ArrayList();
            PictureboxID = ar;
            UserSelectedColor = clrUserSelectedColor;
            // Static, so this masked-image path also changes what every other instance draws for
            // "Masked" entries.
            strMaskedImagePath = ImageMaskedPath;
        }

        /// <summary>
        /// Initializes a new instance of the Annotation_V_6 class.
        /// </summary>
        /// <param name="ar"></param>
        /// <param name="clrUserSelectedColor"></param>
        /// <param name="ImageList"></param>
        public Annotation_V_6(ArrayList ar, Color clrUserSelectedColor, ArrayList ImageList)
        {
            graphicsList = new ArrayList();
            PictureboxID = ar;
            UserSelectedColor = clrUserSelectedColor;
            // Static, so this list is shared by all instances.
            arImageList = ImageList;
        }

        /// <summary>
        /// Initializes a new instance of the Annotation_V_6 class.
        /// </summary>
        /// <param name="ar"></param>
        /// <param name="clrUserSelectedColor"></param>
        /// <param name="strTickPath"></param>
        /// <param name="strCrossPath"></param>
        public Annotation_V_6(ArrayList ar, Color clrUserSelectedColor, string strTickPath, string strCrossPath)
        {
            graphicsList = new ArrayList();
            PictureboxID = ar;
            UserSelectedColor = clrUserSelectedColor;
            TickPath = strTickPath;
            CrossPath = strCrossPath;
            clr = clrUserSelectedColor;
            
            // dtAnnotationDetails exists only after this call, so logAnnotationDetails needs an
            // instance built with this constructor.
            CreateXMLTable();
            createDTAnnotationDetails();
        }

        #endregion contructor

        /// <summary>
        /// This method sets the BtnPen button to selected state
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void btnPen_Click(object sender, EventArgs e)
        {
            // StartFigure on any existing path means the next added line starts a new figure
            // instead of joining the previous one.
            m_SelectedToolButton = "Line";
            if (mousePath[1] != null)
            {
                mousePath[1].StartFigure();
            }

            if (mousePath[2] != null)
            {
                mousePath[2].StartFigure();
            }
        }

        /// <summary>
        /// This method sets the BtnPointer button to selected state
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void btnPointer_Click(object sender, EventArgs e)
        {
            m_SelectedToolButton = "Pointer";
        }

        /// <summary>
        /// This method deletes the selected Annotation
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void btnDelete_Click(object sender, EventArgs e)
        {
            try
            {
                // A nonzero width means a pointer drag has set a selection rectangle in
                // pictureBox_MouseUp.
                if (NetRectangle.Size.Width != 0)
                {
                    int count = graphicsList.Count;
                    bool hitsSelection = false;
                    deleteIndexAt = new ArrayList();

                    /* This loop will gather all annotations done on the same PB and store indexes in a arraylist*/
                    for (int i = 0; i < FinalList.Count; i++)
                    {
                        PictureBox p = (PictureBox)FinalList[i];
                        string strPB = p.Name;
                        if (strCurrentPictureBox == strPB)
                        {
                            deleteIndexAt.Add(i);
                        }
                    }

                    // Each stroke's Region is rebuilt and tested against the selection. A hit
                    // stroke is emptied only if it belongs to the selected box. For example, with
                    // strokes 0 and 2 in box A, stroke 1 in box B and A selected, a selection
                    // crossing strokes 1 and 2 empties only stroke 2. Emptying keeps indexes
                    // stable, so the reverse walk stays valid.
                    for (int i = count - 1; i >= 0; --i)
                    {
                        CreateObjects((ArrayList)graphicsList[i]);
                        hitsSelection = AreaRegion.IsVisible(NetRectangle);//Check if the selected points are with in the drawn annotation

                        bool ownedBySelectedBox = false;
                        if (hitsSelection == true)//Check if the selected index is in the arraylist of already drawn annotations
                        {
                            foreach (int ownedIndex in deleteIndexAt)
                            {
                                if (ownedIndex == i)
                                {
                                    ownedBySelectedBox = true;
                                }
                            }

                            if (ownedBySelectedBox == true)
                            {
                                if (DeleteSelection(i) == true)//Remove point array from the list of the selected annotation index
                                {
                                }
                            }
                        }
                    }

                    // Images are tested against the same NetRectangle, which is not rebuilt until
                    // the loop below.
                    DeleteImage(sender);

                    // Rebuilds the selection from startPoint and lastPoint, which DeleteSelection
                    // zeroed if any stroke was removed, then repaints so removed strokes vanish.
                    for (int i = 0; i < deleteIndexAt.Count; i++)
                    {
                        NetRectangle = DrawRectangle.GetNormalizedRectangle(startPoint, lastPoint);
                        PictureBox p = (PictureBox)FinalList[i];
                        Graphics g = p.CreateGraphics();
                        ControlPaint.DrawFocusRectangle(g, NetRectangle);
                        p.Invalidate();
                        p.Refresh();
                    }
                }
                else
                {
                    MessageBox.Show("please Select Annotation to delete");
                }
            }
            catch (Exception ex)
            {
                // Every handler reports an exception this way together with its method name, so a
                // failure ends the current handler silently instead of reaching the caller.
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        ///  This method sets the Text tool as the current tool
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void btnCross_Click(object sender, EventArgs e)
        {
            // Text mode places one image at the next press; "Image 1" selects the cross picture in
            // DrawImage.
            m_SelectedToolButton = "Text";
            strImageObjectID = "Image 1";
        }

        /// <summary>
        ///  This method sets the Text tool as the current tool
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void btnTick_Click(object sender, EventArgs e)
        {
            // Same as the cross button, but "Image 2" selects the tick picture.
            m_SelectedToolButton = "Text";
            strImageObjectID = "Image 2";
        }

        /// <summary>
        /// This method performs file compression
        /// </summary>
        /// <param name="strFileName"></param>
        /// <param name="strZipName"></param>
        /// <param name="strPassword"></param>
        public static void ZipFiles(String strFileName, String strZipName, String strPassword)
        {
            // Uses DotNetZip; the file is stored under a folder named XML inside the archive.
            using (ZipFile zip = new ZipFile())
            {
                ZipEntry e = zip.AddFile(strFileName, "XML"); //zip entry selects folder name in the compressed file
                // The entry is stored without compression, and its password is set before Save
                // writes the archive.
                e.CompressionMethod = CompressionMethod.None;
                e.Password = strPassword;
                zip.Save(strZipName);
            }
        }

        /// <summary>
        /// This method performs file decompression
        /// </summary>
        /// <param name="strZipName"></param>
        /// <param name="path"></param>
        /// <param name="strPassword"></param>
        public static void UnZip(String strZipName, String path, String strPassword)
        {
            // Every entry is extracted into path with the one given password.
            using (ZipFile zip = ZipFile.Read(strZipName))
            {
                foreach (ZipEntry e in zip)
                {
                    e.ExtractWithPassword(path, strPassword);
                }
            }
        }

        /// <summary>
        /// This method loads the Annotation Graphics from the XML file
        /// </summary>
        /// <param name="FilePath"></param>
        public void LoadXMLGraphics(String FilePath)
        {
            try
            {

                // With this mode set, pictureBox_Paint rebuilds each box's strokes from the loaded
                // table the next time that box paints.
                m_SelectedToolButton = "GenerateAnnotations";

                // All three stroke lists are cleared together so they stay aligned.
                FinalList.Clear();
                graphicsList.Clear();
                PictureboxGenerated.Clear();
                CreateXMLTable();
                DataSet ds = new DataSet();
                XmlReaderSettings settings = new XmlReaderSettings();
                // DTD processing is prohibited and no resolver is set, so the reader neither
                // processes DTDs nor fetches external resources.
                settings.DtdProcessing = DtdProcessing.Prohibit;
                settings.XmlResolver = null;
                using (XmlReader reader = XmlReader.Create(FilePath, settings))
                {
                    // WriteXml writes no schema, so ReadXml infers every column as a string; this
                    // is why the Select filters quote numbers and values pass through
                    // Convert.ToInt32.
                    ds.ReadXml(reader);
                }
                // If the file has no GraphicsDetails element, both fields become null and the
                // rebuild finds nothing.
                dtGraphicsDetails = ds.Tables["GraphicsDetails"];
                // Both names now refer to the same table object.
                dtGraphicPointsDetails = dtGraphicsDetails;

                imageObjectID.Clear();
                ImageSenderArray.Clear();
                arImage.Clear();
                CreateImageXMLTable();
                dtImageDetails = ds.Tables["ImageDetails"];

                // Images, unlike strokes, are restored immediately into the three image lists.
                generateImageGraphics();

                // Repainting every box triggers the lazy stroke rebuild in pictureBox_Paint.
                for (int i = 0; i < PictureboxID.Count; i++)
                {
                    PictureBox pBox = (PictureBox)PictureboxID[i];

                    pBox.Invalidate();
                    pBox.Refresh();
                }
            }
            catch (Exception e)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, e);
            }
        }


        private void CreateImageXMLTable()
        {
            try
            {
                // Column order matters: generateImageGraphics reads PictureBoxID, ImageObjectID,
                // pointX and pointY by positions 1 to 4.
                dtImageDetails = new DataTable("ImageDetails");
                dcImageColumn = new DataColumn();
                dcImageColumn.ColumnName = "Index";
                dtImageDetails.Columns.Add(dcImageColumn);
                dcImageColumn = new DataColumn();
                dcImageColumn.ColumnName = "PictureBoxID";
                dtImageDetails.Columns.Add(dcImageColumn);
                dcImageColumn = new DataColumn();
                dcImageColumn.ColumnName = "ImageObjectID";
                dtImageDetails.Columns.Add(dcImageColumn);
                dcImageColumn = new DataColumn();
                dcImageColumn.ColumnName = "pointX";
                dtImageDetails.Columns.Add(dcImageColumn);
                dcImageColumn = new DataColumn();
                dcImageColumn.ColumnName = "pointY";
                dtImageDetails.Columns.Add(dcImageColumn);
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        private bool DeleteSelection(int index)
        {
            bool bReturn = false;
            try
            {
                graphicsList.RemoveAt(index);
                // The entry is replaced in place rather than removed, so graphicsList stays
                // index-aligned with FinalList, whose entry at the same index names the picture
                // box of the stroke. An empty list takes its place.
                graphicsList.Insert(index, new ArrayList());

                // Zeroing both points makes the rectangle that btnDelete_Click rebuilds afterwards
                // a zero-size one at the origin.
                startPoint.X = 0;
                startPoint.Y = 0;
                lastPoint.X = 0;
                lastPoint.Y = 0;

                // True unless the removal threw; the exception is reported and false is returned.
                bReturn = true;

            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
            return bReturn;
        }

        private void MoveObjects(int deltaX, int deltaY)
        {
            try
            {
                // -1 means SelectAt found no stroke under the double-click.
                if (MoveIndex != -1)
                {
                    ArrayList strokePoints = (ArrayList)graphicsList[MoveIndex];
                    int cnt = strokePoints.Count;

                    for (int i = 0; i < cnt; ++i)
                    {
                        // The offset is measured from lastPoint, which pictureBox_MouseMove
                        // updates only after this call, so each event shifts the stroke by the
                        // distance moved since the previous event. For example, with lastPoint at
                        // (100,100) and the mouse at (104,97), every point moves by (4,-3).
                        int x = deltaX - lastPoint.X;
                        int y = deltaY - lastPoint.Y;
                        Point p = new Point(((Point)strokePoints[i]).X + x, ((Point)strokePoints[i]).Y + y);
                        strokePoints[i] = p;

                    }

                    graphicsList.RemoveAt(MoveIndex);
                    graphicsList.Insert(MoveIndex, strokePoints);

                    PictureBox pBox = (PictureBox)PictureboxID[MoveIndex];
                    pBox.Invalidate();
                }
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        private void addPoint(int x1, int y1)
        {
            try
            {
                // pointArray becomes the stored stroke on release, while ar is the copy painted
                // live.
                pointArray.Add(new Point(x1, y1));
                ar.Add(new Point(x1, y1));
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        private void DrawPolygon(int x, int y)
        {
            try
            {
                // Fresh lists are allocated on each press, so the previous stroke's list, already
                // held in graphicsList, is not altered.
                pointArray = new ArrayList();
                pointArray.Add(new System.Drawing.Point(x, y));  //(x, y)  -> Start position

                ar = new ArrayList();
                ar.Add(new System.Drawing.Point(x, y));  //(x, y)  -> Start position
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        private void SelectAt(object sender)
        {
            try
            {
                // Starts with no stroke picked; only a hit in the clicked box sets MoveIndex.
                MoveIndex = -1;

                PictureBox s = (PictureBox)sender;

                int count = graphicsList.Count;
                bool hitsSelection = false;
                deleteIndexAt = new ArrayList();

                /* This loop will gather all annotations done on the same PB and store indexes in a arraylist*/
                for (int i = 0; i < FinalList.Count; i++)
                {
                    PictureBox p = (PictureBox)FinalList[i];
                    string strPB = p.Name;
                    if (s.Name == strPB)
                    {
                        deleteIndexAt.Add(i);
                    }
                }

                // Tests a 20 by 20 area from the double-click against each stroke. Because the
                // walk descends and a later hit overwrites the result, the lowest-index hit wins:
                // if strokes 1 and 3 both contain the click, MoveIndex ends as 1.
                for (int i = count - 1; i >= 0; --i)
                {
                    CreateObjects((ArrayList)graphicsList[i]);
                    startPoint.X = CurrentLocationX;
                    startPoint.Y = CurrentLocationY;
                    // This leaves lastPoint 20 pixels off the click; SelectImage, called next by
                    // the double-click handler, moves it back to the click.
                    lastPoint.X = CurrentLocationX + 20;
                    lastPoint.Y = CurrentLocationY + 20;
                    NetRectangle = DrawRectangle.GetNormalizedRectangle(startPoint, lastPoint);

                    hitsSelection = AreaRegion.IsVisible(NetRectangle);//Check if the selected points are with in the drawn annotation

                    bool ownedByClickedBox = false;
                    if (hitsSelection == true)
                    {
                        foreach (int ownedIndex in deleteIndexAt)
                        {
                            if (ownedIndex == i)
                            {
                                ownedByClickedBox = true;
                            }
                        }

                        if (ownedByClickedBox == true)
                        {
                            MoveIndex = i;
                        }
                    }
                }

                // Draws the focus rectangle and forces repaints so the selection outline appears.
                for (int i = 0; i < deleteIndexAt.Count; i++)
                {
                    NetRectangle = DrawRectangle.GetNormalizedRectangle(startPoint, lastPoint);
                    PictureBox p = (PictureBox)FinalList[i];
                    Graphics g = p.CreateGraphics();
                    ControlPaint.DrawFocusRectangle(g, NetRectangle);
                    p.Invalidate();
                    p.Refresh();
                }
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        /// This method writes the data into the XML file
        /// </summary>
        /// <param name="FilePath"></param>
        public void Graphics_WriteXML(String FilePath)
        {
            try
            {
                DataSet ds = new DataSet();

                // The stroke table is added only when strokes exist; otherwise the file carries
                // images only, or nothing.
                if (graphicsList.Count > 0)
                {
                    CreateXMLTable();
                    // One row is written per point, with Index as the 1-based stroke number that
                    // groups points on load. An emptied stroke produces no rows, so its number is
                    // absent from the file.
                    for (int i = 0; i < graphicsList.Count; i++)
                    {
                        if (FinalList.Count > 0)
                        {
                            PictureBox pBox = (PictureBox)FinalList[i];

                            ArrayList al = (ArrayList)graphicsList[i];
                            IEnumerator iEnum = al.GetEnumerator();
                            int PointX = 0;
                            int PointY = 0;
                            while (iEnum.MoveNext())
                            {
                                PointX = ((Point)iEnum.Current).X;
                                PointY = ((Point)iEnum.Current).Y;

                                drGraphicsRow = dtGraphicsDetails.NewRow();
                                drGraphicsRow["Index"] = i + 1;
                                drGraphicsRow["PictureBoxID"] = pBox.Name;
                                drGraphicsRow["pointX"] = PointX;
                                drGraphicsRow["pointY"] = PointY;
                                // Every row gets the current colour, so all saved strokes take the
                                // colour selected at save time; opaque black, for example, is
                                // stored as -16777216.
                                drGraphicsRow["RGB"] = UserSelectedColor.ToArgb();

                                dtGraphicsDetails.Rows.Add(drGraphicsRow);
                            }
                        }
                    }

                    // A copy is added so the instance's table is not tied to this DataSet.
                    ds.Tables.Add(dtGraphicsDetails.Copy());
                }

                // One row is written per placed image, including deleted ones, which still sit at
                // (0,0).
                if (arImage.Count > 0)
                {
                    CreateImageXMLTable();
                    for (int i = 0; i < arImage.Count; i++)
                    {
                        if (ImageSenderArray.Count > 0)
                        {

                            PictureBox pBox = (PictureBox)ImageSenderArray[i];

                            int PointX = 0;
                            int PointY = 0;
                            Point point = (Point)arImage[i];
                            string objID = (string)imageObjectID[i];

                            {
                                PointX = point.X;
                                PointY = point.Y;


                                drImageRow = dtImageDetails.NewRow();
                                drImageRow["Index"] = i + 1;
                                drImageRow["PictureBoxID"] = pBox.Name;
                                drImageRow["ImageObjectID"] = objID;
                                drImageRow["pointX"] = PointX;
                                drImageRow["pointY"] = PointY;

                                dtImageDetails.Rows.Add(drImageRow);
                            }
                        }
                    }
                    ds.Tables.Add(dtImageDetails.Copy());
                }
                // The file is written even when neither table was added.
                ds.WriteXml(FilePath);
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        /// This method creates the DataTable that will contain the Annotation graphics data
        /// </summary>
        private void CreateXMLTable()
        {
            try
            {
                // Column order matters: CreatePoints and DrawGraphics read pointX, pointY and RGB
                // by positions 2, 3 and 4.
                dtGraphicsDetails = new DataTable("GraphicsDetails");
                dcGraphicsColumn = new DataColumn();
                dcGraphicsColumn.ColumnName = "Index";
                dtGraphicsDetails.Columns.Add(dcGraphicsColumn);
                dcGraphicsColumn = new DataColumn();
                dcGraphicsColumn.ColumnName = "PictureBoxID";
                dtGraphicsDetails.Columns.Add(dcGraphicsColumn);
                dcGraphicsColumn = new DataColumn();
                dcGraphicsColumn.ColumnName = "pointX";
                dtGraphicsDetails.Columns.Add(dcGraphicsColumn);
                dcGraphicsColumn = new DataColumn();
                dcGraphicsColumn.ColumnName = "pointY";
                dtGraphicsDetails.Columns.Add(dcGraphicsColumn);
                dcGraphicsColumn = new DataColumn();
                dcGraphicsColumn.ColumnName = "RGB";
                dtGraphicsDetails.Columns.Add(dcGraphicsColumn);
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        private void createDTAnnotationDetails()
        {
            try
            {
                // This table shares the name GraphicsDetails, has no Index column, adds a
                // LindWidth column, and is filled by logAnnotationDetails.
                dtAnnotationDetails = new DataTable("GraphicsDetails");
                dcAnnotationDetails = new DataColumn();
                dcAnnotationDetails.ColumnName = "PictureBoxID";
                dtAnnotationDetails.Columns.Add(dcAnnotationDetails);
                dcAnnotationDetails = new DataColumn();
                dcAnnotationDetails.ColumnName = "pointX";
                dtAnnotationDetails.Columns.Add(dcAnnotationDetails);
                dcAnnotationDetails = new DataColumn();
                dcAnnotationDetails.ColumnName = "pointY";
                dtAnnotationDetails.Columns.Add(dcAnnotationDetails);
                dcAnnotationDetails = new DataColumn();
                dcAnnotationDetails.ColumnName = "RGB";
                dtAnnotationDetails.Columns.Add(dcAnnotationDetails);
                dcAnnotationDetails = new DataColumn();
                dcAnnotationDetails.ColumnName = "LindWidth";
                dtAnnotationDetails.Columns.Add(dcAnnotationDetails);
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        private void logAnnotationDetails(string picBoxName, int X, int Y, int RGB, int Width)
        {
            // There is no try block here, so calling this before createDTAnnotationDetails has run
            // throws to the caller.
            drAnnotationDetails = dtAnnotationDetails.NewRow();
            drAnnotationDetails["PictureBoxID"] = picBoxName;
            drAnnotationDetails["pointX"] = X;
            drAnnotationDetails["pointY"] = Y;
            drAnnotationDetails["RGB"] = RGB;
            drAnnotationDetails["LindWidth"] = Width;

            dtAnnotationDetails.Rows.Add(drAnnotationDetails);
        }

        private void LoadAnnotations(string PictureboxName, Graphics g, Color clr, object sender)
        {
            // Loading delegates entirely to CreatePoints.
            CreatePoints(PictureboxName, g, clr, sender);
        }

        private void CreatePoints(string PictureboxName, Graphics g, Color clr, object sender)
        {
            try
            {
                PictureBox p = (PictureBox)sender;
                string strPB = p.Name;
                // Rows are rebuilt only when the box being loaded is the box that is painting, so
                // each box restores its own strokes from within its own Paint event.
                if (strPB == PictureboxName)
                {
                    DataRow[] dr = null;
                    DataRow[] drPBID = dtGraphicPointsDetails.Select("PictureBoxID='" + PictureboxName + "'");


                    // dtPoint has only an Index column, so ImportRow keeps just each row's stroke
                    // number.
                    dtPoint = new DataTable();
                    dtPoint.Columns.Add("Index");

                    foreach (DataRow pointRow in drPBID)
                    {
                        dtPoint.ImportRow(pointRow);
                    }

                    DataView dv = dtPoint.DefaultView;

                    // Distinct stroke numbers are kept in first-seen order; for rows with Index 1,
                    // 1, 1, 3, 3 this yields strokes "1" and "3".
                    DataTable strokeNumbers = dv.ToTable(true, "Index");

                    for (int i = 0; i < strokeNumbers.Rows.Count; i++)
                    {
                        dr = dtGraphicPointsDetails.Select("PictureBoxID='" + PictureboxName + "' and Index= '" + strokeNumbers.Rows[i].ItemArray[0] + "'");

                        if (dr.Length > 0)
                        {
                            pointArray = new ArrayList();

                            for (int j = 0; j < dr.Length; j++)
                            {
                                // Columns 2 and 3 are pointX and pointY in the loaded table.
                                int x = Convert.ToInt32(dr[j].ItemArray[2]);
                                int y = Convert.ToInt32(dr[j].ItemArray[3]);

                                pointArray.Add(new Point(x, y));
                            }

                            int cnt = graphicsList.Count;

                            // The stroke goes to the end of both lists with the painting box as
                            // owner, keeping them aligned. The name is recorded so later paints
                            // skip this box.
                            FinalList.Insert(cnt, sender);
                            graphicsList.Insert(cnt, pointArray);
                            PictureboxGenerated.Add(PictureboxName);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        private void Draw(Graphics g, object sender)
        {
            try
            {
                PictureBox s = (PictureBox)sender;

                // Collects the indexes of strokes owned by the painting box; the selection outline
                // is drawn only in the box holding the current selection.
                indexAt = new ArrayList();
                for (int i = 0; i < FinalList.Count; i++)
                {
                    PictureBox p = (PictureBox)FinalList[i];
                    string strPB = p.Name;
                    if (s.Name == strPB)
                    {
                        indexAt.Add(i);
                        if (strCurrentPictureBox == strPB)
                        {
                            ControlPaint.DrawFocusRectangle(g, NetRectangle);
                        }
                    }
                }

                for (int i = 0; i < indexAt.Count; i++)
                {
                    int strokeIndex = (int)indexAt[i];
                    ArrayList arValue = (ArrayList)graphicsList[strokeIndex];
                    // Entries with fewer than two points are skipped: a press without movement
                    // stores one point, and a deleted stroke is empty.
                    if (arValue.Count > 1)
                    {
                        DrawGraphics(g, arValue, UserSelectedColor);
                    }
                }
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        private void DrawGraphics(Graphics g, ArrayList ar, Color clr)
        {
            try
            {
                // Strokes are drawn as consecutive line segments between stored points, with a
                // fixed width of 2.
                int currentX = 0;
                int currentY = 0;

                g.SmoothingMode = SmoothingMode.AntiAlias;

                int x, y;
                Pen p = null;

                IEnumerator arEnum = ar.GetEnumerator();
                if (arEnum.MoveNext())
                {
                    currentX = ((System.Drawing.Point)arEnum.Current).X;
                    currentY = ((System.Drawing.Point)arEnum.Current).Y;
                }

                while (arEnum.MoveNext())
                {
                    x = ((System.Drawing.Point)arEnum.Current).X;
                    y = ((System.Drawing.Point)arEnum.Current).Y;

                    // Each segment's colour comes from the first loaded row whose point matches
                    // the segment's start, in any box or stroke. For example, a start at (10,20)
                    // matching a row with RGB -65536 gives opaque red. Without a match, the
                    // previous segment's pen is kept, or clr on the first segment.
                    if (dtGraphicPointsDetails != null)
                    {
                        DataRow[] dr = null;
                        dr = dtGraphicPointsDetails.Select("pointX='" + currentX + "' and pointY= '" + currentY + "'");

                        if (dr.Length > 0)
                        {
                            int rgb = Convert.ToInt32(dr[0].ItemArray[4]);
                            Color myColor = Color.FromArgb(rgb);
                            p = new Pen(myColor, 2.0f); //Code to set pen width
                        }
                        else if (p == null)
                        {
                            p = new Pen(clr, 2.0f); //Code to set pen width
                        }
                    }
                    else
                    {
                        p = new Pen(clr, 2.0f); //Code to set pen width
                    }

                    g.DrawLine(p, currentX, currentY, x, y);
                    currentX = x;
                    currentY = y;
                }
                // Only the pen held at the end is disposed here.
                p.Dispose();
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        private void CreateObjects(ArrayList pArray)
        {
            try
            {
                // Joins the points into a path and closes the figure, so the region covers the
                // area enclosed by the stroke with its last point joined back to the first.
                AreaPath = new GraphicsPath();
                int currentX = 0;
                int currentY = 0;

                IEnumerator arEnum = pArray.GetEnumerator();
                int x, y;

                if (arEnum.MoveNext())
                {
                    currentX = ((System.Drawing.Point)arEnum.Current).X;
                    currentY = ((System.Drawing.Point)arEnum.Current).Y;
                }

                //This will put the values in the array of graphics
                while (arEnum.MoveNext())
                {
                    x = ((System.Drawing.Point)arEnum.Current).X;
                    y = ((System.Drawing.Point)arEnum.Current).Y;
                    AreaPath.AddLine(currentX, currentY, x, y);
                    currentX = x;
                    currentY = y;
                }

                AreaPath.CloseFigure();
                AreaRegion = new Region(AreaPath);
                // The widened outline is added, so a straight stroke, which encloses no area, can
                // be hit as well.
                using (Pen widenPen = new Pen(Color.Black, 2.0f))
                {
                    AreaPath.Widen(widenPen);
                }
                AreaRegion.Union(AreaPath);
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        private void DrawImage(Graphics g, object sender)
        {
            try
            {
                // Stamps default to 50 by 50 pixels; the "Masked" kind is sized 200 by 75.
                int _imgWidth = 50;
                int _imgHeight = 50;

                PictureBox s = (PictureBox)sender;

                for (int i = 0; i < ImageSenderArray.Count; i++)
                {
                    string strObjectID = (string)imageObjectID[i];
                    string imgPath = string.Empty;

                    if (strObjectID == "Image 1")
                    {
                        imgPath = CrossPath;
                    }
                    else if (strObjectID == "Image 2")
                    {
                        imgPath = TickPath;
                    }
                    else if (strObjectID == "Masked")
                    {
                        imgPath = strMaskedImagePath;

                        _imgWidth = 200;
                        _imgHeight = 75;
                    }

                    // The file is loaded and scaled for each entry on every paint. The clone is
                    // kept because both the loaded image and the scaled bitmap are disposed when
                    // the using blocks end.
                    using (Image _img = Image.FromFile(imgPath))
                    {
                        _originalImage = (Bitmap)_img;
                        using (Bitmap resized = new Bitmap(_originalImage, new Size(_imgWidth, _imgHeight)))
                        {
                            if (_image != null)
                            {
                                _image.Dispose();
                            }
                            _image = (Bitmap)resized.Clone();
                        }
                    }

                    int imgX = 0;
                    int ImgY = 0;

                    PictureBox pBox = (PictureBox)ImageSenderArray[i];

                    // Only images owned by the painting box are drawn, matched by box name.
                    if (s.Name == pBox.Name)
                    {
                        Point point = (Point)arImage[i];

                        // A point with a zero X or Y is not drawn. Deleted images are stored as
                        // (0,0), and this also hides an image placed exactly on the top or left
                        // edge.
                        if (point.X != 0 && point.Y != 0)
                        {
                            imgX = point.X;
                            ImgY = point.Y;
                            g.DrawImage(_image, new Point(point.X, point.Y));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        private void generateImageGraphics()
        {
            try
            {
                // Null when the loaded file has no ImageDetails element.
                if (dtImageDetails != null)
                {
                    DataRow[] dr = dtImageDetails.Select();

                    if (dr.Length > 0)
                    {
                        for (int i = 0; i < dr.Length; i++)
                        {
                            // Positions 3 and 4 hold pointX and pointY, 1 the box name and 2 the
                            // image kind.
                            int pointX = Convert.ToInt32(dr[i].ItemArray[3]);
                            int pointY = Convert.ToInt32(dr[i].ItemArray[4]);
                            arImage.Add(new Point(pointX, pointY));

                            // Only the Name of each new PictureBox is set, because owners are
                            // matched by name when drawing, selecting and deleting.
                            PictureBox pbObject = new PictureBox();
                            pbObject.Name = (string)dr[i].ItemArray[1];
                            ImageSenderArray.Insert(i, pbObject);
                            imageObjectID.Insert(i, (string)dr[i].ItemArray[2]);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        private void SelectImage(object sender)
        {
            try
            {
                ImageMoveIndex = -1;

                PictureBox CurrentPix = (PictureBox)sender;

                bool foundAt = false;

                // Builds a 35 by 35 area from the click, then sets lastPoint back to the click so
                // the first move starts there.
                startPoint.X = CurrentLocationX;
                startPoint.Y = CurrentLocationY;
                lastPoint.X = CurrentLocationX + 35;
                lastPoint.Y = CurrentLocationY + 35;
                NetRectangle = DrawRectangle.GetNormalizedRectangle(startPoint, lastPoint);
                // lastPoint goes back to the click, so the first move starts there.
                lastPoint.X = CurrentLocationX;
                lastPoint.Y = CurrentLocationY;

                PictureBox s = (PictureBox)sender;

                // An image counts as hit when the click area meets the 100 by 100 area from its
                // stored point. For example, an image at (50,60) covers x 50 to 150 and y 60 to
                // 160, so a click at (140,150) selects it. The first hit in list order wins.
                for (int i = 0; i < ImageSenderArray.Count; i++)
                {
                    PictureBox pBoxImg = (PictureBox)ImageSenderArray[i];
                    if (s.Name == pBoxImg.Name)
                    {
                        Point point = (Point)arImage[i];
                        rec.X = point.X;
                        rec.Y = point.Y;
                        rec.Width = 100;
                        rec.Height = 100;
                        foundAt = rec.IntersectsWith(NetRectangle);

                        if (foundAt == true)
                        {
                            ImageMoveIndex = i;
                            break;
                        }
                    }
                }


            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        public void MoveImage(int deltaX, int deltaY)
        {
            try
            {
                // -1 means no image was picked; otherwise the image shifts by the mouse movement
                // since lastPoint, as in MoveObjects, and the loop body runs exactly once.
                if (ImageMoveIndex != -1)
                {
                    for (int i = 0; i < 1; ++i)
                    {
                        int x = deltaX - lastPoint.X;
                        int y = deltaY - lastPoint.Y;
                        Point p = new Point(((Point)arImage[ImageMoveIndex]).X + x, ((Point)arImage[ImageMoveIndex]).Y + y);
                        arImage[ImageMoveIndex] = p;

                    }
                }
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        private void DeleteImage(object sender)
        {
            try
            {

                bool foundAt = false;

                // Images in the selected box that meet the selection are replaced by (0,0) rather
                // than removed, keeping the three image lists aligned; DrawImage then skips them.
                for (int i = 0; i < ImageSenderArray.Count; i++)
                {
                    PictureBox s = (PictureBox)ImageSenderArray[i];

                    if (strCurrentPictureBox == s.Name)
                    {
                        Point point = (Point)arImage[i];
                        rec.X = point.X;
                        rec.Y = point.Y;
                        rec.Width = 100;
                        rec.Height = 100;
                        foundAt = rec.IntersectsWith(NetRectangle);

                        if (foundAt == true)
                        {
                            arImage.RemoveAt(i);
                            arImage.Insert(i, new Point(0, 0));
                            s.Invalidate();
                            s.Refresh();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        #region Events

        /// <summary>
        /// This method sets the user selected color
        /// </summary>
        /// <param name="clrSelected"></param>
        public void UserColor(Color clrSelected)
        {
            // Changes the fallback pen for drawing and the colour saved for every stroke on the
            // next write.
            UserSelectedColor = clrSelected;
        }

        public void LineWidth(int pensize)
        {
            iPenSize = pensize;
        }

        public void pictureBox_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            try
            {
                // A double-click enters Move mode and picks a stroke and an image under the
                // cursor; if both are hit, both move together. SelectAt must run before
                // SelectImage, which resets lastPoint to the click.
                CurrentLocationX = e.X;
                CurrentLocationY = e.Y;

                m_SelectedToolButton = "Move";
                SelectAt(sender);
                SelectImage(sender);
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        public void pictureBox_MouseClick(object sender, MouseEventArgs e)
        {
            try
            {

                CurrentLocationX = e.X;
                CurrentLocationY = e.Y;

                // A single click in Move mode ends the move: it clears the selection and sets the
                // lowercase value "pointer", which matches none of the handlers' tool tests.
                if (m_SelectedToolButton == "Move")
                {
                    startPoint.X = 0;
                    startPoint.Y = 0;
                    lastPoint.X = 0;
                    lastPoint.Y = 0;
                    NetRectangle = DrawRectangle.GetNormalizedRectangle(startPoint, lastPoint);

                    PictureBox pb = (PictureBox)sender;
                    Graphics g = pb.CreateGraphics();
                    ControlPaint.DrawFocusRectangle(g, NetRectangle);
                    m_SelectedToolButton = "pointer";
                    pb.Invalidate();
                    pb.Refresh();
                }
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        public void pictureBox_MouseUp(object sender, MouseEventArgs e)
        {
            try
            {
                int count = graphicsList.Count;

                // In every mode except Text, a left release stores the current point list. A press
                // and release in Pointer mode therefore stores a one-point stroke, which Draw
                // skips.
                if (m_SelectedToolButton != "Text")
                {
                    // A release with no stroke begun, such as a right click, stores nothing.
                    if (e.Button == MouseButtons.Left && pointArray != null)
                    {
                        FinalList.Insert(count, sender);
                        graphicsList.Insert(count, pointArray);
                    }
                }
                else
                    m_SelectedToolButton = "Line";

                PictureBox pb = null;

                // Completes the pointer selection from the press point to the release point and
                // records the owning box, which btnDelete_Click and Draw then use.
                if (m_SelectedToolButton == "Pointer")
                {
                    lastPoint.X = e.X;
                    lastPoint.Y = e.Y;
                    NetRectangle = DrawRectangle.GetNormalizedRectangle(startPoint, lastPoint);
                    strCurrentPictureBox = string.Empty;
                    pb = (PictureBox)sender;
                    strCurrentPictureBox = pb.Name;
                    CurrentPix = pb;
                }

                // From now on, MouseMove may move the picked objects while in Move mode.
                m_FinishedDraw = "Done";


            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        public void pictureBox_MouseDown(object sender, MouseEventArgs e)
        {
            try
            {
                // Any press outside Pointer mode resets the selection rectangle before drawing the
                // focus rectangle directly on the box.
                if (m_SelectedToolButton != "Pointer")
                {
                    PictureBox pb = (PictureBox)sender;
                    startPoint.X = 0;
                    startPoint.Y = 0;
                    lastPoint.X = 0;
                    lastPoint.Y = 0;
                    NetRectangle = DrawRectangle.GetNormalizedRectangle(startPoint, lastPoint);
                    Graphics g = pb.CreateGraphics();
                    ControlPaint.DrawFocusRectangle(g, NetRectangle);
                }

                // Since currentTool stays "P", every left press starts new point lists and a new
                // figure, whatever the tool.
                if (currentTool == "P" & e.Button == MouseButtons.Left)
                {
                    if (mousePath[1] == null)
                    {
                        mousePath[1] = new GraphicsPath();
                    }

                    mousePath[1].StartFigure();
                    DrawPolygon(e.X, e.Y);
                }
                // In Pointer mode the press point becomes the first corner of the selection
                // completed at release.
                if (m_SelectedToolButton == "Pointer")
                {
                    startPoint.X = e.X;
                    startPoint.Y = e.Y;
                }

                if (m_SelectedToolButton == "Text")
                {
                    startPoint.X = e.X;
                    startPoint.Y = e.Y;
                    PictureBox pBox = (PictureBox)sender;
                    arImage.Insert(arImage.Count, new Point(e.X, e.Y));
                    // ImageSenderArray.Count, taken before the Add below, equals the new entry's
                    // index as long as the three image lists have equal counts.
                    imageObjectID.Insert(ImageSenderArray.Count, strImageObjectID);
                    DrawImage(pBox.CreateGraphics(), sender);
                    ImageSenderArray.Add(sender);
                }
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }

        }

        public void pictureBox_MouseMove(object sender, MouseEventArgs e)
        {
            try
            {
                // Moves apply only in Move mode after a release has happened, and they shift both
                // the picked stroke and the picked image.
                if (m_SelectedToolButton == "Move" && m_FinishedDraw == "Done")
                {
                    MoveObjects(e.X, e.Y);
                    MoveImage(e.X, e.Y);
                }

                PictureBox pb = (PictureBox)sender;

                if (m_SelectedToolButton == "Line")
                {
                    if (currentTool == "P" & e.Button == MouseButtons.Left)
                    {
                        mousePath[1].AddLine(e.X, e.Y, e.X, e.Y);

                        int dist = (e.X - lastX) * (e.X - lastX) + (e.Y - lastY) * (e.Y - lastY);

                        if (dist < minDistance)
                        {
                        }

                        // Each left-button move in Line mode adds the cursor position to both
                        // point lists.
                        addPoint(e.X, e.Y);
                    }
                    lastX = e.X;
                    lastY = e.Y;
                }

                // Invalidating on every move makes Paint redraw the live stroke as it grows.
                pb.Invalidate();

                // lastPoint is updated after the moves above, so each move uses the previous
                // position as its reference.
                lastPoint.X = e.X;
                lastPoint.Y = e.Y;
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }


        public void pictureBox_Paint(object sender, PaintEventArgs e)
        {
            try
            {

                // Images are painted first, so strokes appear on top of them.
                if (arImage.Count > 0)
                {
                    DrawImage(e.Graphics, sender);
                }

                PictureBox pb = (PictureBox)sender;
                // The stroke in progress is drawn in the current colour before the stored strokes.
                DrawGraphics(e.Graphics, ar, UserSelectedColor);

                if (m_SelectedToolButton == "GenerateAnnotations" && loopCount == 0)
                {

                    // Boxes already rebuilt are skipped; CreatePoints acts only for the box that
                    // is painting, so each box restores its strokes in its own Paint event.
                    for (int i = 0; i < PictureboxID.Count; i++)
                    {
                        PictureBox pBox = (PictureBox)PictureboxID[i];

                        if (PictureboxGenerated.Contains(pBox.Name))
                        {
                            continue;
                        }

                        LoadAnnotations(pBox.Name, pBox.CreateGraphics(), Color.Black, sender);

                    }
                }

                // Stored strokes are drawn last, including those just rebuilt.
                if (graphicsList.Count > 0)
                {
                    Draw(e.Graphics, sender);
                }
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }

        public void pictureBox_MouseLeave(object sender, EventArgs e)
        {
            try
            {
                // Only the live list is cleared; the stroke list stored at release is a separate
                // object and is kept.
                if (ar != null)
                {
                    ar.Clear();
                    PictureBox pb = (PictureBox)sender;
                    pb.Invalidate();
                    pb.Refresh();
                }
            }
            catch (Exception ex)
            {
                HandledException(System.Reflection.MethodInfo.GetCurrentMethod().Name, ex);
            }
        }
        #endregion Events

        /// <summary>
        /// This method is the default handler for exceptions
        /// </summary>
        /// <param name="strEventName"></param>
        /// <param name="ex"></param>
        private void HandledException(string strEventName, Exception ex)
        {
        }
    }
}
