// Stand-in for CSI_ImageControl.ImageControl, the picture viewer in RALTAREN's frmImageUpdate:
// the properties its designer and code set, drawing Image from Origin at ZoomFactor.
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace CSI_ImageControl
{
    public class ImageControl : Control
    {
        private Image m_Image;
        private Point m_Origin = Point.Empty;
        private double m_Zoom = 1.0;

        public ImageControl()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true);
        }

        /// <summary>The picture shown.</summary>
        public Image Image
        {
            get { return m_Image; }
            set { m_Image = value; Invalidate(); }
        }

        /// <summary>The point of the picture drawn at the control's top left corner.</summary>
        public Point Origin
        {
            get { return m_Origin; }
            set { m_Origin = value; Invalidate(); }
        }

        public double ZoomFactor
        {
            get { return m_Zoom; }
            set { m_Zoom = value > 0 ? value : 1.0; Invalidate(); }
        }

        // Settings the designer gives (no initial image, no stretching, panning and zooming by
        // mouse); the stand-in draws only.
        public Image initialimage { get; set; }
        public bool StretchImageToFit { get; set; }
        public MouseButtons PanButton { get; set; }
        public bool PanMode { get; set; }
        public bool ScrollbarsVisible { get; set; }
        public bool ZoomOnMouseWheel { get; set; }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (m_Image == null) return;
            e.Graphics.InterpolationMode = InterpolationMode.HighQualityBicubic;
            e.Graphics.DrawImage(m_Image, new RectangleF(
                (float)(-m_Origin.X * m_Zoom), (float)(-m_Origin.Y * m_Zoom),
                (float)(m_Image.Width * m_Zoom), (float)(m_Image.Height * m_Zoom)));
        }
    }
}
