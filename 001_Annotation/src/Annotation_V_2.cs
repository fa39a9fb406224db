/*
 * Lets the user draw freehand red strokes on a set of PictureBox controls, select strokes with a
 * dragged or clicked rectangle, delete or drag them, and save them to or load them from an XML
 * file. The public button and mouse handlers switch a tool string, m_SelectedToolButton, and the
 * mouse events test that string to decide what a press, drag or release does. A stroke is an
 * ArrayList of Points in graphicsList, and the PictureBox it was drawn on is inserted at the same
 * position in FinalList, so every lookup filters strokes by comparing box names. Painting goes
 * through pictureBox_Paint: it draws the stroke in progress, rebuilds each box's strokes from the
 * loaded table the first time that box paints after a load, and then draws the stored strokes. The
 * selection state strCurrentPictureBox, CurrentPix and MoveIndex is static, so every instance
 * shares it.
 */
#region Using Directives

using System;
using System.Data;
using System.IO;
using System.Collections;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Xml;

using System.Drawing.Drawing2D;
using System.Drawing;

#endregion

namespace Annotation
{
    /// <summary> 
    /// Annotation Tool Events.
    /// </summary>
    public class Annotation_V_2
    {

        #region Declarations
       
        private const int minDistance=225;                 //Minimum distance for free draw
        /// <summary>
        /// currentTool is not reassigned anywhere in this class, so the "P" checks in
        /// pictureBox_MouseDown and pictureBox_MouseMove hold for every event, and only the mouse
        /// button and m_SelectedToolButton decide the outcome.
        /// </summary>
        private string currentTool="P";
    
        private Color UserSelectedcolor = Color.Black;    //Selected color

        /// <summary>
        /// The list passed in is kept as PictureboxID, and its items are cast to PictureBox when
        /// loading and painting, so it must hold only PictureBox controls. The parameter has the
        /// same name as the field ar but does not set it, so ar stays null until the first
        /// left-button press.
        /// </summary>
        public Annotation_V_2(ArrayList ar)
        {
            graphicsList = new ArrayList();
            PictureboxID = ar;
            
        }
        
        /// <summary>
        /// Name of the box where the last Pointer drag ended. btnDelete_Click and Draw compare box
        /// names against it, and because it is static it is shared by all instances.
        /// </summary>
        private static string strCurrentPictureBox = string.Empty;
        private static string strComments = string.Empty;

        /// <summary>
        /// Set to "Done" on every mouse-up and never reset, so after the first release the move
        /// check in pictureBox_MouseMove depends only on the tool.
        /// </summary>
        private string m_FinishedDraw=string.Empty;
        /// <summary>
        /// Holds one of "Line", "Pointer", "Move" or "GenerateAnnotations", or the lowercase
        /// "pointer" after a move ends.
        /// </summary>
        private string m_SelectedToolButton; // Type of Draw

        /// <summary>
        /// lastPoint is also overwritten on every mouse move, so during a move it holds the
        /// previous cursor position that MoveObjects measures from.
        /// </summary>
        private System.Drawing.Point lastPoint = new System.Drawing.Point(0, 0);   // This variable is to store temporary points for stretching objects
        private System.Drawing.Point startPoint = new System.Drawing.Point(0, 0);   // This variable is to store temporary points for stretching objects

        /// <summary>
        /// Only entries 1 and 2 are touched. Entry 1 is created on the first left press and gets a
        /// zero-length segment for each drag point.
        /// </summary>
        private GraphicsPath[] mousePath = new GraphicsPath[51];
        
        /// <summary>
        /// The PictureBox that owns each stroke, inserted at the same position as that stroke in
        /// graphicsList.
        /// </summary>
        private ArrayList FinalList = new ArrayList();

        int lastX = 0;
        int lastY = 0;

        private ArrayList ar;
        /// <summary>
        /// loopCount is never changed in this class, so the loopCount == 0 test in pictureBox_Paint
        /// always passes.
        /// </summary>
        private int loopCount = 0;
        /// <summary>
        /// Boxes whose strokes have already been rebuilt from the loaded table since the last
        /// LoadXMLGraphics call, so a later paint does not add them again.
        /// </summary>
        private ArrayList loadedBoxes = new ArrayList();
        /// <summary>
        /// Selection rectangle. A width of 0 means nothing is selected, and btnDelete_Click checks
        /// for that.
        /// </summary>
        private Rectangle NetRectangle;

