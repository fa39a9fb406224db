using System;
using System.Collections;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using Ionic.Zip;

namespace Annotation
{
    /// <summary>
    /// Control for displaying images and draw anotation on it.
    /// That to be used in DCM Product.
    /// </summary>
    public class Annotation
    {
        #region constants
        /// <summary>
        /// Unused in the shown code.
        /// </summary>
        private const int minDistance = 225;
        #endregion

        #region member variables
        /// <summary>
        /// Reference to m_Pen button.
        /// </summary>
        internal System.Windows.Forms.Button Button1;
        internal System.Windows.Forms.Button Button2;
        internal System.Windows.Forms.Button Button3;
        /// <summary>
        /// Alpha value of the pen color.
        /// </summary>
        private int myAlpha = 100;
        /// <summary>
        /// The m_Pen color of the annotation
        /// </summary>
        private System.Drawing.Color myUserColor;

        /// <summary>
        /// the width of the pen
        /// </summary>
        private float myPenWidth = 2.0F;

        /// <summary>
        /// Selected tool from the annotation menu
        /// </summary>
        private string m_SelectedToolButton;

        /// <summary>
        /// this ArrayList will hold the points in the
        /// array which is being drawn. Once a particular array 
        /// has been represented then it will be stored 
        /// in the graphicsList
        /// </summary>
        private ArrayList pointArray;

        /// <summary>
        /// current drawing tool
        /// </summary>
        private string currentTool = "P";
        
        /// <summary>
        /// last x point of the line
        /// </summary>
        private int lastX;
        
        /// <summary>
        /// last y point of the line
        /// </summary>
        private int lastY;

        private TableLayoutPanel tablePanel = new TableLayoutPanel();

        /// <summary>
        /// selection rectangle drawn with the pointer tool
        /// </summary>
        private Rectangle NetRectangle;

        /// <summary>
        /// an graphicsList is an ArrayList which holds the
        /// arrays which contain the points of the annotation
        /// </summary>
        private ArrayList graphicsList;

        private ArrayList indexAt;

        private ArrayList deleteIndexAt;

        /// <summary>
        /// Only indexes 1 and 2 are touched. Index 1 is created on the first left press.
        /// </summary>
        private GraphicsPath[] mousePath = new GraphicsPath[51];

        Color UserSelectedcolor = Color.Black;

        /// <summary>
        /// GraphicsPath component
        /// </summary>
        protected System.Drawing.Drawing2D.GraphicsPath AreaPath;

        /// <summary>
        /// Region component
        /// </summary>
        protected System.Drawing.Region AreaRegion;

       public Point lastPoint = new Point(0, 0);
       public Point startPoint = new Point(0, 0);

        public static string strComments = string.Empty;
        /// <summary>
        /// to store current pictrebox name
        /// </summary>
        private static string strCurrentPictureBox = string.Empty;

        private ArrayList FinalList = new ArrayList();
        
        ArrayList objRectangle = new ArrayList();

        #endregion

        #region  Constructor/Destructor

        /// <summary>
        /// Public constructor
        /// </summary>
        public Annotation()
        {
            graphicsList = new ArrayList();
        }

        #endregion


        #region Methods

