namespace Annotation
{
    using System;
    using System.Collections;
    using System.Data;
    using System.Drawing;
    using System.Drawing.Drawing2D;
    using System.Reflection;
    using System.Windows.Forms;
    using Ionic.Zip;

    /// <summary>
    /// 
    /// Apply Annotations on a Image (s) created by picture box dynamically.
    /// Allowed are Draw,Text,Delete,Move,Save,Tick,Cross.
    /// Annotation Points can be saved in .xml File. 
    /// Using DataSet Annotation points can be passed to consumed classes. 
    /// Saved Annotation points can be served later to this class(XMLPath).
    /// User can create minimum of one picturebox object - pictureBoxDrugOrder.
    /// 
    /// Initialization Format
    /// Annotation objAnnotation = new Annotation(new ArrayList()(){pictureBoxDrugOrder}, Color.Red,"<<Save XML File Name>>.xml");
    /// objAnnotation.btnDelete_Click,objAnnotation.btnPen_Click,objAnnotation.btnPointer_Click,objAnnotation.btnCross_Click,objAnnotation.btnTick_Click,…Etc. methods are to be called on btnDelete.Click, btnPen.Click,btnPointer.Click,btnCross.Click … Etc.
    /// pictureBoxDrugOrder have methods attached to existing MouseDown,MouseMove,MouseUp,Paint,MouseDoubleClick,MouseClick,MouseLeave. 
    /// They are to be attached to the mentioned method accordingly.
    /// pictureBoxDrugOrder.Paint += new System.Windows.Forms.PaintEventHandler(objAnnotation.pictureBox_Paint);
    /// pictureBoxDrugOrder.MouseDown += new System.Windows.Forms.MouseEventHandler(objAnnotation.pictureBox_MouseDown);
    /// pictureBoxDrugOrder.MouseMove += new System.Windows.Forms.MouseEventHandler(objAnnotation.pictureBox_MouseMove);
    /// pictureBoxDrugOrder.MouseUp += new System.Windows.Forms.MouseEventHandler(objAnnotation.pictureBox_MouseUp);
    /// pictureBoxDrugOrder.MouseDoubleClick += new System.Windows.Forms.MouseEventHandler(objAnnotation.pictureBox_MouseDoubleClick);
    /// pictureBoxDrugOrder.MouseClick += new System.Windows.Forms.MouseEventHandler(objAnnotation.pictureBox_MouseClick);
    /// </summary>
    public class Annotation_V_7
    {
        #region Initialize Value

        /// <summary>
        /// To determine wether draw for the pen begins
        /// </summary>
        private const int minDistance = 225;

        /// <summary>
        /// To Track User Selected Color
        /// </summary>
        private System.Drawing.Color UserSelectedColor;

        /// <summary>
        /// to be used in method where color change occur,
        /// as logic implemented right now has those calls
        /// as --> class reinitialization.
        /// </summary>
        private System.Drawing.Color clr;

        /// <summary>
        /// DataSet grouping of XML Data and Image.
        /// </summary>
        private System.Data.DataSet dsAnnotation = new System.Data.DataSet();

        /// <summary>
        /// Line width
        /// </summary>
        private int iPenSize = 1;

        /// <summary>
        /// List of colors
        /// </summary>
        private System.Collections.ArrayList colorList = new System.Collections.ArrayList();

        /// <summary>
        /// List of generated Picturebox. Usually called by by Load More Button.
        /// </summary>
        private System.Collections.ArrayList PictureboxGenerated = new System.Collections.ArrayList();

        /// <summary>
        /// To track old Color
        /// </summary>
        private System.Drawing.Color lastUsedColor;

        /// <summary>
        /// Most recently used image is opened
        /// </summary>
        private System.Drawing.Bitmap _image;

        /// <summary>
        /// Most original Image is opened.
        /// </summary>
        private System.Drawing.Bitmap _originalImage;

        /// <summary>
        /// To dertermine Image to be consider while applying to MoveImage Method
        /// </summary>
        private static int ImageMoveIndex;

        /// <summary>
        /// Image Object ID Holder
        /// </summary>
        private static string strImageObjectID;

        /// <summary>
        /// Holder for Rectangle parameter.
        /// </summary>
        private System.Drawing.Rectangle rec;

        /// <summary>
        /// Used in determining what Action should be performed ideally. Method called using this are
        /// SelectAt()
        /// SelectImage()
        /// DeleteImage()
        /// </summary>
        private static string m_SelectedToolButton;

        /// <summary>
        /// Set only in pictureBox_MouseUp, to the box of the last Pointer release. Like the other
        /// static fields (tool, current box name, move indices, image paths), it is shared by every
        /// instance in the process.
        /// </summary>
        private static System.Windows.Forms.PictureBox CurrentPix;

        /// <summary>
        /// To hold current image Path. store and retrieve Operations
        /// </summary>
        private static string strMaskedImagePath = string.Empty;

        /// <summary>
        /// To hold Tick Image Path. store and retrieve Operations
        /// </summary>
        private static string TickPath = string.Empty;

        /// <summary>
        /// To hold Cross Image Path. store and retrieve Operations
        /// </summary>
        private static string CrossPath = string.Empty;

        /// <summary>
        /// Temporary Holder for Images created dynamically.
        /// </summary>
        private static System.Collections.ArrayList arImageList = new System.Collections.ArrayList();

        /// <summary>
        /// Used for Moving Graphics to accommodate newly added 
        /// </summary>
        private static int MoveIndex;

        /// <summary>
        /// Track Current Picturebox Name
        /// </summary>
        private static string strCurrentPictureBox = string.Empty;

        /// <summary>
        /// Comments as being ignored now. Underdevelopment
        /// </summary>
        private static string strComments = string.Empty;

        /// <summary>
        /// Begining point of X Axis
        /// </summary>
        private int lastX;

        /// <summary>
        /// Begining point of Y Axis
        /// </summary>
        private int lastY;

        /// <summary>
        /// Array of mouse point.
        /// </summary>
        private System.Drawing.Drawing2D.GraphicsPath[] mousePath = new System.Drawing.Drawing2D.GraphicsPath[51];

        /// <summary>
        /// Shows current tool selected. Default is Pen.
        /// </summary>
        private string currentTool = "P";

        /// <summary>
        /// To hold Image
        /// </summary>
        private System.Collections.ArrayList ar;

        /// <summary>
        /// Obtain Normalized Rectangle
        /// </summary>
        private System.Drawing.Rectangle NetRectangle;

        /// <summary>
        /// To hold parent of Point from Point Array. to Point ArrayList
        /// </summary>
        private System.Collections.ArrayList graphicsList;

        /// <summary>
        /// Mainting Graphics Display Index
        /// </summary>
        private System.Collections.ArrayList indexAt;

        /// <summary>
        /// Graphic user color
        /// </summary>
        private System.Drawing.Color UserSelectedcolor = System.Drawing.Color.Black;

        /// <summary>
        /// Method to check wether Load is complete.
        /// </summary>
        private string m_FinishedDraw = string.Empty;

        /// <summary>
        /// Used to store Last position of Mouse
        /// </summary>
        private System.Drawing.Point lastPoint = new System.Drawing.Point(0, 0);

        /// <summary>
        /// Used to store Begining position of Mouse
        /// </summary>
        private System.Drawing.Point startPoint = new System.Drawing.Point(0, 0);

        /// <summary>
        /// Picturebox of each Graphics, in the same order as graphicsList.
        /// </summary>
        private System.Collections.ArrayList FinalList = new System.Collections.ArrayList();

        /// <summary>
        /// Deleting Action added
        /// </summary>
        private System.Collections.ArrayList deleteIndexAt;

        /// <summary>
        /// List of Nice geometric Path named Objects.
        /// </summary>
        private System.Drawing.Drawing2D.GraphicsPath AreaPath;

        /// <summary>
        /// Holding Area of Object Path
        /// </summary>
        private System.Drawing.Region AreaRegion;

        /// <summary>
        /// XML Data Holder Param
        /// </summary>
        private System.Data.DataTable dtGraphicsDetails;