        /// <summary>
        /// Each entry is the ArrayList of Points for one stroke. Deleted strokes remain as empty
        /// lists.
        /// </summary>
        private ArrayList graphicsList = new ArrayList();                   // This variable is to maintain drawed objects
        private ArrayList indexAt = new ArrayList();                        //This variable  stores index of selected picturebox
        private ArrayList deleteIndexAt = new ArrayList();                  // This variable stores index of selected delete picturebox
        private static PictureBox CurrentPix;                               //Sets current in which picture box is active.

        /// <summary>
        /// Rebuilt by CreateObjects for one stroke at a time. Callers read AreaRegion right after
        /// calling it.
        /// </summary>
        private  GraphicsPath AreaPath;
        private Region AreaRegion;                                        //Used to determine Both intersection of two rectangle

        /// <summary>
        /// Flat table with one row per stroke point. CreateXMLTable replaces it with a fresh
        /// instance before each save or load.
        /// </summary>
        private DataTable dtGraphicsDetails = new DataTable();
        private DataColumn dcGraphicsColumn = new DataColumn();
        private DataRow drGraphicsRow;
        private ArrayList objRectangle = new ArrayList();
        private ArrayList PictureboxID = new ArrayList();
        /// <summary>
        /// Points of the stroke being drawn. A new list is made on each left press, so a list
        /// already committed on mouse-up is not changed by later strokes.
        /// </summary>
        private ArrayList pointArray = new ArrayList();
        /// <summary>
        /// After a load, this refers to the same table as dtGraphicsDetails, and CreatePoints
        /// queries it.
        /// </summary>
        private DataTable dtGraphicPointsDetails = new DataTable();
        /// <summary>
        /// Position in graphicsList of the stroke being moved, or -1 when the last double-click hit
        /// no stroke.
        /// </summary>
        private static int MoveIndex;
        private DataTable dtPoint = new DataTable();
        /// <summary>
        /// Position of the last click. SelectAt builds its hit square from it.
        /// </summary>
        private int CurrentLocationX;
        private int CurrentLocationY;

        #endregion

        #region Annotation Operations

        /// <summary>
        /// Pen Operation
        /// </summary>
        /// <param name="sender">Pen button</param>
        /// <param name="e">Event arguments</param>
        public void btnPen_Click(object sender, EventArgs e)
        {
            // With "Line" selected, left-button drags add points in pictureBox_MouseMove and
            // mouse-up commits the stroke.
            m_SelectedToolButton = "Line";

            // StartFigure keeps the next points from joining the previous figure in the path. The
            // null checks cover paths that have not been created yet.
            if (mousePath[1] != null)
            {
                mousePath[1].StartFigure();
            }

            if (mousePath[2] != null)
            {
                mousePath[2].StartFigure();
            }

        }
        public void btnPointer_Click(object sender, EventArgs e)
        {
            // With "Pointer", mouse-down records one corner of the selection, and mouse-up records
            // the other corner and the box.
            m_SelectedToolButton = "Pointer";
        }

