using System;
using System.Drawing;

namespace Annotation
{
    /// <summary>
    /// Rectangle helpers shared by the annotation classes.
    /// </summary>
    public static class DrawRectangle
    {
        /// <summary>
        /// The rectangle spanned by two corner points, whatever their order: a drag in any direction
        /// gives a positive width and height, and two equal points give an empty rectangle.
        /// </summary>
        public static Rectangle GetNormalizedRectangle(Point p1, Point p2)
        {
            return new Rectangle(Math.Min(p1.X, p2.X), Math.Min(p1.Y, p2.Y), Math.Abs(p2.X - p1.X), Math.Abs(p2.Y - p1.Y));
        }
    }
}