        /// <summary>
        /// Button presses begins the pen drawing method.
        /// The button name and mouse actions are matched.
        /// If match found new line is drawn.
        /// </summary>
        /// <param name="sender">The component that fires event</param>
        /// <param name="e">The event generated</param>
        public void btnPen_Click(object sender, System.EventArgs e)
        {
            m_SelectedToolButton = "Line";
            // Starting new figures makes the next pen stroke begin apart from any earlier ones
            // recorded in these paths.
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
        /// Button press begin's pointer function.
        /// With this method pointer tool will be selected
        /// and Annotation is enabled with the pointer tool
        /// </summary>
        /// <param name="sender">The component that fires event</param>
        /// <param name="e">The event generated</param>
        public void btnPointer_Click(object sender, System.EventArgs e)
        {
            m_SelectedToolButton = "Pointer";            
        }

        /// <summary>
        /// Deletes the annotations of the current picture box
        /// that lie within the selected rectangle.
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public void btnDelete_Click(object sender, System.EventArgs e)
        {
            // Work for delete selected range
            if (NetRectangle.Width != 0)
            {
                int count = graphicsList.Count;
                bool hitsSelection = false;
                deleteIndexAt = new ArrayList();

                for (int index = 0; index < FinalList.Count; index++)
                {
                    PictureBox p = (PictureBox)FinalList[index];
                    string name = p.Name;
                    if (strCurrentPictureBox == name)
                    {
                        deleteIndexAt.Add(index);
                    }
                }

                // The loop walks backwards from the last index. DeleteSelection replaces the entry
                // in place, so the indexes in deleteIndexAt stay aligned with graphicsList.
                for (int i = count - 1; i >= 0; i--)
                {
                    
                    CreateObjects((ArrayList)this.graphicsList[i]);
                    
                    // The stroke's closed region is tested against the selection rectangle. Any
                    // overlap counts, so a stroke that only touches the rectangle is still
                    // removed.
                    hitsSelection = AreaRegion.IsVisible(NetRectangle);
                    
                    bool ownedBySelectedBox = false;
                    if (hitsSelection)
                    {
                        // Only strokes owned by the picture box that was last marked with the
                        // pointer may be removed. A stroke on another box that overlaps the same
                        // coordinates is left alone.
                        foreach (int ownedIndex in deleteIndexAt)
                        {
                            if (ownedIndex == i)
                            {
                                ownedBySelectedBox = true;
                            }
                        }
                        if (ownedBySelectedBox)
                        {
                            // The entry is swapped for an empty list instead of being removed, which
                            // keeps the index pairing with FinalList. Draw skips lists with fewer
                            // than two points.
                            DeleteSelection(i);
                        }

                    }
                }
                // Resetting both corners gives an empty rectangle, so a second delete click shows
                // the prompt until a new area is marked.
                startPoint.X = 0;
                startPoint.Y = 0;
                lastPoint.X = 0;
                lastPoint.Y = 0;
                NetRectangle = DrawRectangle.GetNormalizedRectangle(startPoint, lastPoint);
               
            }
            else
            {
                MessageBox.Show("please Select Annotation to delete");
            }
        }

        /// <summary>
        /// Selected item in the list will be deleted
        /// </summary>
        /// <returns>Return true if the selected value deleted</returns>
        public bool DeleteSelection(int index)
        {
            bool flag = false;
            // RemoveAt followed by Insert at the same index keeps the count unchanged. This
            // preserves the one-to-one index match with FinalList.
            graphicsList.RemoveAt(index);
            graphicsList.Insert(index, new ArrayList());
            flag = true;
            return flag;
        }


        /// <summary>
        /// Add point to ann arraylist with current x and y
        /// so that current moving point will be added to 
        /// the ann arraylist
        /// </summary>
        /// <param name="x1">current X</param>
        /// <param name="y1">current Y</param>
        public void addPoint(int x1, int y1)
        {
            pointArray.Add(new Point(x1, y1));
        }

        /// <summary>
        /// Sets the all the graphics path objects to new state
        /// for new line that are drawn
        /// </summary>
        /// <param name="sender">The component that fires event</param>
        /// <param name="e">mouse event</param>
        public void pictureBox_MouseMove(object sender, MouseEventArgs e)
        {
            PictureBox picturebox = (PictureBox)sender;
            if (m_SelectedToolButton == "Line")
            {
                if (currentTool == "P" && e.Button == MouseButtons.Left)
                {
                    // A zero-length segment at the cursor position starts or extends the figure
                    // that was opened on mouse down. This needs mousePath[1], which is created
                    // only on a left-button mouse down with tool "P".
                    this.mousePath[1].AddLine(e.X, e.Y, e.X, e.Y);
                    // This appends to the list created in DrawPolygon. A left drag that did not
                    // begin with a mouse down here has no list yet to add to.
                    addPoint(e.X, e.Y);
                }

                this.lastX = e.X;
                this.lastY = e.Y;
            }


            // force the window to repaint
            picturebox.Invalidate(); 
        }

        /// <summary>
        /// Public method DrawPolygon to add the starting points(x,y)
        /// to the pointArray
        /// </summary>
        /// <param name="x">X value</param>
        /// <param name="y">Y value</param>
        public void DrawPolygon(int x, int y)
        {
            // A new list is created for every stroke rather than cleared, because graphicsList
            // keeps the previous one by reference.
            pointArray = new ArrayList();
            pointArray.Add(new Point(x, y));
        }

        /// <summary>
        /// Sets the all the graphics path objects to new state
        /// for new line that are drawn and starts the drawing 
        /// for current X and Y position
        /// </summary>
        /// <param name="sender">The component that fires event</param>
        /// <param name="e">mouse event</param>
        public void pictureBox_MouseDown(object sender, MouseEventArgs e)
        {
            // Points start recording on every left press, even with the pointer tool. The
            // resulting entry is then stored by mouse up like any stroke.
            if (currentTool == "P" && e.Button == MouseButtons.Left)
            {
                if (mousePath[1] == null)
                {
                    mousePath[1] = new GraphicsPath();
                }
                
                // A new figure stops the next points from joining the previous stroke inside the
                // shared path.
                mousePath[1].StartFigure();
                
                // as mouse goes down add the first point
                DrawPolygon(e.X, e.Y);
                
            }

            if (m_SelectedToolButton == "Pointer")
            {
                // With the pointer tool, the press sets one corner of the selection. Mouse up sets
                // the opposite corner.
                startPoint.X = e.X;
                startPoint.Y = e.Y;
            }

        }

        /// <summary>
        /// Paint event to draw line objects on the picture box.
        /// </summary>
        /// <param name="sender">The component that fires event</param>
        /// <param name="e">The paint event</param>
        public void pictureBox_Paint(object sender, PaintEventArgs e)
        {
            // Any exception during painting is caught and discarded so a bad entry does not stop
            // the control from painting.
            try
            {
                myUserColor = Color.Red;
                myAlpha = 100;
                {
                    // This pen is never used; Draw and DrawGraphics draw with their own red pen of
                    // width 2.
                    Pen p = new Pen(Color.FromArgb(myAlpha, UserSelectedcolor), myPenWidth);
                    if (graphicsList.Count > 0)
                    {
                        Draw(e.Graphics, sender);
                    }
                }
            }

            catch
            {
            }
        }

        /// <summary>
        /// Draws all the point arrays in the graphicsList that
        /// belong to the given picture box
        /// </summary>
        /// <param name="g"> graphics component</param>
        /// <param name="sender">The component that fires event</param>
        public void Draw(System.Drawing.Graphics g, object sender)
        {
            PictureBox pctBox = (PictureBox)sender;

            // Ownership is matched by the Name property. Picture boxes that share a name also
            // share each other's strokes and the focus rectangle.
            indexAt = new ArrayList();
            for (int j = 0; j < FinalList.Count; j++)
            {
                PictureBox p1 = (PictureBox)FinalList[j];
                string name = p1.Name;
                if (pctBox.Name == name)
                {
                    indexAt.Add(j);

                    // The selection rectangle is drawn only on the picture box where the pointer
                    // tool last finished.
                    if (strCurrentPictureBox == name)
                    {
                        System.Windows.Forms.ControlPaint.DrawFocusRectangle(g, NetRectangle);
                    }
                }

            }

            // get all the arrays from the graphicsList and draw
            for (int i = 0; i < indexAt.Count; i++)
            {
                int index = (int)indexAt[i];
                ArrayList ar = (ArrayList)this.graphicsList[index];
                // A single point cannot form a line, and DrawGraphics would draw nothing for it,
                // so such entries are skipped.
                if (ar.Count > 1)
                {
                    DrawGraphics(g, ar);
                }
            }
        }

        /// <summary>
        /// This function recieves arraylist of points.
        /// As it recievies a array list it must have atleast 
        /// two points. From that two points line shapes 
        /// is drawn.
        /// </summary>
        /// <param name="g">reference of graphics object</param>
        /// <param name="ar">list of points to connect</param>
        public void DrawGraphics(System.Drawing.Graphics g, ArrayList ar)
        {
            int intX = 0;
            int intY = 0;
            g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias;
            {

                int x, y;
                Pen p = new Pen(Color.Red, myPenWidth);

                System.Collections.IEnumerator enumerator = ar.GetEnumerator();
                {
                    if (enumerator.MoveNext())
                    {
                        intX = ((Point)enumerator.Current).X;
                        intY = ((Point)enumerator.Current).Y;
                       
                    }
                    // This connects each point to the previous one. For points (1,1), (4,5), (9,5)
                    // it draws two segments: (1,1)-(4,5) and (4,5)-(9,5).
                    while (enumerator.MoveNext())
                    {
                         x = ((Point)enumerator.Current).X;
                         y = ((Point)enumerator.Current).Y;
                        g.DrawLine(p, intX, intY, x, y);
                        intX = x;
                        intY = y;
                    }

                }

                p.Dispose();
              
            }
        }

        /// <summary>
        /// User press the mouse up then get all the points recorded in 
        /// pointArray and add to the graphicsList. This graphicsList will 
        /// be referred and all the line points will be drawn.
        /// </summary>
        /// <param name="sender">The component that fires event</param>
        /// <param name="e">mouse event</param>
        public void pictureBox_MouseUp(object sender, MouseEventArgs e)
        {
            int count = graphicsList.Count;
            // FinalList and graphicsList are always inserted at the same index, so FinalList[i] is
            // the picture box that owns graphicsList[i]. Every left mouse up that ends a recorded
            // press appends a pair, whatever the tool, so both lists only grow.
            if (e.Button == MouseButtons.Left && pointArray != null)
            {
                FinalList.Insert(count, sender);
                // This stores the same list object that pointArray refers to. The next mouse down
                // gives pointArray a fresh list, so this entry keeps its points.
                graphicsList.Insert(count, pointArray);
            }

            if (m_SelectedToolButton == "Pointer")
            {
                lastPoint.X = e.X;
                lastPoint.Y = e.Y;
                // The rectangle is normalized so that a drag in any direction gives a positive
                // width and height. btnDelete_Click relies on a non-zero width.
                NetRectangle = DrawRectangle.GetNormalizedRectangle(startPoint, lastPoint);

                // The name is kept statically, so it is shared by all Annotation instances.
                strCurrentPictureBox = string.Empty;
                PictureBox picturebox = (PictureBox)sender;
                strCurrentPictureBox = picturebox.Name;
            }
        }

        /// <summary>
        /// CreateObjects method: Create GraphicsPath and Region objects
        /// </summary>
        protected void CreateObjects(ArrayList pArray)
        {
            // Create a GraphicsPath object.
            AreaPath = new System.Drawing.Drawing2D.GraphicsPath();

            int intX = 0;
            int intY = 0;
                int x = 0;
                int y = 0;

                System.Collections.IEnumerator enumerator = pArray.GetEnumerator();
                {
                    if (enumerator.MoveNext())
                    {

                        intX = ((Point)enumerator.Current).X;
                        intY = ((Point)enumerator.Current).Y;
                    }

                    while (enumerator.MoveNext())
                    {
                        x = ((Point)enumerator.Current).X;
                        y = ((Point)enumerator.Current).Y;
                        AreaPath.AddLine(intX, intY, x, y);
                        intX = x;
                        intY = y;
                    }
                }
                // Closing the figure joins the last point back to the first. This gives an open
                // freehand stroke an area that Region can test against.
                AreaPath.CloseFigure();

                // Create a Region object from the path.
                AreaRegion = new System.Drawing.Region(AreaPath);
                // Widening turns the stroke into its drawn outline, which is added to the region,
                // so a straight stroke, which encloses no area, can be hit as well.
                using (Pen widenPen = new Pen(Color.Black, myPenWidth))
                {
                    AreaPath.Widen(widenPen);
                }
                AreaRegion.Union(AreaPath);
            
        }
       
        private void button4_Click(object sender, EventArgs e)
        {
            m_SelectedToolButton = "Text";
        }
        #endregion
    }
}
