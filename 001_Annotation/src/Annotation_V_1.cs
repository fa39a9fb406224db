/*
 * Lets the user draw red freehand strokes on a set of picture boxes with the left mouse button,
 * select a rectangle in one box and delete the strokes it touches, and save all strokes to
 * GraphicsPoints.XML in the application's base directory and load them back. Each stroke is a list
 * of Points in graphicsList, and the picture box it belongs to is stored at the same index in
 * FinalList; the methods that add, delete, draw and save all rely on that pairing. Mouse-down
 * starts a stroke, mouse-move in Line mode extends it, and a left mouse-up commits it. In Pointer
 * mode the same down/up pair also records the selection rectangle and the box it was made in. The
 * View click reads the file into a table, and each box's next Paint pulls its own rows back into
 * the two lists and draws them.
 */
using Ionic.Zip;
using System;
using System.IO;
using System.Collections;
using System.Data;
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace Annotation
{
    /// <summary>
    /// Freehand annotation of picture boxes, with saving to and loading from XML.
    /// </summary>
    public class Annotation_V_1
    {
        /// <summary>
        /// Static, so each new instance overwrites the value for all instances.
        /// </summary>
        static string Path = string.Empty;

        const int minDistance = 225;

        public static string strComments = string.Empty;

        /// <summary>
        /// Name of the picture box in which the last Pointer mouse-up happened. Draw and
        /// btnDelete_Click compare owner names against it. Being static, it is shared by all
        /// instances.
        /// </summary>
        private static string strCurrentPictureBox = string.Empty;

        internal Button Button1;

        internal Button Button2;

        internal Button Button3;

        /// <summary>
        /// Mode string set by the button handlers: "Line", "Pointer", "Text" or
        /// "GenerateAnnotations". It starts null, so until a tool button is clicked, mouse moves
        /// add no points and Paint loads nothing.
        /// </summary>
        private string m_SelectedToolButton;

        /// <summary>
        /// The ar parameter is stored as PictureboxID, not in the ar field. graphicsList is created
        /// here because MouseUp, Paint and the button handlers all read it.
        /// </summary>
        public Annotation_V_1(ArrayList ar, string FilePath)
        {
            graphicsList = new ArrayList();
            PictureboxID = ar;
            Path = FilePath;
        }

        /// <summary>
        /// StartFigure makes the next AddLine on each existing path begin a new figure instead of
        /// joining the last point drawn before the switch.
        /// </summary>
        public void btnPen_Click(object sender, EventArgs e)
        {
            m_SelectedToolButton = "Line";
            if (null != mousePath[1]) mousePath[1].StartFigure();
            if (null != mousePath[2]) mousePath[2].StartFigure();
        }

        public void btnPointer_Click(object sender, EventArgs e)
        {
            m_SelectedToolButton = "Pointer";
        }

        /// <summary>
        /// Deletes only strokes that belong to the picture box last used for a Pointer selection
        /// and whose line or enclosed area meets the selection rectangle. A zero-width rectangle means no
        /// selection was made.
        /// </summary>
        public void btnDelete_Click(object sender, EventArgs e)
        {
            if (NetRectangle.Size.Width != 0)
            {
                int Index = graphicsList.Count;
                bool hitsSelection;
                bool ownedBySelectedBox;
                deleteIndexAt = new ArrayList();
                // First pass: records every index whose owner box has the selected name. Because
                // of the FinalList/graphicsList pairing, these are the only strokes this delete
                // may remove.
                for (int o = 0; o < FinalList.Count; o++)
                {
                    PictureBox pi = (PictureBox)FinalList[o];
                    string boxName = pi.Name;
                    if (strCurrentPictureBox == boxName)
                    {
                        deleteIndexAt.Add(o);
                    }
                }
                // Walks strokes from newest to oldest. CreateObjects rebuilds AreaRegion for each
                // one, so the hit test below always uses the region of stroke i.
                for (int i = Index - 1; i >= 0; i--)
                {
                    CreateObjects((ArrayList)graphicsList[i]);
                    // AreaRegion is the closed figure built by CreateObjects, so a hit means the
                    // rectangle meets the area enclosed by the stroke, or its line.
                    hitsSelection = AreaRegion.IsVisible(NetRectangle);
                    ownedBySelectedBox = false;
                    if (hitsSelection)
                    {
                        foreach (int ownedIndex in deleteIndexAt)
                        {
                            if (ownedIndex == i)
                            {
                                ownedBySelectedBox = true;
                            }
                        }

                        if (ownedBySelectedBox)
                        {
                            DeleteSelection(i);
                        }
                    }
                }

                for (int i = 0; i < deleteIndexAt.Count; i++)
                {
                    // If any stroke was deleted, DeleteSelection has zeroed startPoint and
                    // lastPoint, so this rectangle is rebuilt from two (0,0) corners; otherwise it
                    // is the same selection. The loop runs once per owned stroke, so the same box
                    // may be redrawn several times.
                    NetRectangle = DrawRectangle.GetNormalizedRectangle(startPoint, lastPoint);
                    PictureBox pi = (PictureBox)FinalList[(int)deleteIndexAt[i]];
                    Graphics g = pi.CreateGraphics();
                    ControlPaint.DrawFocusRectangle(g, NetRectangle);
                    // Refresh repaints at once, and Draw then draws the focus rectangle again from
                    // NetRectangle, along with the remaining strokes.
                    pi.Invalidate();
                    pi.Refresh();
                }
            }
            else
            {
                MessageBox.Show("please Select Annotation to delete");
            }
        }

        /// <summary>
        /// Replaces the stroke in place instead of removing it, because FinalList is left
        /// unchanged; a removal would shift every later stroke onto the wrong owner box. It also
        /// zeroes the selection corners and always returns true.
        /// </summary>
        public bool DeleteSelection(int index)
        {
            bool _isValid = false;
            graphicsList.RemoveAt(index);
            // The replacement is an empty list. Draw skips any list with one point or
            // fewer.
            graphicsList.Insert(index, new ArrayList());
            startPoint.X = 0;
            startPoint.Y = 0;
            lastPoint.X = 0;
            lastPoint.Y = 0;
            _isValid = true;
            return _isValid;
        }

        #region Private

        private int myAlpha = 100; //alpha channel value (transparency)
        private readonly TableLayoutPanel tablePanel = new TableLayoutPanel();
        private Color myUserColor = new Color(); //holds the User selected (Primary) Color
        private float myPenWidth = 2.0f; //holds the pen width
        private GraphicsPath[] mousePath = new GraphicsPath[51];

        private Color UserSelectedcolor = Color.Black;
        private string currentTool = "P";

        private Point lastPoint = new Point(0, 0); //Last point at which the Draw rectangle routine called.
        private Point startPoint = new Point(0, 0); //start Point at which the Draw rectangle routine called.
        /// <summary>
        /// Owner picture box of each stroke, index-aligned with graphicsList: FinalList[i] is the
        /// box that graphicsList[i] was drawn on or loaded for.
        /// </summary>
        private ArrayList FinalList = new ArrayList();

        private int loopCount = 0;

        /// <summary>
        /// Picture boxes that have already loaded their saved strokes since the last View click.
        /// </summary>
        private ArrayList loadedBoxes = new ArrayList();

        private ArrayList objRectangle = new ArrayList();

        /// <summary>
        /// Points of the stroke being drawn. MouseUp stores this same list object in graphicsList,
        /// so DrawPolygon must create a new list before the next stroke. CreatePoints also
        /// reassigns this field to each stroke it loads.
        /// </summary>
        private ArrayList pointArray;
        /// <summary>
        /// Selection rectangle from the last Pointer drag, in the coordinates of the box named in
        /// strCurrentPictureBox.
        /// </summary>
        private Rectangle NetRectangle;

        #endregion Private

        #region MouseMove Event handl;ers

        //This routine gets called when the mouse moves
        //While the left mouse button is depreessed, 
        //Line items are created

        public void pictureBox_MouseMove(object sender, MouseEventArgs e)
        {
            PictureBox pb = (PictureBox)sender;

            if (m_SelectedToolButton == "Line")
            {
                if (currentTool == "P" && e.Button == MouseButtons.Left)
                {
                    mousePath[1].AddLine(e.X, e.Y, e.X, e.Y);

                    // addPoint appends to both pointArray and ar, so the stored stroke and the
                    // live preview grow together. Example: a press at (5,5) followed by moves to
                    // (10,10) and (12,11) leaves both lists with three points.
                    addPoint(e.X, e.Y);
                }

                lastX = e.X;
                lastY = e.Y;
            }

            // This runs in every mode, so each move triggers a Paint that redraws the live stroke.
            pb.Invalidate();
        }

        //Just like mousemove, we add the line items in the mouseup event.

        public void pictureBox_MouseUp(object sender, MouseEventArgs e)
        {
            // Appends the sender and the finished stroke at the same index. This keeps
            // FinalList[i] as the owner of graphicsList[i]. It runs on every left mouse-up, including
            // in Pointer mode, but only for the left button that started the stroke.
            int Index = graphicsList.Count;
            if (e.Button == MouseButtons.Left && pointArray != null)
            {
                FinalList.Insert(Index, sender);

                graphicsList.Insert(Index, pointArray);
            }

            if (m_SelectedToolButton == "Pointer")
            {
                lastPoint.X = e.X;
                lastPoint.Y = e.Y;
                NetRectangle = DrawRectangle.GetNormalizedRectangle(startPoint, lastPoint);

                strCurrentPictureBox = string.Empty;
                PictureBox p = (PictureBox)sender;
                strCurrentPictureBox = p.Name;
            }
        }

        #endregion MouseMove Event handl;ers

        #region MouseDown Event handl;ers

        //Start Point
        //Start Pooint is where we collect
        //X and Y Positions of the images
        //Once we collect these points, we create a
        //empty arraylist that would hold the points.
        //We will add new items to this list in MouseMOve
        //While the mouse is being dragged.

        public void pictureBox_MouseDown(object sender, MouseEventArgs e)
        {
            // currentTool is initialized to "P" and not changed here, so every left press starts a
            // stroke, in Pointer mode too. In that mode the stroke keeps only the press point,
            // because MouseMove adds points only in Line mode.
            if (currentTool == "P" && e.Button == MouseButtons.Left)
            {
                if (null == mousePath[1])
                {
                    mousePath[1] = new GraphicsPath();
                }

                // Starts a new figure so this stroke is not joined to the previous one in the
                // path.
                mousePath[1].StartFigure();

                DrawPolygon(e.X, e.Y);
            }

            if (m_SelectedToolButton == "Pointer")
            {
                startPoint.X = e.X;
                startPoint.Y = e.Y;
            }
        }

        private int lastX, lastY;

        private ArrayList ar; //holds the points collected for drawing Free hand lines

        /// <summary>
        /// Starts two separate lists, each holding the press point. pointArray becomes the stored
        /// stroke and ar feeds the preview in Paint. Because they are separate, MouseHover can
        /// clear the preview without touching stored strokes.
        /// </summary>
        public void DrawPolygon(int x, int y)
        {
            pointArray = new ArrayList();
            pointArray.Add(new Point(x, y));
            ar = new ArrayList();
            ar.Add(new Point(x, y));
        }

        #endregion MouseDown Event handl;ers

        #region Paint Event handl;ers

        public void pictureBox_Paint(object sender, PaintEventArgs e)
        {
            // Any exception in this handler is swallowed by the empty catch, which also skips the
            // rest of this paint.
            try
            {
                // Draws the live preview in ar before the stored strokes.
                DrawGraphics(e.Graphics, ar, Color.Red);
                // Reloading runs inside Paint while the "GenerateAnnotations" mode is set.
                // Each picture box loads its saved strokes only once per View click.
                if ((m_SelectedToolButton == "GenerateAnnotations") && (loopCount == 0) && !loadedBoxes.Contains(sender))
                {
                    for (int i = 0; i < PictureboxID.Count; i++)
                    {
                        PictureBox pictureBox = (PictureBox)PictureboxID[i];

                        // Each box is passed by name along with the box being painted.
                        // CreatePoints only loads rows when the two match, so each paint loads
                        // only the sender's strokes.
                        LoadAnnotations(pictureBox.Name, pictureBox.CreateGraphics(), Color.Black, sender);
                    }
                    loadedBoxes.Add(sender);
                }

                if (graphicsList.Count > 0)
                {
                    // Draw filters by owner, so each box shows only its own strokes.
                    Draw(e.Graphics, sender);
                }
            }
            catch
            {
            }
        }

        #endregion Paint Event handl;ers

        #region Zoom Event handl;er

        private void LoadAnnotations(string PictureboxName, Graphics g, Color clr, object sender)
        {
            CreatePoints(PictureboxName, g, clr, sender);
        }

        #endregion Zoom Event handl;er

        #region Create Points/Graphics objects and hit test detection

        #region add points to array list

        public void addPoint(int x1, int y1)
        {
            pointArray.Add(new Point(x1, y1));

            ar.Add(new Point(x1, y1));
        }

        #endregion add points to array list

        #region Create XML Points

        /// <summary>
        /// The name check makes this do nothing for every box except the one being painted. Quotes
        /// in the name are doubled so the name stays a single string literal inside the
        /// DataTable.Select filter.
        /// </summary>
        private void CreatePoints(string PictureboxName, Graphics g, Color clr, object sender)
        {
            PictureBox paintedBox = (PictureBox)sender;
            string PBName = paintedBox.Name;
            if (PBName == PictureboxName)
            {
                DataRow[] dr = null;
                string safeName = (PictureboxName ?? string.Empty).Replace("'", "''");

                DataRow[] drPic = dtGraphicPointsDetails.Select("PictureBoxID='" + safeName + "'");
                dtPoint = new DataTable();
                // dtPoint has only an Index column, so ImportRow keeps just each row's Index
                // value. ToTable(true, "Index") then yields one row per distinct stroke number.
                dtPoint.Columns.Add("Index");
                foreach (DataRow pointRow in drPic)
                {
                    dtPoint.ImportRow(pointRow);
                }

                DataView view = dtPoint.DefaultView;
                DataTable PointDistinctValues = view.ToTable(true, "Index");
                for (int i = 0; i < PointDistinctValues.Rows.Count; i++)
                {
                    // Fetches all points of one stroke. ItemArray[2] and [3] are pointX and
                    // pointY, following the column order set in CreateXMLTable. Example: rows (3,
                    // box1, 10, 20) and (3, box1, 12, 22) become one stroke with points (10,20)
                    // and (12,22).
                    dr = dtGraphicPointsDetails.Select("PictureBoxID='" + safeName + "' and Index= '" + PointDistinctValues.Rows[i].ItemArray[0].ToString().Replace("'", "''") + "'");
                    if (dr.Length > 0)
                    {
                        pointArray = new ArrayList();
                        for (int j = 0; j < dr.Length; j++)
                        {
                            int intX = Convert.ToInt32(dr[j].ItemArray[2]);
                            int intY = Convert.ToInt32(dr[j].ItemArray[3]);
                            pointArray.Add(new Point(intX, intY));
                        }
                        // Loaded strokes are appended after any existing ones, with the painted
                        // box as owner, which keeps the two lists aligned. The saved Index value
                        // is not used as a list position.
                        int Index = graphicsList.Count;
                        FinalList.Insert(Index, sender);
                        graphicsList.Insert(Index, pointArray);
                    }
                }
            }
        }

        #endregion Create XML Points

        /// <summary>
        /// The first pass gathers the indices owned by the painted box, comparing names rather than
        /// references. The focus rectangle is drawn inside that loop, once per owned stroke, and
        /// only in the box where the selection was made.
        /// </summary>
        public void Draw(Graphics g, object sender)
        {
            PictureBox paintedBox = (PictureBox)sender;
            indexAt = new ArrayList();
            for (int i = 0; i < FinalList.Count; i++)
            {
                PictureBox p1 = (PictureBox)FinalList[i];
                string PBName = p1.Name;
                if (paintedBox.Name == PBName)
                {
                    indexAt.Add(i);
                    if (strCurrentPictureBox == PBName)
                    {
                        ControlPaint.DrawFocusRectangle(g, NetRectangle);
                    }
                }
            }

            for (int i = 0; i < indexAt.Count; i++)
            {
                int index = (int)indexAt[i];
                ArrayList strokePoints = (ArrayList)graphicsList[index];
                // A stroke with fewer than two points has no segment. This skips deleted slots and
                // the one-point strokes left by Pointer clicks.
                if (strokePoints.Count > 1)
                {
                    DrawGraphics(g, strokePoints, Color.Red);
                }
            }
        }

        /// <summary>
        /// Draws a polyline by joining each point to the next with a pen of width myPenWidth in the
        /// given color. Example: (0,0), (3,4), (6,4) gives two segments; a single point or an empty
        /// list draws nothing.
        /// </summary>
        public void DrawGraphics(Graphics g, ArrayList ar, Color clr)
        {
            int x = 0;
            int y = 0;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            Pen pen = new Pen(clr, myPenWidth);
            IEnumerator enumerator = ar.GetEnumerator();
            if (enumerator.MoveNext())
            {
                x = ((Point)enumerator.Current).X;
                y = ((Point)enumerator.Current).Y;
            }
                 while (enumerator.MoveNext())
                {
                    var ex = ((Point)enumerator.Current).X;
                    var ey = ((Point)enumerator.Current).Y;
                    g.DrawLine(pen, x, y, ex, ey);
                    x = ex;
                    y = ey;
                }
            
            pen.Dispose();
        }

        #endregion Create Points/Graphics objects and hit test detection

        #region Create GraphicsPath Object

        protected GraphicsPath AreaPath;
        protected Region AreaRegion;

        /// <summary>
        /// Create the Object (GraphicsPath) for the item 
        /// </summary>
        protected void CreateObjects(ArrayList pArray)
        {
            AreaPath = new GraphicsPath();
            int x = 0;
            int y = 0;
            IEnumerator enumerator = pArray.GetEnumerator();
            if (enumerator.MoveNext())
            {
                x = ((Point)enumerator.Current).X;
                y = ((Point)enumerator.Current).Y;
            }

            // Joins consecutive points. CloseFigure then adds the edge from the last point back to
            // the first, so a curved stroke encloses an area.
            while (enumerator.MoveNext())
            {
                var ex = ((Point)enumerator.Current).X;
                var ey = ((Point)enumerator.Current).Y;
                AreaPath.AddLine(x, y, ex, ey);
                x = ex;
                y = ey;
            }

            AreaPath.CloseFigure();
            // The region is taken before Widen, because Widen replaces the path's contents with
            // its outline.
            AreaRegion = new Region(AreaPath);
            // The widened outline is added, so a straight stroke, which encloses no area, can be
            // hit as well.
            using (Pen widenPen = new Pen(Color.Black, myPenWidth))
            {
                AreaPath.Widen(widenPen);
            }
            AreaRegion.Union(AreaPath);
        }

        #endregion Create GraphicsPath Object

        private void button4_Click(object sender, EventArgs e)
        {
            m_SelectedToolButton = "Text";
        }

        #region Write New XML

        #region variable declarations

        /// <summary>
        /// Rebuilt by CreateXMLTable on each save and each View. View also assigns it to
        /// dtGraphicPointsDetails, the table that CreatePoints queries.
        /// </summary>
        System.Data.DataTable dtGraphicsDetails;
        System.Data.DataColumn dcGraphicsColumn;
        System.Data.DataRow drGraphicsRow;
        System.Data.DataTable dtGraphicPointsDetails;
        DataTable dtPoint;

        #endregion variable declarations
        /// <summary>
        /// Writes one row per point, with Index set to the stroke's position plus one. Example: the
        /// third stroke, at position 2, with two points gives two rows with Index 3. Deleted
        /// strokes are empty lists and write no rows, so their numbers are absent from the file.
        /// </summary>
        public void btnWriteToXML_Click(object sender, EventArgs e)
        {
            if (graphicsList.Count > 0)
            {
                CreateXMLTable();
                for (int i = 0; i < graphicsList.Count; i++)
                {
                    if (FinalList.Count > 0)
                    {
                        // FinalList[i] is read for each stroke position, so FinalList must be at
                        // least as long as graphicsList.
                        PictureBox ownerBox = (PictureBox)FinalList[i];

                        ArrayList strokePoints = (ArrayList)graphicsList[i];
                        IEnumerator enumerator = strokePoints.GetEnumerator();
                        int x = 0;
                        int y = 0;
                        while (enumerator.MoveNext())
                        {
                            x = ((Point)enumerator.Current).X;
                            y = ((Point)enumerator.Current).Y;
                            drGraphicsRow = dtGraphicsDetails.NewRow();
                            drGraphicsRow["Index"] = i + 1;
                            drGraphicsRow["PictureBoxID"] = ownerBox.Name;
                            drGraphicsRow["pointX"] = x;
                            drGraphicsRow["pointY"] = y;
                            dtGraphicsDetails.Rows.Add(drGraphicsRow);
                        }
                    }
                }
                // WriteXml replaces the file with the strokes currently in memory. When there are
                // no strokes, the file is left as it is.
                dtGraphicsDetails.WriteXml(AppDomain.CurrentDomain.BaseDirectory + @"\GraphicsPoints.XML");
            }
        }

        #endregion Write New XML

        #region Create XMLTable

        /// <summary>
        /// All four columns are untyped, so their values are stored and read back as strings. This
        /// is why Index is compared as a quoted string in CreatePoints.
        /// </summary>
        private void CreateXMLTable()
        {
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

        #endregion Create XMLTable

        #region Read Xml

        /// <summary>
        /// Each entry is an ArrayList of Point for one stroke. Deleted strokes stay as empty lists
        /// so that positions still match FinalList.
        /// </summary>
        private ArrayList graphicsList;

        /// <summary>
        /// Picture boxes passed to the constructor. View repaints them, and Paint offers each name
        /// to the loader.
        /// </summary>
        private ArrayList PictureboxID = new ArrayList();
        private ArrayList indexAt;
        private ArrayList deleteIndexAt;

        private GraphicsPath gp;

        public void btnView_Click(object sender, EventArgs e)
        {
            m_SelectedToolButton = "GenerateAnnotations";
            graphicsList.Clear();
            for (int i = 0; i < PictureboxID.Count; i++)
            {
                PictureBox pictureBox = (PictureBox)PictureboxID[i];
                pictureBox.Invalidate();
                pictureBox.Refresh();
            }
            // A fresh table receives the file, so rows from a previous View are not doubled. If
            // the file is missing, the table stays empty and no strokes load.
            CreateXMLTable();
            if (File.Exists(AppDomain.CurrentDomain.BaseDirectory + @"\GraphicsPoints.XML"))
            {
                dtGraphicsDetails.ReadXml(AppDomain.CurrentDomain.BaseDirectory + @"\GraphicsPoints.XML");
            }
            dtGraphicPointsDetails = dtGraphicsDetails;
            // Clearing loadedBoxes last lets the next Paint of each box load its strokes from the
            // table just read.
            loadedBoxes.Clear();
        }

        #endregion Read Xml

        public void pictureBox1_MouseHover(object sender, EventArgs e)
        {
            // Clears only the preview list ar. The stored stroke in graphicsList is a separate
            // list, so it still draws after the repaint.
            if (ar != null)
            {
                ar.Clear();
                PictureBox pictureBox = (PictureBox)sender;
                pictureBox.Invalidate();
                pictureBox.Refresh();
            }
        }
    }
}