        /// <summary>
        /// Data Column Object for temporary Hold.
        /// </summary>
        private System.Data.DataColumn dcGraphicsColumn;

        /// <summary>
        /// Data Row Object for temporary Hold.
        /// </summary>
        private System.Data.DataRow drGraphicsRow;

        /// <summary>
        /// Point Array List - to store selected points.
        /// </summary>
        private System.Collections.ArrayList pointArray;

        /// <summary>
        /// Graphics Holder Object 
        /// </summary>
        private System.Data.DataTable dtGraphicPointsDetails;

        /// <summary>
        /// Internal Data Table
        /// </summary>
        private System.Data.DataTable dtPoint;

        /// <summary>
        /// Used to Track Current X-location
        /// </summary>
        private int CurrentLocationX;

        /// <summary>
        /// Used to Track Current Y-location
        /// </summary>
        private int CurrentLocationY;

        /// <summary>
        /// Data Table Instance for internal Use
        /// </summary>
        private System.Data.DataTable dtImageDetails;

        /// <summary>
        /// For Use with Image Column Primitive Use
        /// </summary>
        private System.Data.DataColumn dcImageColumn;

        /// <summary>
        /// For Use with Image Primitive Use
        /// </summary>
        private System.Data.DataRow drImageRow;

        /// <summary>
        /// For Use with Image Primitive Use
        /// </summary>
        private System.Data.DataRow drGraphicsColor;

        /// <summary>
        /// Maintains loop counter
        /// </summary>
        private int loopCount = 0;

        /// <summary>
        /// Graphics Count for Point Working
        /// </summary>
        private static int GraphicsPointCount = 0;

        /// <summary>
        /// Graphics Count for Image Working
        /// </summary>
        private static int GraphicsImageCount = 0;

        private System.Collections.ArrayList objRectangle = new System.Collections.ArrayList();

        /// <summary>
        /// Maintaining Picturebox ArrayList Reference
        /// </summary>
        private System.Collections.ArrayList PictureboxID = new System.Collections.ArrayList();

        /// <summary>
        /// Maintaining Image ID
        /// </summary>
        private System.Collections.ArrayList imageObjectID = new System.Collections.ArrayList();

        /// <summary>
        /// Image Holder 
        /// </summary>
        private System.Collections.ArrayList arImage = new System.Collections.ArrayList();

        /// <summary>
        /// Maintaining Sender (Image Changed at)
        /// </summary>
        private System.Collections.ArrayList ImageSenderArray = new System.Collections.ArrayList();

        #endregion Initialize Value

        #region Constructors

        /// <summary>
        /// 
        /// Default Constructor all form Initialization Calls
        /// Annotation objAnnotation = new Annotation(new ArrayList()(){pictureBoxDrugOrder}, Color.Red,"AnnotationPoints.xml");
        /// Use GO To Definition over new Annotation to find these whereabouts.
        /// 
        /// </summary>
        /// <param name="ar">PictureBox ArrayList</param>
        /// <param name="clrUserSelectedColor">Color of Point, Pen-Selection, Available only (Red, Blue,Yellow,Green,White,Black, Used in form interface)</param>
        public Annotation_V_7(System.Collections.ArrayList ar, System.Drawing.Color clrUserSelectedColor)
        {
            this.graphicsList = new System.Collections.ArrayList();
            this.PictureboxID = ar;
            this.UserSelectedColor = clrUserSelectedColor;
            this.clr = clrUserSelectedColor;
        }

        /// <summary>
        /// Annotation objAnnotation = new Annotation(new ArrayList(){pictureBox}, Color.Red,MaskedImage.png);
        /// Use GO To Definition over new Annotation to find these whereabouts.
        /// </summary>
        /// <param name="ar">PictureBox ArrayList</param>
        /// <param name="clrUserSelectedColor">Color of Point, Pen-Selection, Available only (Red, Blue,Yellow,Green,White,Black, Used in form interface)</param>
        /// <param name="ImageMaskedPath">Masked Selector Image.</param>
        public Annotation_V_7(System.Collections.ArrayList ar, System.Drawing.Color clrUserSelectedColor, string ImageMaskedPath)
        {
            this.graphicsList = new System.Collections.ArrayList();
            this.PictureboxID = ar;
            this.UserSelectedColor = clrUserSelectedColor;
            strMaskedImagePath = ImageMaskedPath;
        }

        /// <summary>
        /// Multiple UserControl Constructor
        /// Annotation objAnnotation = new Annotation(new ArrayList(){picturebox1,picturebox2,picturebox3}, Color.Red,ArrayList(){"Image.png","XRayImage.png"});
        /// Use GO To Definition over new Annotation to find these whereabouts.
        /// </summary>
        /// <param name="ar">PictureBox ArrayList</param>
        /// <param name="clrUserSelectedColor">Color of Point, Pen-Selection, Available only (Red, Blue,Yellow,Green,White,Black, Used in form interface)</param>
        /// <param name="ImageList">ArrayList of Masked Cursor,XRay and other Required Images</param>
        public Annotation_V_7(System.Collections.ArrayList ar, System.Drawing.Color clrUserSelectedColor, System.Collections.ArrayList ImageList)
        {
            this.graphicsList = new System.Collections.ArrayList();
            this.PictureboxID = ar;
            this.UserSelectedColor = clrUserSelectedColor;
            arImageList = ImageList;
        }

        /// <summary>
        /// Maintain Tick or Cross for Phenobarbital Meds
        /// </summary>
        /// <param name="ar">PictureBox ArrayList</param>
        /// <param name="clrUserSelectedColor">Color of Point, Pen-Selection, Available only (Red, Blue,Yellow,Green,White,Black, Used in form interface)</param>
        /// <param name="strTickPath">Tick Image to be Marked on pictureBoxDrugOrder</param>
        /// <param name="strCrossPath">Cross Image to be Marked on pictureBoxDrugOrder</param>
        public Annotation_V_7(System.Collections.ArrayList ar, System.Drawing.Color clrUserSelectedColor, string strTickPath, string strCrossPath)
        {
            this.graphicsList = new System.Collections.ArrayList();
            this.PictureboxID = ar;
            this.UserSelectedColor = clrUserSelectedColor;
            // TickPath and CrossPath are static, so the latest instance built with this
            // constructor sets them for all instances.
            TickPath = strTickPath;
            CrossPath = strCrossPath;
            this.clr = clrUserSelectedColor;
            // Only this constructor creates the GraphicsDetails table. With the others, the table
            // is created by LoadXMLGraphics, Graphics_WriteXML or the first recorded point.
            this.CreateXMLTable();
        }

        #endregion Constructors

        #region Class Events

