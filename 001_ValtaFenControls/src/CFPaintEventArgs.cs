/*
 * Bundles two rectangles, Bounds and RowBounds, with a Graphics surface into one object whose
 * public fields callers can reassign.
 */
using System.Drawing;

namespace ValtaFen.Controls
{
    public class CFPaintEventArgs
    {
        public Rectangle Bounds;
        public Rectangle RowBounds;
        public Graphics Graphics;
        
        public CFPaintEventArgs(Rectangle bounds, Rectangle rowbounds, Graphics graphics)
        {
            RowBounds = rowbounds;
            Bounds = bounds;
            Graphics = graphics;
        }
    }
}