        public void btnDelete_Click(object sender, EventArgs e)
        {

            // A zero width means no selection was dragged, or a deletion just cleared it, so the
            // user gets a message instead.
            if (NetRectangle.Size.Width != 0)
            {
                int graphicsListCount = graphicsList.Count;
                bool hitsSelection = false;
                deleteIndexAt = new ArrayList();

                // Collects the positions in FinalList whose box has the same name as the box where
                // the selection ended. Only these strokes may be deleted.
                for (int k = 0; k < FinalList.Count; k++)
                {
                    PictureBox pix = (PictureBox)FinalList[k];
                    string PictureboxName_Temp = pix.Name;

                    if (strCurrentPictureBox == PictureboxName_Temp)
                    {
                        deleteIndexAt.Add(k);
                    }

                }

                // Every stroke is tested. CreateObjects turns it into AreaRegion, and IsVisible is
                // true when any part of the selection rectangle overlaps that region. All hits in
                // the selected box are deleted in one click, and because DeleteSelection replaces
                // entries instead of removing them, the remaining positions stay valid.
                for (int i = graphicsListCount - 1; i >= 0; i--)
                {
                    CreateObjects((ArrayList)graphicsList[i]);
                    hitsSelection = AreaRegion.IsVisible(NetRectangle);
                    bool ownedBySelectedBox = false;
                    if (hitsSelection)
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
                            DeleteSelection(i);
                        }
                    }
                }
                // After a deletion, startPoint and lastPoint are zero, so the rebuilt rectangle
                // has zero width. For example, a selection from (10,10) to (50,40) is 40 by 30
                // before and empty after, so the next Delete click asks for a new selection. The
                // focus rectangle is drawn and the box repainted once for each matching stroke.
                for (int i = 0; i < deleteIndexAt.Count; i++)
                {
                    NetRectangle = DrawRectangle.GetNormalizedRectangle(startPoint, lastPoint);
                    PictureBox pix = (PictureBox)FinalList[(int)deleteIndexAt[i]];
                    Graphics g = pix.CreateGraphics();
                    ControlPaint.DrawFocusRectangle(g, NetRectangle);
                    //Need to Repaint deleted annotation
                    pix.Invalidate();
                    pix.Refresh();
                }
            }
            else
            {
                MessageBox.Show("please Select Annotation to delete");
            }
        }

        /// <summary>
        /// Reads all Drawed (saved annotation) objects
        /// </summary>
        /// <param name="FilePath">physical path of annotation XML file.</param>
        public void LoadXMLGraphics(string FilePath)
        {
            try
            {
                // This tool string makes pictureBox_Paint rebuild each box's strokes from the
                // loaded table the first time that box paints.
                m_SelectedToolButton = "GenerateAnnotations";
                loadedBoxes.Clear();

                // Strokes already in memory are dropped before the load. If the read fails, the
                // user is shown the error and the list stays empty.
                graphicsList.Clear();

                // The empty table gets its four columns before ReadXml, so the values land in the
                // columns that CreatePoints reads by position.
                CreateXMLTable();

                XmlReaderSettings settings = new XmlReaderSettings();
                // DTD processing is prohibited and no resolver is set, so the reader does not
                // resolve DTDs or external resources while reading the file.
                settings.DtdProcessing = DtdProcessing.Prohibit;
                settings.XmlResolver = null;
                using (XmlReader reader = XmlReader.Create(FilePath, settings))
                {
                    dtGraphicsDetails.ReadXml(reader);
                }
                dtGraphicPointsDetails = dtGraphicsDetails;


                // Refresh paints each box straight away, and that paint is where the box's strokes
                // are added to graphicsList.
                for (int i = 0; i < PictureboxID.Count; i++)
                {
                    PictureBox pb = (PictureBox)PictureboxID[i];
                    pb.Invalidate();
                    pb.Refresh();
                }
            }


            catch (Exception ex)
            {
                MessageBox.Show("Unable to load annotations: " + ex.Message);
                
            }


            
        }

        /// <summary>
        /// Deletes Selected Object
        /// </summary>
        /// <param name="index">Array List in Selected Index</param>
        private bool DeleteSelection(int index)
        {

            // Returns true or rethrows. btnDelete_Click does not use the result.
            bool result = false;

            try
            {
                // The entry is replaced rather than removed, so graphicsList keeps its length and
                // stays index-aligned with FinalList. An empty list takes its place, and Draw
                // skips such lists.
                graphicsList.RemoveAt(index);
                graphicsList.Insert(index, new ArrayList());

                // Zeroing the corners makes the selection that btnDelete_Click rebuilds empty, so
                // a second delete needs a new drag.
                startPoint.X = 0;
                startPoint.Y = 0;
                lastPoint.X = 0;
                lastPoint.Y = 0;
                result = true;

            }
            catch (Exception)
            {

                throw;
            }
            return result;
        }

        /// <summary>
        /// Method to move the object - Free
        /// </summary>
        /// <param name="deltaX">Distance in pixels that should be altered in the x-direction</param>
        /// <param name="deltaY">Distance in pixels that should be altered in the y-direction</param>
        private void MoveObjects(int deltaX, int deltaY)
        {
            try
            {
                // MoveIndex is -1 when the last double-click hit no stroke in that box, and mouse
                // moves then change nothing.
                if (MoveIndex != -1)
                {
                    ArrayList incomingPoints = (ArrayList)graphicsList[MoveIndex];
                    int aryListCount = incomingPoints.Count;

                    // Each point is shifted by how far the cursor moved since the last mouse move,
                    // because pictureBox_MouseMove sets lastPoint only after this call. With
                    // lastPoint at (100,80) and the cursor at (103,82), every point moves by
                    // (3,2). The points are changed in place in the stored list.
                    for (int i = 0; i < aryListCount; i++)
                    {
                        int incr_X = deltaX - lastPoint.X;   // To move the control, you've to increment your control x/y values
                        int incr_Y = deltaY - lastPoint.Y;

                        Point graphicspoint = new Point(((Point)incomingPoints[i]).X + incr_X, ((Point)incomingPoints[i]).Y + incr_Y);
                        incomingPoints[i] = graphicspoint;
                    }

                    // The same list object is put back at the same position, so the stroke keeps
                    // its slot and its owner in FinalList.
                    graphicsList.RemoveAt(MoveIndex);
                    graphicsList.Insert(MoveIndex, incomingPoints);
                    PictureBox pix = (PictureBox)PictureboxID[MoveIndex];
                    pix.Invalidate();
                }


            }
            catch (Exception)
            {
            }
        }

        #endregion
        #region Polygon

        /// <summary>
        /// In mouse move method, Adding points to Polygon Array List
        /// </summary>
        /// <param name="x1"></param>
        /// <param name="y1"></param>
        private void addPoint(int x1, int y1)
        {
            try
            {
                // The point goes into both lists. pointArray is what mouse-up stores, and ar is
                // what pictureBox_Paint shows while drawing; only ar is cleared when the cursor
                // leaves.
                pointArray.Add(new Point(x1, y1));
                ar.Add(new Point(x1, y1));
            }
            catch (Exception)
            {

                
            }
        }

        /// <summary>
        /// In mouse down method, creating Points(n) to Polygon Array List
        /// </summary>
        /// <param name="x"></param>
        /// <param name="y"></param>
        private void DrawPolygon(int x, int y)
        {
            try
            {
                // Fresh lists start each stroke, so the previous pointArray, already stored in
                // graphicsList, is left untouched.
                pointArray = new ArrayList();
                pointArray.Add(new Point(x, y));
                ar = new ArrayList();
                ar.Add(new Point(x, y));
            }
            catch (Exception)
            {

                
            }
        }
        /// <summary>
        /// Finds the stroke under the last click in the double-clicked box and sets MoveIndex to
        /// its position, or to -1 when nothing is hit.
        /// </summary>
        private void SelectAt(object sender)
        {
            try
            {
                // CurrentLocationX and CurrentLocationY still hold the position from the
                // MouseClick that WinForms raises before MouseDoubleClick, because
                // pictureBox_MouseDoubleClick sets them only after this call.
                MoveIndex = -1;
                PictureBox pb = (PictureBox)sender;
                int graphicsListCount = graphicsList.Count;
                bool hitsSelection = false;
                
                deleteIndexAt = new ArrayList();

                for (int k = 0; k < FinalList.Count; k++)
                {
                    PictureBox pix = (PictureBox)FinalList[k];
                    string PictureboxName_Temp = pix.Name;

                    if (pb.Name == PictureboxName_Temp)
                    {
                        deleteIndexAt.Add(k);
                    }

                }
                for (int i = graphicsListCount - 1; i >= 0; i--)
                {
                    CreateObjects((ArrayList)graphicsList[i]);
                    // The hit area is a 15 by 15 square whose top-left corner is the last click,
                    // so a click at (100,80) tests (100,80) to (115,95).
                    startPoint.X = CurrentLocationX;
                    startPoint.Y = CurrentLocationY;
                    lastPoint.X = CurrentLocationX + 15;
                    lastPoint.Y = CurrentLocationY + 15;
                    NetRectangle = DrawRectangle.GetNormalizedRectangle(startPoint, lastPoint);

                    hitsSelection = AreaRegion.IsVisible(NetRectangle);
                    bool ownedByClickedBox = false;
                    if (hitsSelection)
                    {
                        foreach (int ownedIndex in deleteIndexAt)
                        {
                            if (ownedIndex == i)
                            {
                                ownedByClickedBox = true;
                            }
                        }

                        // Strokes are checked from last to first and each later hit overwrites
                        // MoveIndex, so where strokes overlap, the earliest drawn one is chosen.
                        if (ownedByClickedBox == true)
                        {
                            MoveIndex = i;
                            } 
                    }
                }
                // Draws the focus rectangle of the hit square and repaints the box, once for each
                // stroke in it.
                for (int i = 0; i < deleteIndexAt.Count; i++)
                {
                    NetRectangle = DrawRectangle.GetNormalizedRectangle(startPoint, lastPoint);
                    PictureBox pix = (PictureBox)FinalList[(int)deleteIndexAt[i]];
                    Graphics g = pix.CreateGraphics();
                    ControlPaint.DrawFocusRectangle(g, NetRectangle);
                    pix.Invalidate();
                    pix.Refresh();
                }

            }
            catch (Exception)
            {

            }
        }


        #endregion

        #region Write XML Method

        /// <summary>
        /// Method to write graphics points to XML file. 
        /// </summary>
        /// <param name="FilePath">physical path of the xml file.</param>  
        public void Graphics_WriteXML(string FilePath)
        {
            try
            {
                // Nothing is written when no strokes exist, so an earlier file is left unchanged.
                if (graphicsList.Count > 0)
                {
                    CreateXMLTable();


                    // One row is written per point, with Index set to the stroke's position plus
                    // one and PictureBoxID set to the owning box's Name. A three-point stroke at
                    // position 0 on a box named pb1 gives three rows with Index 1. Deleted strokes
                    // are empty lists and give no rows, so Index values in the file can skip
                    // numbers.
                    for (int i = 0; i < graphicsList.Count; i++)
                    {
                        if (FinalList.Count > 0)
                        {
                            PictureBox pb = (PictureBox)FinalList[i];
                            ArrayList strokePoints = (ArrayList)graphicsList[i];

                            IEnumerator enumerator = strokePoints.GetEnumerator();
                            int PointX = 0;
                            int PointY = 0;
                            while (enumerator.MoveNext() == true)
                            {
                                PointX = ((Point)enumerator.Current).X;
                                PointY = ((Point)enumerator.Current).Y;

                                drGraphicsRow = dtGraphicsDetails.NewRow();
                                drGraphicsRow["Index"] = i + 1;
                                drGraphicsRow["PictureBoxID"] = pb.Name;
                                drGraphicsRow["pointX"] = PointX;
                                drGraphicsRow["pointY"] = PointY;
                                dtGraphicsDetails.Rows.Add(drGraphicsRow);

                            }
                        }
                    }

                    try
                    {
                        // A failed write is reported to the user, while other failures in this
                        // method are ignored.
                        dtGraphicsDetails.WriteXml(FilePath);
                    }
                    catch (Exception ex)
                    {
                        MessageBox.Show("Unable to save annotations: " + ex.Message);
                    }
                 
                    
                }
            }
            catch (Exception)
            {

            }
        }

        /// <summary>
        /// creates datatable for each object
        /// </summary>
        private void CreateXMLTable()
        {
            try
            {
                // The columns are added without a type, so they hold strings. CreatePoints
                // therefore converts the point columns with Convert.ToInt32 and compares Index as
                // text. Their order of Index, PictureBoxID, pointX and pointY is what CreatePoints
                // relies on when it reads by position.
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
            }
            catch (Exception)
            {
            }
        }

        #endregion 

        #region Load Xml Graphics Methods

        private void LoadAnnotations(string PictureboxName, Graphics g, Color clr, object sender)
        {
                CreatePoints(PictureboxName, g, clr, sender);
            
        }

        /// <summary>
        /// Adds Array List of obects to secref Arraylist(graphicsList). This Array list is used for multiple objects in a picturebox
        /// </summary>
        /// <param name="PictureboxName">this parameter is to identify correct picturebox id</param>
        /// <param name="g">to create graphics</param>
        /// <param name="clr">defines color</param>
        /// <param name="sender"></param>
        private void CreatePoints(string PictureboxName, Graphics g, Color clr, object sender)
        {
            try
            {
                PictureBox pb = (PictureBox)sender;
                string PictureboxName_Temp = pb.Name;
                DataRow[] dr = null;


                // Runs only when the painted box, sender, has the requested name. pictureBox_Paint
                // calls this once for each box in PictureboxID, so only the painted box's rows are
                // read.
                if (PictureboxName_Temp.Equals(PictureboxName))
                {
                    // Single quotes are doubled so that a name containing a quote stays inside the
                    // filter's string literal.
                    string escapedName = PictureboxName.Replace("'", "''");

                    dr = dtGraphicPointsDetails.Select("PictureBoxID='" + escapedName + "'");

                    // dtPoint keeps only the Index column, and ToTable(true, ...) reduces it to
                    // this box's distinct stroke numbers. Rows (1,pb1,10,20), (1,pb1,15,25) and
                    // (2,pb1,40,40) give the Index values 1 and 2, so two strokes are rebuilt.
                    dtPoint = new DataTable();
                    dtPoint.Columns.Add("Index");
                    foreach (DataRow pointRow in dr)
                    {
                        dtPoint.ImportRow(pointRow);
                    }
                    DataView view = dtPoint.DefaultView;

                    DataTable strokeNumbers = view.ToTable(true, new string[] { "Index" });

                    for (int j = 0; j < strokeNumbers.Rows.Count; j++)
                    {
                        dr = dtGraphicPointsDetails.Select("PictureBoxID='" + escapedName + "' and Index= '" + strokeNumbers.Rows[j].ItemArray[0] + "'");

                        if (dr.Length > 0)
                        {

                            pointArray = new ArrayList();

                            for (int i = 0; i < dr.Length; i++)
                            {
                                // Positions 2 and 3 of the item array are pointX and pointY.
                                int X1 = Convert.ToInt32(dr[i].ItemArray[2]);
                                int Y1 = Convert.ToInt32(dr[i].ItemArray[3]);

                                pointArray.Add(new Point(X1, Y1));



                            }
                            // The rebuilt stroke and its owning box are appended at the end of
                            // both lists, the same way a hand-drawn stroke is.
                            int StoreIndex = graphicsList.Count;
                            FinalList.Insert(StoreIndex, sender);
                            graphicsList.Insert(StoreIndex, pointArray);
                        }


                    }




                }
            }
            catch (Exception)
            {
            }
        }

       
        #endregion

        #region Draw

        /// <summary>
        ///  Draw Graphics for Graphic List of the picture box.
        /// </summary>
        /// <param name="g">Graphics value to create Graphics</param>
        /// <param name="sender">Picture box being drawn</param>
        private void Draw(Graphics g, object sender)
        {
            try
            {
                PictureBox pb = (PictureBox)sender;

                // Positions in FinalList of strokes that belong to the painted box, matched by
                // name.
                indexAt = new ArrayList();


                // Save the index of the visible  Picturebox element
                for (int i = 0; i < FinalList.Count; i++)
                {
                    PictureBox pix = (PictureBox)FinalList[i];
                    string PictureboxName_Temp = pix.Name;

                    if (pb.Name == PictureboxName_Temp)
                    {
                        indexAt.Add(i);

                        // The selection rectangle is drawn only on the box where the last Pointer
                        // drag ended, once for each of that box's strokes.
                        if (strCurrentPictureBox == PictureboxName_Temp)
                        {
                            ControlPaint.DrawFocusRectangle(g, NetRectangle);

                        }
                        
                    }

                }

                for (int i = 0; i < indexAt.Count; i++)
                {
                    int index = (int)indexAt[i];
                    ArrayList strokePoints = (ArrayList)graphicsList[index];
                    // Lists with fewer than two points, including deleted strokes, draw nothing.
                    if (strokePoints.Count > 1)
                    {
                        DrawGraphics(g, strokePoints, Color.Red);
                    }
                }


            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Draw Graphics for Selected Array List with passed color.
        /// </summary>
        /// <param name="g">Graphics value to create Graphics</param>
        /// <param name="ar">Selected Array List for Graphics</param>
        /// <param name="clr">Color for graphics</param>
        private void DrawGraphics(Graphics g, ArrayList ar, Color clr)
        {
            try
            {
                // Points are joined in order with a 2-pixel anti-aliased pen. The first point only
                // starts the line, so n points draw n-1 segments.
                int prevX = 0, prevY = 0;
                g.SmoothingMode = SmoothingMode.AntiAlias;
                Pen pen = new Pen(clr, 2);

                IEnumerator e = ar.GetEnumerator();
                if (e.MoveNext())
                {
                    prevX = ((Point)e.Current).X;
                    prevY = ((Point)e.Current).Y;

                }

                while (e.MoveNext())
                {
                    int x = ((Point)e.Current).X;
                    int y = ((Point)e.Current).Y;
                    g.DrawLine(pen, prevX, prevY, x, y);

                    prevX = x;
                    prevY = y;
                }

                pen.Dispose();
                pen = null;

            }
            catch (Exception)
            {
            }
        }

        #endregion

        /// <summary>
        /// Builds the hit area of one stroke in AreaRegion. The path is closed back to the first
        /// point, so the filled shape between the points counts, and the widened outline is added
        /// on top. An empty list gives an empty region, so a deleted stroke is never hit.
        /// </summary>
        private void CreateObjects(ArrayList pArray)
        {
            try
            {
                AreaPath = new GraphicsPath();
                int prevX = 0, prevY = 0;
                IEnumerator e = pArray.GetEnumerator();
                if (e.MoveNext())
                {
                    prevX = ((Point)e.Current).X;
                    prevY = ((Point)e.Current).Y;

                }

                while (e.MoveNext())
                {
                    int x = ((Point)e.Current).X;
                    int y = ((Point)e.Current).Y;
                    AreaPath.AddLine(prevX, prevY, x, y);

                    prevX = x;
                    prevY = y;
                }
                AreaPath.CloseFigure();
                AreaRegion = new Region(AreaPath);
                // The widened outline is added, so a straight stroke, which encloses no area, can
                // be hit as well.
                using (Pen widenPen = new Pen(Color.Black, 2))
                {
                    AreaPath.Widen(widenPen);
                }
                AreaRegion.Union(AreaPath);

            }
            catch (Exception)
            {
            }



        }
        
        #region Mouse Events


        /// <summary>
        /// A double-click selects the stroke under the click in that box and switches to "Move".
        /// The following mouse moves then drag the stroke until a single click ends the move.
        /// </summary>
        public void pictureBox_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            m_SelectedToolButton = "Move";
            SelectAt(sender);
            CurrentLocationX = e.X;
            CurrentLocationY = e.Y;
            // lastPoint goes back to the click, so the first move starts there.
            lastPoint.X = e.X;
            lastPoint.Y = e.Y;
                    }

        /// <summary>
        /// Picture Box Mouse Click Event
        /// </summary>
        /// <param name="sender">object variable</param>
        /// <param name="e">mouse event arguments</param>
        public void pictureBox_MouseClick(object sender, MouseEventArgs e)
        {
            try
            {
                CurrentLocationX = e.X;
                CurrentLocationY = e.Y;

                // A single click while moving ends the move. The selection is cleared to a zero
                // rectangle and the tool becomes lowercase "pointer", which none of the tool
                // checks here match, so drags neither draw nor select until a tool button is used.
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
            catch (Exception)
            {
            }


        }

        /// <summary>
        /// Picture Box Mouse Up Event
        /// </summary>
        /// <param name="sender">object variable</param>
        /// <param name="e">mouse event arguments</param>
        public void pictureBox_MouseUp(object sender, MouseEventArgs e)
        {
            try
            {
                // The points gathered since the press become a stored stroke on this box.
                // pointArray itself is stored, which is why the next press makes a new list.
                if (m_SelectedToolButton == "Line" && e.Button == MouseButtons.Left)
                {
                    int storeIndex = graphicsList.Count;
                    FinalList.Insert(storeIndex, sender);
                    graphicsList.Insert(storeIndex, pointArray);
                }
                PictureBox pb = null;
                // The release point closes the selection begun at mouse-down, and the box where
                // the release happened becomes the one that btnDelete_Click and Draw act on.
                if (m_SelectedToolButton == "Pointer")
                {
                    lastPoint.X = e.X;
                    lastPoint.Y = e.Y;
                    NetRectangle = DrawRectangle.GetNormalizedRectangle(startPoint, lastPoint);

                    //Determine which picture box get deleted
                    strCurrentPictureBox = string.Empty;

                   
                     pb = (PictureBox)sender;
                    strCurrentPictureBox = pb.Name;

                    CurrentPix = pb;
                }

                // Set on every release, whatever the tool.
                m_FinishedDraw = "Done";
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Picture Box Mouse Down Event
        /// </summary>
        /// <param name="sender">object variable</param>
        /// <param name="e">mouse event arguments</param>
        public void pictureBox_MouseDown(object sender, MouseEventArgs e)
        {
            try
            {
                // Every left press, whatever the tool, starts a new figure and new point lists.
                if (currentTool == "P" & e.Button == MouseButtons.Left)
                {
                if (mousePath[1] == null)
                    {
                        mousePath[1] = new System.Drawing.Drawing2D.GraphicsPath();
                    }
                    mousePath[1].StartFigure();
                    DrawPolygon(e.X, e.Y);
                  }


                //For Pointer
                if (m_SelectedToolButton == "Pointer")
                {
                    // startPoint is the first corner of the selection, and mouse-up supplies the
                    // other.
                    startPoint.X = e.X;
                    startPoint.Y = e.Y;
                }


            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Mouse Move Event, called to draw objects
        /// </summary>
        /// <param name="sender">object variable</param>
        /// <param name="e">mouse event arguments</param>
        public void pictureBox_MouseMove(object sender, MouseEventArgs e)
        {
            try
            {
                // Once the tool is "Move", the stroke follows every mouse move, with or without a
                // button pressed.
                if (m_SelectedToolButton == "Move" && m_FinishedDraw == "Done")
                {
                    MoveObjects(e.X, e.Y);
                }
                PictureBox pictureBox = (PictureBox)sender;

                if (m_SelectedToolButton == "Line")
                {
                    // Only left-button drags add points. Each point also gets a zero-length
                    // segment in mousePath[1], which the press created.
                    if (currentTool == "P" & e.Button == MouseButtons.Left)
                    {
                        mousePath[1].AddLine(e.X, e.Y, e.X, e.Y);
                        addPoint(e.X, e.Y);
                    }

                    lastX = e.X;
                    lastY = e.Y;
                }

                // The box is invalidated on every move so that pictureBox_Paint shows the growing
                // stroke or the moved one.
                pictureBox.Invalidate();

                    // lastPoint is updated after MoveObjects has used it, and it gives the next
                    // move its starting point.
                    lastPoint.X = e.X;
                    lastPoint.Y = e.Y;
        


            }
            catch (Exception)
            {
            }


        }

        /// <summary>
        /// Picture Box Paint Event
        /// </summary>
        /// <param name="sender">object variable</param>
        /// <param name="e">paint event arguments</param>
        public void pictureBox_Paint(object sender, PaintEventArgs e)
        {
            try
            {
                PictureBox pictureBox = (PictureBox)sender;

                // Draw current graphics to picturebox
                DrawGraphics(e.Graphics, ar, Color.Red);

                //After loading annotations, create them for the painted picturebox, once per load
                if (m_SelectedToolButton == "GenerateAnnotations" && loopCount == 0 && !loadedBoxes.Contains(sender))
                {
                    // Each box in PictureboxID is offered, but CreatePoints adds only the rows for
                    // the box being painted. Adding sender to loadedBoxes keeps a repaint from
                    // adding the same strokes twice.
                    for (int i = 0; i < PictureboxID.Count; i++)
                    {
                        PictureBox pb = (PictureBox)PictureboxID[i];
                        LoadAnnotations(pb.Name, pb.CreateGraphics(), Color.Black, sender);
                    }
                    loadedBoxes.Add(sender);
                }


                if (graphicsList.Count > 0)
                {
                    Draw(e.Graphics, sender);
                }
            }
            catch
            {
           }
        }

        /// <summary>
        /// Mouse Leave Event.
        /// </summary>
        /// <param name="sender">object variable</param>
        /// <param name="e">Event Arguments</param>
        public void pictureBox_MouseLeave(object sender, EventArgs e)
        {
            try
            {

                // Clears only the live preview list ar. pointArray, which mouse-up stores, keeps
                // its points.
                if (ar != null)
                {
                    ar.Clear();
                    PictureBox pictureBox = (PictureBox)sender;
                    pictureBox.Invalidate();
                    pictureBox.Refresh();
                }

            }
            catch (Exception)
            {
            }
        }

        #endregion
    }
}