        /// <summary>
        /// Draw With Red Pencil
        /// </summary>
        public void btnPen_Click(object sender, EventArgs e)
        {
            // Tool names are compared case-sensitively throughout: Line, Pointer, Text, Move and
            // GenerateAnnotations.
            m_SelectedToolButton = "Line";

            // The mouse path should be cleared. it will create any junk if not cleared out.
            // The if (not null) condition assure there is no run time error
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
        /// Select a Marked Annotation from the Image and display rectangle for the same.
        /// </summary>
        public void btnPointer_Click(object sender, EventArgs e)
        {
            m_SelectedToolButton = "Pointer";
        }

        /// <summary>
        /// Discard Marked Annotation from Base
        /// </summary>
        public void btnDelete_Click(object sender, EventArgs e)
        {
            try
            {
                Size size = NetRectangle.Size;
                // A zero width means no Pointer drag since the last reset. A press outside Pointer
                // mode and a click ending Move both zero the rectangle.
                if (size.Width != 0)
                {
                    int ctr = this.graphicsList.Count;
                    bool boolIntersecting = false;
                    deleteIndexAt = new ArrayList();
                    for (int j = 0; j < FinalList.Count; j++)
                    {
                        PictureBox item = (PictureBox)FinalList[j];
                         string boxName = item.Name;

                        // strCurrentPictureBox is the box of the last Pointer release, so only
                        // strokes on that box can be deleted.
                        if (strCurrentPictureBox == boxName)
                        {
                            deleteIndexAt.Add(j);
                        }
                    }

                    // Runs from the end. DeleteSelection keeps the list length, so indices of the
                    // strokes still to check stay valid.
                    for (int i = ctr - 1; i >= 0; i--)
                    {
                        CreateObjects((ArrayList)graphicsList[i]);

                        // Any overlap between the selection and the stroke's region, including the
                        // area the stroke encloses, counts as a hit.
                        if (boolIntersecting = this.AreaRegion.IsVisible(this.NetRectangle))
                        {
                            bool ownedBySelectedBox = false;
                            foreach (int ownedIndex in deleteIndexAt)
                            {
                                if (ownedIndex == i)
                                    ownedBySelectedBox = true;
                            }
                            if (ownedBySelectedBox)
                            {
                                this.DeleteSelection(i);
                            }
                        }
                    }
                    /*
                     * Also Deletes Image.
                     * Delete all the Images shown on the selected Area.
                     * After deletion clear all selections and Refresh Picturebox
                     */
                    DeleteImage(sender);
                    for (int i = 0; i < deleteIndexAt.Count; i++)
                    {
                        // When DeleteSelection has run, startPoint and lastPoint are zero. This
                        // gives an empty selection, and the next Paint draws no frame.
                        this.NetRectangle = DrawRectangle.GetNormalizedRectangle(this.startPoint, this.lastPoint);
                        PictureBox pic = (PictureBox)FinalList[i];
                        Graphics g = pic.CreateGraphics();
                        ControlPaint.DrawFocusRectangle(g, NetRectangle);
                        pic.Invalidate();
                        pic.Refresh();
                    }
                }
                else
                {
                    MessageBox.Show("please Select Annotation to delete");
                }
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        // Cross Click
        public void btnCross_Click(object sender, EventArgs e)
        {
            // Cross and Tick share Text mode and differ only in the stamp ID. The next press in
            // the box places that stamp.
            m_SelectedToolButton = "Text";
            strImageObjectID = "Image 1";
        }

        // Tick Click
        public void btnTick_Click(object sender, EventArgs e)
        {
            m_SelectedToolButton = "Text";
            strImageObjectID = "Image 2";
        }

        /// <summary>
        /// The file is stored uncompressed under the folder XML inside the archive, so a.xml
        /// becomes XML/a.xml. The password is set on that entry.
        /// </summary>
        public static void ZipFiles(string strFileName, string strZipName, string strPassword)
        {
            using (ZipFile zip = new ZipFile())
            {
                ZipEntry e = zip.AddFile(strFileName, "XML");
                e.CompressionMethod = CompressionMethod.None;
                e.Password = strPassword;
                zip.Save(strZipName);
            }
        }

        public static void UnZip(string strZipName, string path, string strPassword)
        {

            using (ZipFile zip = ZipFile.Read(strZipName))
            {
                foreach (ZipEntry e in zip)
                {
                    // Entries keep their folder, so a file packed by ZipFiles lands in path\XML.
                    // DotNetZip's default action for an existing file throws rather than
                    // overwriting.
                    e.ExtractWithPassword(path, strPassword);
                }
            }
        }

        /// <summary>
        /// The Magic Method to apply with all objects for redraw.
        /// default Pen with Red is already applied. Later the color change is done based accordingly in Load Picturebox Event.
        /// </summary>
        /// <param name="FilePath">XML File Path</param>
        public void LoadXMLGraphics(string FilePath)
        {
            try
            {
                // GenerateAnnotations String used to Create X-Y Point.
                m_SelectedToolButton = "GenerateAnnotations";

                // Strokes are not rebuilt in this method; the next Paint of each box does it,
                // as loopCount and the list of loaded boxes are reset here.
                FinalList.Clear();
                this.graphicsList.Clear();
                this.PictureboxGenerated.Clear();
                this.loopCount = 0;

                this.CreateXMLTable();
                DataSet ds = new DataSet();
                // ReadXml infers the tables from the file. A file lacking one of them leaves that
                // table lookup null. A null ImageDetails is skipped by generateImageGraphics.
                ds.ReadXml(FilePath);
                this.dtGraphicsDetails = ds.Tables["GraphicsDetails"];
                // Loading and colour lookups share this one table object. Rows added later while
                // drawing or moving go into it as well.
                dtGraphicPointsDetails = dtGraphicsDetails;
                this.imageObjectID.Clear();
                this.ImageSenderArray.Clear();
                this.arImage.Clear();
                CreateImageXMLTable();

                this.dtImageDetails = ds.Tables["ImageDetails"];

                generateImageGraphics();

                for (int i = 0; i < PictureboxID.Count; i++)
                {
                    System.Windows.Forms.PictureBox item = (System.Windows.Forms.PictureBox)PictureboxID[i];
                    item.Invalidate();
                    item.Refresh();
                }
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        private void CreateImageXMLTable()
        {
            try
            {
                    // generateImageGraphics reads these columns by position: ItemArray[1] is
                    // PictureBoxID, [2] is ImageObjectID, and [3], [4] are the point. Keep this
                    // order.
                    this.dtImageDetails = new DataTable("ImageDetails");
                    this.dcImageColumn = new DataColumn();
                    this.dcImageColumn.ColumnName = "Index";
                    this.dtImageDetails.Columns.Add(this.dcImageColumn);

                    this.dcImageColumn = new DataColumn();
                    this.dcImageColumn.ColumnName = "PictureBoxID";
                    this.dtImageDetails.Columns.Add(this.dcImageColumn);

                    this.dcImageColumn = new DataColumn();
                    this.dcImageColumn.ColumnName = "ImageObjectID";
                    this.dtImageDetails.Columns.Add(this.dcImageColumn);

                    this.dcImageColumn = new DataColumn();
                    this.dcImageColumn.ColumnName = "pointX";
                    this.dtImageDetails.Columns.Add(this.dcImageColumn);

                    this.dcImageColumn = new DataColumn();
                    this.dcImageColumn.ColumnName = "pointY";
                    this.dtImageDetails.Columns.Add(this.dcImageColumn);
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        /// Delete Multiple Selected Object. Re-Use the code to further enhance delete.
        /// </summary>
        /// <param name="index">Index of the nearest object</param>
        /// <returns>bool value based on operation status.</returns>
        private bool DeleteSelection(int index)
        {
            bool blnRemove = false;
            try
            {
                // Removing and reinserting at the same index keeps graphicsList as long as
                // FinalList, so every later index still pairs with its picture box. An empty list
                // takes its place.
                this.graphicsList.RemoveAt(index);
                this.graphicsList.Insert(index, new ArrayList());
                this.startPoint.X = 0;
                this.startPoint.Y = 0;
                this.lastPoint.X = 0;
                this.lastPoint.Y = 0;

                blnRemove = true;
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
            return blnRemove;
        }

        /// <summary>
        /// Move Graphics from current location to second Location Point.
        /// Move Valid is for Single Picture only, for Multiple Picture Boxes remove Move Index and
        /// Set to do the recreation of Point Array.
        /// </summary>
        /// <param name="deltaX">Current User Annotation X-Axis</param>
        /// <param name="deltaY">Current User Annotation Y-Axis</param>
        private void MoveObjects(int deltaX, int deltaY)
        {
            try
            {
                /*
                 * Magic Center to MoveObjects.
                 * Move Valid is for Single Picture only, for Multiple Picture Boxes remove Move Index and
                 * Set to do the recreation of Point Array.
                 */
                if (MoveIndex != -1)
                {
                    // Moves the whole stroke that SelectAt chose; -1 means the double-click hit no
                    // stroke.
                    ArrayList pointsArrayList = (ArrayList)graphicsList[MoveIndex];
                    int pointCount = pointsArrayList.Count;
                    int strokeColor = 0;
                    int i = 0;

                    for (int tmpPoint = 0; tmpPoint < pointCount; tmpPoint++)
                    {
                        // Finds the stroke's colour: the first of its points that has a row
                        // supplies column 4 (RGB). Once strokeColor is non-zero, later points are
                        // not looked up.
                        if (strokeColor == 0)
                        {
                            if (this.dtGraphicsDetails != null)
                            {
                                DataRow[] dr = dtGraphicsDetails.Select("pointX='" + ((Point)pointsArrayList[i]).X + "' and pointY= '" + ((Point)pointsArrayList[i]).Y + "'");
                                if (dr != null)
                                {
                                    if (dr.Length > 0)
                                        strokeColor = System.Convert.ToInt32(dr[0].ItemArray[4]);
                                }
                            }
                        }
                        i++;
                    }
                    for (i = 0; i < pointCount; i++)
                    {
                        // The shift is the pointer travel since the last MouseMove, which left its
                        // position in lastPoint. With lastPoint (100,50) and the pointer at
                        // (104,47), every point moves by (+4,-3).
                        int deltaCalcX = deltaX - this.lastPoint.X;
                        int deltaCalcY = deltaY - this.lastPoint.Y;
                        Point pt = new Point(((Point)pointsArrayList[i]).X + deltaCalcX, ((Point)pointsArrayList[i]).Y + deltaCalcY);

                        // Each moved point gets a new row carrying the stroke's colour, so
                        // DrawGraphics' coordinate lookup still finds a colour at the new
                        // position. Rows for the old positions stay in the table.
                        this.addGraphicsColor(pt.X, pt.Y, 1, "", strokeColor);

                        pointsArrayList[i] = pt;
                    }
                    this.graphicsList.RemoveAt(MoveIndex);
                    this.graphicsList.Insert(MoveIndex, pointsArrayList);

                    PictureBox pic = (PictureBox)PictureboxID[MoveIndex];
                    pic.Invalidate();
                }
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        /// Hold the X-Y Point value in the Array List
        /// </summary>
        /// <param name="x1">X Axis</param>
        /// <param name="y1">Y Axis</param>
        private void addPoint(int x1, int y1)
        {
            try
            {
                // pointArray is the stroke stored in graphicsList on release. ar is the live copy
                // that Paint draws while the pen is down and that MouseLeave clears. Clearing ar
                // does not touch the stored stroke.
                this.pointArray.Add(new Point(x1, y1));
                this.ar.Add(new Point(x1, y1));
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }
        /// <summary>
        /// Get Mouse Down Position Here
        /// </summary>
        /// <param name="x">X Axis</param>
        /// <param name="y">Y Axis</param>
        private void DrawPolygon(int x, int y)
        {
            try
            {
                this.pointArray = new ArrayList();
                this.pointArray.Add(new Point(x, y));
                this.ar = new ArrayList();
                this.ar.Add(new System.Drawing.Point(x, y));
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        /// Select Annotation from Image1, Image2 ... Image n
        /// creates and Gets object(AreaPath) for all the mentioned images.
        /// drag mouse and hit.
        /// </summary>
        private void SelectAt(object sender)
        {
            try
            {
                int ctr = this.graphicsList.Count;
                MoveIndex = -1;
                PictureBox pic = (System.Windows.Forms.PictureBox)sender;
                bool boolIntersecting = false;
                deleteIndexAt = new ArrayList();
                // Only strokes on the double-clicked box can be selected; deleteIndexAt holds
                // their indices here.
                for (int i = 0; i < FinalList.Count; i++)
                {
                    PictureBox item = (PictureBox)FinalList[i];
                    string boxName = item.Name;

                    if (pic.Name == boxName)
                    {
                        deleteIndexAt.Add(i);
                    }
                }

                for (int i = ctr - 1; i >= 0; i--)
                {
                    CreateObjects((ArrayList)graphicsList[i]);
                    startPoint.X = CurrentLocationX;
                    startPoint.Y = CurrentLocationY;
                    // The double-click point is widened to a 20x20 box, so a click just off a thin
                    // stroke still hits. The loop runs from the last stroke down and keeps
                    // overwriting MoveIndex, so the lowest-numbered stroke that is hit is the one
                    // moved.
                    lastPoint.X = CurrentLocationX + 20;
                    lastPoint.Y = CurrentLocationY + 20;
                    NetRectangle = DrawRectangle.GetNormalizedRectangle(startPoint, lastPoint);

                    if (boolIntersecting = this.AreaRegion.IsVisible(this.NetRectangle))
                    {
                        bool ownedByClickedBox = false;
                        foreach (int ownedIndex in deleteIndexAt)
                        {
                            if (ownedIndex == i)
                                ownedByClickedBox = true;
                        }
                        if (ownedByClickedBox)
                        {
                                MoveIndex = i;
                        }
                    }
                }

                for (int i = 0; i < deleteIndexAt.Count; i++)
                {
                    this.NetRectangle = DrawRectangle.GetNormalizedRectangle(this.startPoint, this.lastPoint);
                    PictureBox item = (PictureBox)FinalList[i];
                    Graphics g = item.CreateGraphics();
                    ControlPaint.DrawFocusRectangle(g, NetRectangle);
                    item.Invalidate();
                    item.Refresh();
                }
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        /// Write the Annotation points and Images of all pictureboxes to the XML File.
        /// The written DataSet is kept for getAnnotationDataset().
        /// </summary>
        /// <param name="FilePath">XML File Path</param>
        /// <returns>bool value based on whether anything was written.</returns>
        public bool Graphics_WriteXML(string FilePath)
        {
            bool blnWritten = false;
            try
            {
                DataSet ds = new DataSet();
                if (this.graphicsList.Count > 0)
                {
                    // A fresh table replaces the live one. After saving, DrawGraphics looks up
                    // colours only in the rows written here.
                    DataTable dtRecordedColors = this.dtGraphicsDetails;
                    this.CreateXMLTable();
                    for (int i = 0; i < this.graphicsList.Count; i++)
                    {
                        if (FinalList.Count > 0)
                        {
                            // FinalList[i] must exist for every stroke index; the two lists are
                            // kept the same length.
                            PictureBox item = (PictureBox)FinalList[i];
                            ArrayList pointsArrayList = (ArrayList)this.graphicsList[i];
                            System.Collections.IEnumerator e = pointsArrayList.GetEnumerator();
                            int pointx = 0;
                            int pointy = 0;
                            while (e.MoveNext())
                            {
                                pointx = ((Point)e.Current).X;
                                pointy = ((Point)e.Current).Y;
                                this.drGraphicsRow = this.dtGraphicsDetails.NewRow();
                                // Index is 1-based and numbers strokes in graphicsList order. On
                                // reload, points are grouped back into strokes by this value.
                                this.drGraphicsRow["Index"] = i + 1;
                                this.drGraphicsRow["PictureBoxID"] = item.Name;
                                this.drGraphicsRow["pointX"] = pointx;
                                this.drGraphicsRow["pointY"] = pointy;
                                // Each row keeps the colour recorded for its point; the colour
                                // current at save time is used only when none was recorded.
                                object objRGB = this.UserSelectedColor.ToArgb();
                                if (dtRecordedColors != null)
                                {
                                    DataRow[] drColor = dtRecordedColors.Select("pointX='" + pointx + "' and pointY= '" + pointy + "'");
                                    if (drColor.Length > 0)
                                        objRGB = drColor[0].ItemArray[4];
                                }
                                this.drGraphicsRow["RGB"] = objRGB;
                                this.dtGraphicsDetails.Rows.Add(this.drGraphicsRow);
                            }
                        }
                    }
                    // Fewer than three point rows in total are not saved. In that case the file
                    // has no GraphicsDetails table.
                    if (this.dtGraphicsDetails.Rows.Count > 2)
                    {
                        ds.Tables.Add(this.dtGraphicsDetails.Copy());
                        blnWritten = true;
                    }
                }

                if (this.arImage.Count > 0)
                {
                    this.CreateImageXMLTable();
                    for (int i = 0; i < this.arImage.Count; i++)
                    {
                        if (ImageSenderArray.Count > 0)
                        {
                            PictureBox item = (PictureBox)this.ImageSenderArray[i];
                            // Deleted stamps are written too, as rows at (0,0), so index positions
                            // stay aligned on reload.
                            Point pt = (Point)this.arImage[i];
                            string imageID = (string)this.imageObjectID[i];
                            int pointx = pt.X;
                            int pointy = pt.Y;
                            this.drImageRow = this.dtImageDetails.NewRow();
                            this.drImageRow["Index"] = i + 1;
                            this.drImageRow["PictureBoxID"] = item.Name;
                            this.drImageRow["ImageObjectID"] = imageID;
                            this.drImageRow["pointX"] = pointx;
                            this.drImageRow["pointY"] = pointy;
                            this.dtImageDetails.Rows.Add(this.drImageRow);
                        }
                    }
                    if (this.dtImageDetails.Rows.Count > 0)
                    {
                        ds.Tables.Add(this.dtImageDetails.Copy());
                        blnWritten = true;
                    }
                }

                if (blnWritten)
                {
                    // WriteXml writes no schema by default, so on ReadXml every column comes back
                    // as a string.
                    ds.WriteXml(FilePath);
                }
                // Assigned even when nothing was written; getAnnotationDataset then returns an
                // empty DataSet.
                this.dsAnnotation = ds;
            }
            catch (Exception ex)
            {
                blnWritten = false;
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
            return blnWritten;
        }

        /// <summary>
        /// DataSet of the Annotation points and Images last written.
        /// </summary>
        public System.Data.DataSet getAnnotationDataset()
        {
            return this.dsAnnotation;
        }

        private void CreateXMLTable()
        {
            try
            {
                // Other code reads these columns by position, not by name: ItemArray[2], [3] and
                // [4] are taken as pointX, pointY and RGB. Reordering the columns breaks those
                // reads. The columns have no DataType, so they hold strings, and every Select
                // filter on them compares text.
                this.dtGraphicsDetails = new DataTable("GraphicsDetails");
                this.dcGraphicsColumn = new DataColumn();
                this.dcGraphicsColumn.ColumnName = "Index";
                this.dtGraphicsDetails.Columns.Add(this.dcGraphicsColumn);

                this.dcGraphicsColumn = new DataColumn();
                this.dcGraphicsColumn.ColumnName = "PictureBoxID";
                this.dtGraphicsDetails.Columns.Add(this.dcGraphicsColumn);

                this.dcGraphicsColumn = new DataColumn();
                this.dcGraphicsColumn.ColumnName = "pointX";
                this.dtGraphicsDetails.Columns.Add(this.dcGraphicsColumn);

                this.dcGraphicsColumn = new DataColumn();
                this.dcGraphicsColumn.ColumnName = "pointY";
                this.dtGraphicsDetails.Columns.Add(this.dcGraphicsColumn);

                this.dcGraphicsColumn = new DataColumn();
                this.dcGraphicsColumn.ColumnName = "RGB";
                this.dtGraphicsDetails.Columns.Add(this.dcGraphicsColumn);
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        private void LoadAnnotations(string PictureboxName, Graphics g, System.Drawing.Color clr, object sender)
        {
                this.CreatePoints(PictureboxName, g, clr,sender);
        }

        /// <summary>
        /// Create Point Polygon are just Points
        /// </summary>
        private void CreatePoints(string PictureboxName, Graphics g, System.Drawing.Color clr,object sender)
        {
            try
            {
                PictureBox paintedBox = (System.Windows.Forms.PictureBox)sender;
                string strPictureBoxID = paintedBox.Name;
                // Only the box being painted is loaded, and its strokes are attached to sender.
                if (strPictureBoxID == PictureboxName)
                {
                    DataRow[] dr = null;
                    // Quotes are doubled because DataTable.Select reads the name inside a quoted
                    // literal; a name such as Order's would otherwise break the filter.
                    string strFilterName = PictureboxName.Replace("'", "''");
                    
                    dr=this.dtGraphicPointsDetails.Select("PictureBoxID='" + strFilterName + "'" );

                    // dtPoint has only an Index column, so ImportRow keeps just that value.
                    // ToTable(true, ...) then lists each stroke number once: rows 1,1,1,2,2 give 1
                    // and 2.
                    this.dtPoint = new DataTable();
                    this.dtPoint.Columns.Add("Index");
                    foreach (DataRow row in dr)
                    {
                        this.dtPoint.ImportRow(row);
                    }

                    DataView viewObj = this.dtPoint.DefaultView;
                    DataTable strokeNumbers = viewObj.ToTable(true, "Index");
                    for (int rowIndex = 0; rowIndex < strokeNumbers.Rows.Count; rowIndex++)
                    {
                        // Returns one stroke's points in table order, which is the order they were
                        // written.
                        dr = this.dtGraphicPointsDetails.Select("PictureBoxID='" + strFilterName + "'" + " and Index= '" + strokeNumbers.Rows[rowIndex].ItemArray[0].ToString().Replace("'", "''") + "'");
                        if (dr.Length > 0)
                        {
                            this.pointArray = new ArrayList();
                            for (int i = 0; i < dr.Length; i++)
                            {
                                int pointx = Convert.ToInt32(dr[i].ItemArray[2]);
                                int pointy = Convert.ToInt32(dr[i].ItemArray[3]);
                                this.pointArray.Add(new System.Drawing.Point(pointx, pointy));
                            }
                            // When two annotations are present in a picturebox,
                            // The FileNames are fetched for the new created Picturebox.
                            int num = graphicsList.Count;
                            FinalList.Insert(num, sender);
                            this.graphicsList.Insert(num, this.pointArray);
                            this.PictureboxGenerated.Add(PictureboxName);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        /// Draw All the Area Path present in the current selected picturebox.
        /// </summary>
        /// <param name="g">Graphic Object</param>
        private void Draw(Graphics g, object sender)
        {
            try
            {
                PictureBox paintedBox = (System.Windows.Forms.PictureBox)sender;
                // indexAt lists the graphicsList positions whose entries belong to the box being
                // painted.
                indexAt = new ArrayList();
                for (int j = 0; j < FinalList.Count; j++)
                {
                    PictureBox item = (PictureBox)FinalList[j];
                    string boxName = item.Name;
                    
                    if (paintedBox.Name == boxName)
                    {
                        indexAt.Add(j);
                        if (strCurrentPictureBox == boxName)
                        {
                            // The selection frame is drawn only on the box of the last Pointer
                            // release.
                            ControlPaint.DrawFocusRectangle(g, NetRectangle);
                        }
                    }
                }
                for (int i = 0; i < indexAt.Count; i++)
                {
                    int j = (int)indexAt[i];
                    ArrayList pointsArrayList = (ArrayList)graphicsList[j];
                    // Presses outside Line mode still start a one-point pointArray, and the
                    // release stores it. Entries with a single point are therefore skipped here.
                    if (pointsArrayList.Count > 1)
                    {
                        this.DrawGraphics(g, pointsArrayList, this.UserSelectedColor);
                    }
                }
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }
        /// <summary>
        /// Method holds geometric draw shape methodology
        /// </summary>
        /// <param name="g">g Object</param>
        /// <param name="ar">Annotation ArrayList</param>
        /// <param name="clr">Color of the point</param>
        private void DrawGraphics(Graphics g, ArrayList ar, System.Drawing.Color clr)
        {
            try
            {
                int StartX = 0;
                int StartY = 0;
                // The pen colour comes from GraphicsDetails rows matched by coordinates, not from
                // the colour passed in.
                g.SmoothingMode = SmoothingMode.AntiAlias;
                Pen p = null;
                System.Collections.IEnumerator e = ar.GetEnumerator();
                if (e.MoveNext())
                {
                    StartX = ((Point)e.Current).X;
                    StartY = ((Point)e.Current).Y;
                }
                while (e.MoveNext())
                {
                    int NextX = ((Point)e.Current).X;
                    int NextY = ((Point)e.Current).Y;
                    int cntr = ar.Count;
                    int strokeColor = 0;

                    for (int tmpPoint = 0; tmpPoint < cntr; tmpPoint++)
                    {
                        // Each segment rescans the stroke from its first point and keeps the first
                        // non-zero colour found. The whole stroke is therefore drawn in the colour
                        // recorded for its earliest matched point.
                        if (strokeColor == 0)
                        {
                            if (this.dtGraphicsDetails != null)
                            {
                                DataRow[] dr = null;
                                // The columns are strings, so the point is matched as text, e.g.
                                // pointX='120' and pointY='45'. Column 4 of the first matching row
                                // is the RGB value, read back as ARGB: Color.Red saved as -65536
                                // comes back as opaque red. The lookup is by coordinates only, so
                                // whichever row for that point comes first decides the pen.
                                dr = dtGraphicsDetails.Select("pointX='" + ((Point)ar[tmpPoint]).X + "' and pointY= '" + ((Point)ar[tmpPoint]).Y + "'");
                                if (dr != null)
                                {
                                    if (dr.Length > 0)
                                    {
                                        Int32 intColor = System.Convert.ToInt32(dr[0].ItemArray[4]);
                                        strokeColor = intColor;

                                        Color DrawingColor = Color.FromArgb(intColor);
                                        p = new Pen(DrawingColor, this.iPenSize);
                                    }
                                }
                            }
                        }
                    }
                    g.DrawLine(p, StartX, StartY, NextX, NextY);
                    StartX = NextX;
                    StartY = NextY;
                }
                p.Dispose();
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        /// Create Object for the created Path.
        /// </summary>
        /// <param name="pArray">Path ArrayList</param>
        private void CreateObjects(ArrayList pArray)
        {
            try
            {
                // AreaPath and AreaRegion are overwritten on each call; callers test the region
                // straight after building it.
                this.AreaPath = new GraphicsPath();
                int StartX = 0;
                int StartY = 0;
                System.Collections.IEnumerator e = pArray.GetEnumerator();
                if (e.MoveNext())
                {
                    StartX = ((Point)e.Current).X;
                    StartY = ((Point)e.Current).Y;
                }
                while (e.MoveNext())
                {
                    int NextX = ((Point)e.Current).X;
                    int NextY = ((Point)e.Current).Y;
                    this.AreaPath.AddLine(StartX, StartY, NextX, NextY);
                    StartX = NextX;
                    StartY = NextY;
                }
                // Closing the figure makes the region cover the area the stroke encloses. A drawn
                // circle, for example, is hit anywhere inside, not only on its line.
                this.AreaPath.CloseFigure();
                this.AreaRegion = new Region(this.AreaPath);
                // The widened outline is added, so a straight stroke, which encloses no area, can
                // be hit as well.
                using (Pen widenPen = new Pen(Color.Black, this.iPenSize))
                {
                    this.AreaPath.Widen(widenPen);
                }
                this.AreaRegion.Union(this.AreaPath);
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        /// All images are done from here. Add New Ones and Done.
        /// </summary>
        /// <param name="g">g Object</param>
        private void DrawImage(Graphics g, object sender)
        {
            try
            {
                int DrawWidth = 50;
                int DrawHeight = 50;
                PictureBox picVal = (System.Windows.Forms.PictureBox)sender;
                for (int i = 0; i < ImageSenderArray.Count; i++)
                {
                    string imageID = (string)imageObjectID[i];
                    string imagePath = string.Empty;
                    // Image 1 is drawn from CrossPath and Image 2 from TickPath, matching
                    // btnCross_Click and btnTick_Click.
                    if (imageID == "Image 1")
                    {
                        imagePath = CrossPath;
                    }
                    else if (imageID == "Image 2")
                    {
                        imagePath = TickPath;
                    }
                    else if (imageID == "Masked")
                    {
                        imagePath = strMaskedImagePath;
                        // Scaling of Mask Image
                        DrawWidth = 200;
                        DrawHeight = 75;
                    }
                    // The file is read again for every stamp on every Paint. Stamps are scaled to
                    // 50x50 and the Masked image to 200x75.
                    Image img = Image.FromFile(imagePath);
                    _originalImage = (Bitmap)img;
                    Bitmap bm = new Bitmap(_originalImage, new Size(DrawWidth, DrawHeight));
                    if (_image != null)
                    {
                        _image.Dispose();
                    }
                    _image = (Bitmap)bm.Clone();
                    bm.Dispose();
                    img.Dispose();

                    //Location for Tick and Cross Image
                    int locX = 0;
                    int locY = 0;
                    PictureBox pb = (PictureBox)ImageSenderArray[i];
                    if (picVal.Name == pb.Name)
                    {
                        Point pt = (Point)arImage[i];
                        // (0,0) marks a deleted stamp. Any point with X or Y equal to 0 is not
                        // drawn, so a stamp placed exactly on the left or top edge is hidden the
                        // same way.
                        if (pt.X != 0 && pt.Y != 0)
                        {
                            locX = pt.X;
                            locY = pt.Y;
                            g.DrawImage(_image, new Point(pt.X, pt.Y));
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        private void generateImageGraphics()
        {
            try
            {
                if (this.dtImageDetails != null)
                {
                    DataRow[] dr = dtImageDetails.Select();
                    if (dr != null)
                    {
                        if (dr.Length > 0)
                        {
                            for (int i = 0; i < dr.Length; i++)
                            {
                                int pointx = Convert.ToInt32(dr[i].ItemArray[3]);
                                int pointy = Convert.ToInt32(dr[i].ItemArray[4]);
                                // arImage, ImageSenderArray and imageObjectID are filled in step,
                                // so index i describes one stamp in all three. The lists were
                                // cleared in LoadXMLGraphics, so Insert at i appends.
                                this.arImage.Add(new Point(pointx, pointy));
                                PictureBox p = new PictureBox();
                                // This new PictureBox carries only the saved name. Every lookup on
                                // ImageSenderArray compares by Name, so it pairs with the live box
                                // of that name. Calls on it other than Name reach no visible
                                // control.
                                p.Name = (string)dr[i].ItemArray[1];
                                this.ImageSenderArray.Insert(i, p);
                                this.imageObjectID.Insert(i, (string)dr[i].ItemArray[2]);
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        /// Select Image from Image1, Image2 ... Image n
        /// creates and Gets object(AreaPath) for all the mentioned images.
        /// drag mouse and hit.
        /// </summary>
        private void SelectImage(object sender)
        {
            try
            {
                // Another index property to maintain image,
                // check for point index - dont care
                ImageMoveIndex = -1;
                PictureBox pic = (PictureBox)sender;
                bool boolIntersecting = false;

                // for determining intersectsWith in if even if the Points are mentioned in Different Order.
                this.startPoint.X = CurrentLocationX;
                this.startPoint.Y = CurrentLocationY;
                // This overwrites the startPoint and lastPoint that SelectAt set. Once the click
                // box is built, lastPoint is set back to the click, so the first move starts there.
                this.lastPoint.X = CurrentLocationX + 35;
                this.lastPoint.Y = CurrentLocationY + 35;
                NetRectangle = DrawRectangle.GetNormalizedRectangle(this.startPoint, this.lastPoint);
                this.lastPoint.X = CurrentLocationX;
                this.lastPoint.Y = CurrentLocationY;

                PictureBox item = (PictureBox)sender;
                for (int i = 0; i < ImageSenderArray.Count; i++)
                {
                    PictureBox im = (PictureBox)ImageSenderArray[i];
                    if (item.Name == im.Name)
                    {
                        Point p = (Point)arImage[i];
                        // The hit box is 100x100 from the stamp's top-left corner, larger than the
                        // 50x50 drawn size. The click box is 35x35, so a double-click up to 34
                        // pixels above or left of a stamp still selects it. The first match wins.
                        this.rec.X = p.X;
                        this.rec.Y = p.Y;
                        this.rec.Width = 100;
                        this.rec.Height = 100;
                        boolIntersecting = this.rec.IntersectsWith(NetRectangle);
                        if (boolIntersecting)
                        {
                            ImageMoveIndex = i;
                            break;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        public void MoveImage(int deltaX, int deltaY)
        {
            try
            {
                if (ImageMoveIndex != -1)
                {
                    for (int tmpPoint = 0; tmpPoint < 1; tmpPoint++)
                    {
                        // Same shift rule as MoveObjects. A stamp at (200,80), with lastPoint
                        // (150,60) and the pointer at (155,58), moves to (205,78).
                        int deltaCalcX = deltaX - this.lastPoint.X;
                        int deltaCalcY = deltaY - this.lastPoint.Y;
                        Point pt = new Point(((Point)arImage[ImageMoveIndex]).X + deltaCalcX, ((Point)arImage[ImageMoveIndex]).Y + deltaCalcY);
                        arImage[ImageMoveIndex] = pt;
                    }
                }
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        private void DeleteImage(object sender)
        {
            try
            {
                bool boolIntersecting = false;
                for (int i = 0; i < ImageSenderArray.Count; i++)
                {
                    PictureBox item = (PictureBox)ImageSenderArray[i];
                    string boxName = item.Name;
                    // Only stamps on the box of the last Pointer release are removed, and only
                    // those whose 100x100 box overlaps the selection.
                    if (strCurrentPictureBox == boxName)
                    {
                        Point pt = (Point)arImage[i];
                        this.rec.X = pt.X;
                        this.rec.Y = pt.Y;
                        this.rec.Width = 100;
                        this.rec.Height = 100;
                        boolIntersecting = this.rec.IntersectsWith(NetRectangle);
                        if (boolIntersecting)
                        {
                            // The stamp is overwritten with (0,0) rather than removed. This keeps
                            // arImage, ImageSenderArray and imageObjectID index-aligned. DrawImage
                            // and GetPictureBoxID skip any point with a zero coordinate.
                            arImage.RemoveAt(i);
                            arImage.Insert(i, new Point(0,0));
                            item.Invalidate();
                            item.Refresh();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        #endregion class Events

        #region Color & Line Width

        /// <summary>
        /// Get User Selected color
        /// </summary>
        /// <param name="clrSelected"></param>
        public void UserColor(System.Drawing.Color clrSelected)
        {
            this.UserSelectedColor = clrSelected;
        }

        /// <summary>
        /// Get User Selected Pen Size
        /// </summary>
        /// <param name="pensize">required pen size.</param>
        public void LineWidth(int pensize)
        {
            this.iPenSize = pensize;
        }

        /// <summary>
        /// Draw Graphics Color and corresponding point
        /// and its index.
        /// </summary>
        /// <param name="X">X Axis</param>
        /// <param name="Y">Y Axis</param>
        /// <param name="Index">Index of the Created Graphics</param>
        /// <param name="PictureBoxID">PictureBox to Work with.</param>
        /// <param name="RGB">Color</param>
        private void addGraphicsColor(int X, int Y, int Index, string PictureBoxID, long RGB)
        {
                if (this.dtGraphicsDetails == null)
                {
                    this.CreateXMLTable();
                }
                drGraphicsRow = this.dtGraphicsDetails.NewRow();
                drGraphicsRow["Index"] = Index;
                drGraphicsRow["PictureBoxID"] = PictureBoxID;
                drGraphicsRow["pointX"] = X;
                drGraphicsRow["pointY"] = Y;
                drGraphicsRow["RGB"] = RGB;
                this.dtGraphicsDetails.Rows.Add(drGraphicsRow);
        }
        #endregion

        #region PictureBox Events

        /// <summary>
        /// Implement The Double Click Event of Picture Box.
        /// </summary>
        public void pictureBox_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            try
            {
                // In Windows Forms the second click of a double-click raises no MouseClick, so the
                // Move mode set here lasts until the next single click. If both a stroke and a
                // stamp are hit, both move together.
                CurrentLocationX = e.X;
                CurrentLocationY = e.Y;
                m_SelectedToolButton = "Move";
                SelectAt(sender);
                SelectImage(sender);
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        /// Implement The Mouse CLick Event of Picture Box.
        /// </summary>
        public void pictureBox_MouseClick(object sender, MouseEventArgs e)
        {
            try
            {
                CurrentLocationX = e.X;
                CurrentLocationY = e.Y;
                // A single click ends Move mode. Lower-case "pointer" matches none of the
                // case-sensitive tool checks, so no tool is active until a tool button is pressed.
                if (m_SelectedToolButton == "Move")
                {
                    this.startPoint.X = 0;
                    this.startPoint.Y = 0;
                    this.lastPoint.X = 0;
                    this.lastPoint.Y = 0;
                    NetRectangle = DrawRectangle.GetNormalizedRectangle(this.startPoint, this.lastPoint);
                    
                    PictureBox pic = (System.Windows.Forms.PictureBox)sender;
                    Graphics g = pic.CreateGraphics();
                    ControlPaint.DrawFocusRectangle(g, NetRectangle);
                    m_SelectedToolButton = "pointer";
                    pic.Invalidate();
                    pic.Refresh();
                }
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        /// Implement The Mouse Up Event of Picture Box.
        /// </summary>
        public void pictureBox_MouseUp(object sender, MouseEventArgs e)
        {
            try
            {
                // FinalList and graphicsList run in parallel. Entry i of graphicsList is a stroke
                // and FinalList[i] is the box it belongs to. Both are inserted at the same index
                // on every left release outside Text mode once a stroke has been started,
                // including presses that drew nothing.
                int index = graphicsList.Count;
                if (m_SelectedToolButton != "Text" && e.Button == MouseButtons.Left && this.pointArray != null)
                {
                    FinalList.Insert(index, sender);
                    graphicsList.Insert(index, this.pointArray);
                }

                PictureBox pic = null;
                // A Pointer drag ends here. The rectangle from press to release becomes the
                // selection, and this box becomes the one Delete works on.
                if (m_SelectedToolButton == "Pointer")
                {
                    this.lastPoint.X = e.X;
                    this.lastPoint.Y = e.Y;
                    NetRectangle = DrawRectangle.GetNormalizedRectangle(this.startPoint, this.lastPoint);
                    strCurrentPictureBox = string.Empty;
                    pic = (PictureBox)sender;
                    strCurrentPictureBox = pic.Name;
                    CurrentPix = pic;
                }
                this.m_FinishedDraw = "Done";
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        /// Implement The Mouse Down Event of Picture Box.
        /// </summary>
        public void pictureBox_MouseDown(object sender, MouseEventArgs e)
        {
            try
            {
                // Any press outside Pointer mode drops the selection. The zero rectangle makes
                // Delete ask for a new selection.
                if (m_SelectedToolButton != "Pointer")
                {
                    PictureBox pic = (System.Windows.Forms.PictureBox)sender;
                    this.startPoint.X = 0;
                    this.startPoint.Y = 0;
                    this.lastPoint.X = 0;
                    this.lastPoint.Y = 0;
                    NetRectangle = DrawRectangle.GetNormalizedRectangle(this.startPoint, this.lastPoint);
                    Graphics g = pic.CreateGraphics();
                    ControlPaint.DrawFocusRectangle(g, NetRectangle);
                }

                // currentTool is never changed, so every left press starts a new stroke, whatever
                // tool is selected.
                if ((this.currentTool == "P") && (e.Button == MouseButtons.Left))
                {
                    /* For all Button click there is a premier(First Button Click) Event occured
                     * For that drawing 2d graphics path is created.
                     */
                    if (mousePath[1] == null)
                    {
                        mousePath[1] = new GraphicsPath();
                    }

                    // No Begin new Path. for Multiple Picture Instance.
                    mousePath[1].StartFigure();
                    // Imp method : will call the Color of the Point, the Graphics Path are called later in Draw Graphics Path. 
                    this.DrawPolygon(e.X, e.Y);
                }

                if (m_SelectedToolButton == "Pointer")
                {
                    this.startPoint.X = e.X;
                    this.startPoint.Y = e.Y;
                }

                if (m_SelectedToolButton == "Text")
                {
                    this.startPoint.X = e.X;
                    this.startPoint.Y = e.Y;
                    PictureBox item = (System.Windows.Forms.PictureBox)sender;
                    // arImage and imageObjectID receive the new stamp at the index that the Add
                    // below gives it in ImageSenderArray, keeping the three lists aligned.
                    // DrawImage runs before that Add, so it covers only earlier stamps; the new
                    // one appears on the next Paint.
                    arImage.Insert(arImage.Count, new Point(e.X, e.Y));
                    imageObjectID.Insert(ImageSenderArray.Count, strImageObjectID);
                    this.DrawImage(item.CreateGraphics(), sender);
                    this.ImageSenderArray.Add(sender);
                }
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }
        /// <summary>
        /// Implement The Mouse Move Event of Picture Box.
        /// </summary>
        public void pictureBox_MouseMove(object sender, MouseEventArgs e)
        {
            try
            {
                // No button has to be held. After a double-click selects, the selection follows
                // every pointer move until the next single click leaves Move mode. m_FinishedDraw
                // is only ever set to "Done", so this check passes after the first release.
                if (m_SelectedToolButton == "Move" && m_FinishedDraw == "Done")
                {
                    // Both moves read lastPoint before the end of this handler updates it.
                    // Updating lastPoint first would make every shift zero.
                    MoveObjects(e.X, e.Y);
                    MoveImage(e.X, e.Y);
                }

                PictureBox pictureBox = (System.Windows.Forms.PictureBox)sender;
                if (m_SelectedToolButton == "Line")
                {
                    if ((this.currentTool == "P") && (e.Button == MouseButtons.Left))
                    {
                        /*
                         * Create A new Graphics Path (Line Objects) for Each point got from draw polygon event.
                         * Addline will trace the current instance to draw a Line in the Current 
                         * PictureBox (which has generated this event) from the starting point - to the 
                         * source point all this will be probably written in the current graphics instance.
                        */
                        this.mousePath[1].AddLine(e.X, e.Y, e.X, e.Y);

                        this.addPoint(e.X, e.Y);
                        // Records the colour for each point; DrawGraphics finds it again by
                        // coordinates. Index is always 1 in these live rows. Graphics_WriteXML
                        // rebuilds the table with real stroke numbers.
                        addGraphicsColor(e.X, e.Y, 1, pictureBox.Name, UserSelectedColor.ToArgb());
                    }
                    this.lastX = e.X;
                    this.lastY = e.Y;
                }
                pictureBox.Invalidate();
                this.lastPoint.X = e.X;
                this.lastPoint.Y = e.Y;
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        /// Implement The Paint Event of Picture Box.
        /// </summary>
        public void pictureBox_Paint(object sender, PaintEventArgs e)
        {
            try
            {
                if (arImage.Count > 0)
                {
                    this.DrawImage(e.Graphics, sender);
                }

                this.DrawGraphics(e.Graphics, this.ar, this.UserSelectedColor);

                // Strokes read by LoadXMLGraphics become graphicsList entries here, on each box's
                // first Paint after loading, not in LoadXMLGraphics itself. loopCount is set once
                // every box has loaded, and LoadXMLGraphics sets it back to 0.
                if (m_SelectedToolButton == "GenerateAnnotations" && loopCount == 0)
                {
                    for (int tmpCtr = 0; tmpCtr < PictureboxID.Count; tmpCtr++)
                    {
                        System.Windows.Forms.PictureBox item = (System.Windows.Forms.PictureBox)PictureboxID[tmpCtr];
                        /* If the Picturebox generated already (i,e) picturebox already exists, bypass instance.
                        */
                        if (!PictureboxGenerated.Contains(item.Name))
                        {
                            LoadAnnotations(item.Name, item.CreateGraphics(), Color.Black,sender);
                        }
                    }
                    string strPaintedBox = ((System.Windows.Forms.PictureBox)sender).Name;
                    if (!PictureboxGenerated.Contains(strPaintedBox))
                    {
                        PictureboxGenerated.Add(strPaintedBox);
                    }
                    loopCount = 1;
                    for (int tmpCtr = 0; tmpCtr < PictureboxID.Count; tmpCtr++)
                    {
                        if (!PictureboxGenerated.Contains(((System.Windows.Forms.PictureBox)PictureboxID[tmpCtr]).Name))
                        {
                            loopCount = 0;
                        }
                    }
                }

                if (graphicsList.Count > 0)
                {
                    this.Draw(e.Graphics,sender);
                }
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        /// Implement The Mouse Leave Event of Picture Box.
        /// </summary>
        public void pictureBox_MouseLeave(object sender, EventArgs e)
        {
            try
            {
                if (ar != null)
                {
                    // Only the live preview list is emptied; the stroke already stored through
                    // pointArray is kept.
                    ar.Clear();
                    ((System.Windows.Forms.PictureBox)sender).Invalidate();
                    ((System.Windows.Forms.PictureBox)sender).Refresh();
                }
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
        }

        /// <summary>
        /// Has no body, so every exception passed here is dropped, and the calling method stops at
        /// the step that failed.
        /// </summary>
        private void HandledException(string strEventName, Exception ex)
        {
        }

        #endregion PictureBox Events

        #region Class Level Modified Methods

        /// <summary>
        /// Returns the names of boxes holding at least one stroke of more than one point or one
        /// stamp not reset to (0,0), each name listed once.
        /// </summary>
        public System.Data.DataTable GetPictureBoxID()
        {
            DataSet ds = new DataSet();
            DataTable dtPictureBoxDetails = new DataTable();
            DataRow dr;
            DataColumn dcPictureBoxID = new DataColumn();
            DataTable dtDistinctRows = new DataTable();
            try
            {
                dcPictureBoxID.ColumnName = "PictureBoxID";
                dtPictureBoxDetails.Columns.Add(dcPictureBoxID);
                if (this.graphicsList.Count > 0)
                {
                    for (int j = 0; j < this.graphicsList.Count; j++)
                    {
                        if (FinalList.Count > 0)
                        {
                            PictureBox item = (PictureBox)this.FinalList[j];
                            ArrayList strokePoints = (ArrayList)this.graphicsList[j];

                            System.Collections.IEnumerator e = strokePoints.GetEnumerator();

                            if (strokePoints.Count > 1)
                            {
                                dr = dtPictureBoxDetails.NewRow();
                                dr["PictureBoxID"] = item.Name;
                                dtPictureBoxDetails.Rows.Add(dr);
                            }
                        }
                    }
                }
                if (this.arImage.Count > 0)
                {
                    for (int j = 0; j < this.arImage.Count; j++)
                    {
                        if (ImageSenderArray.Count > 0)
                        {
                            Point pt = (Point)this.arImage[j];
                            int pointx = pt.X;
                            int pointy = pt.Y;
                            if (pointx != 0 && pointy != 0)
                            {
                                PictureBox item = (PictureBox)this.ImageSenderArray[j];
                                dr = dtPictureBoxDetails.NewRow();
                                dr["PictureBoxID"] = item.Name;
                                dtPictureBoxDetails.Rows.Add(dr);
                            }
                        }
                    }
                }
                dtDistinctRows = RemoveDuplicateRows(dtPictureBoxDetails, "PictureBoxID");
            }
            catch (Exception ex)
            {
                this.HandledException(MethodBase.GetCurrentMethod().Name, ex);
            }
            return dtDistinctRows;
        }

        /// <summary>
        /// Removes later rows whose DistinctColumn value repeats an earlier one, keeping the first:
        /// pic1, pic2, pic1 gives pic1, pic2. The table passed in is changed in place and returned.
        /// Rows are collected first and removed afterwards because Rows cannot change while being
        /// enumerated. Returns null if anything fails.
        /// </summary>
        public DataTable RemoveDuplicateRows(DataTable table, string DistinctColumn)
        {
            try
            {
                ArrayList UniqueRecords = new ArrayList();
                ArrayList DuplicateRecords = new ArrayList();

                // Check if records is already added to UniqueRecords otherwise,
                // Add the records to DuplicateRecords
                foreach (DataRow dRow in table.Rows)
                {
                    if (UniqueRecords.Contains(dRow[DistinctColumn])) DuplicateRecords.Add(dRow);
                    else UniqueRecords.Add(dRow[DistinctColumn]);
                }

                // Remove duplicate rows from DataTable added to DuplicateRecords
                foreach (DataRow dRow in DuplicateRecords)
                {
                    table.Rows.Remove(dRow);
                }

                // Return the clean DataTable which contains unique records.
                return table;
            }
            catch (Exception)
            {
                return null;
            }
        }

        #endregion Class Level Modified Methods
    }
}
