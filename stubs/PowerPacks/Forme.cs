// Stand-in for Visual Basic PowerPacks (Microsoft.VisualBasic.PowerPacks), written for this project: shapes that the container draws with GDI+ on its surface.
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.PowerPacks
{
    public abstract class Shape
    {
        public string Name { get; set; }
        public Color BorderColor { get; set; } = SystemColors.WindowText;

        internal abstract void Disegna(Graphics g);
    }

    public class RectangleShape : Shape
    {
        public Point Location { get; set; }
        public Size Size { get; set; }

        internal override void Disegna(Graphics g)
        {
            using (Pen penna = new Pen(BorderColor))
                g.DrawRectangle(penna, new Rectangle(Location, Size));
        }
    }

    /// <summary>Control that holds the shapes and draws them, behind the other controls of its parent.</summary>
    public class ShapeContainer : Control
    {
        public List<Shape> Shapes { get; } = new List<Shape>();

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            foreach (Shape forma in Shapes)
                forma.Disegna(e.Graphics);
        }
    }
}
