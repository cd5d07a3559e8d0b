// Stand-in for the page of the tab control that hosts forms as pages (RALTAREN's main window
// tc1). A page is the header that shows its form's Icon and Text; clicking it selects the page.
using System;
using System.Drawing;
using System.Windows.Forms;

namespace FormTabs
{
    public class TabPage : Control
    {
        private readonly Form m_Form;
        private Icon m_Icon;
        internal TabControl Owner;

        public TabPage(Form form)
        {
            m_Form = form;
            m_Icon = form.Icon;
            Text = form.Text;
            Size = new Size(160, 24);
            Margin = new Padding(0, 0, 2, 0);
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true);
        }

        /// <summary>The form this page hosts.</summary>
        public Form Form
        {
            get { return m_Form; }
        }

        /// <summary>The icon the header shows.</summary>
        public Icon Icon
        {
            get { return m_Icon; }
            set { m_Icon = value; Invalidate(); }
        }

        internal bool Selected
        {
            get { return Owner != null && Owner.SelectedTab == this; }
        }

        /// <summary>Makes this the selected page.</summary>
        public new void Select()
        {
            if (Owner != null) Owner.SelectTab(this);
        }

        /// <summary>Closes the page and its form.</summary>
        public void Close()
        {
            if (Owner != null) Owner.TabPages.Remove(this);
        }

        internal void FormTextChanged(object sender, EventArgs e)
        {
            Text = m_Form.Text;
            Invalidate();
        }

        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            Select();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Rectangle r = ClientRectangle;
            e.Graphics.Clear(Selected ? SystemColors.Window : SystemColors.Control);
            ControlPaint.DrawBorder(e.Graphics, r, SystemColors.ControlDark, ButtonBorderStyle.Solid);
            int x = 4;
            if (m_Icon != null)
            {
                e.Graphics.DrawIcon(m_Icon, new Rectangle(x, (r.Height - 16) / 2, 16, 16));
                x += 20;
            }
            TextRenderer.DrawText(e.Graphics, Text, Font, new Rectangle(x, 0, r.Width - x - 2, r.Height), ForeColor,
                TextFormatFlags.Left | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix);
        }
    }
}
