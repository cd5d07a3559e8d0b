// Stand-in for AxWMPLib.AxWindowsMediaPlayer, the media player control that RALTAREN's
// MusicListen hosts as MP. It plays no sound: it keeps the address and the play state and shows
// them as text, so the program's playlist and lyric timing run. Setting URL opens the media to
// learn its size (see WMPControls): a local file's size on disk, a web address's Content-Length.
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Net;
using System.Windows.Forms;
using WMPLib;

namespace AxWMPLib
{
    public class AxWindowsMediaPlayer : Control, ISupportInitialize
    {
        private readonly WMPControls m_Controls = new WMPControls();
        private string m_Url = "";

        public AxWindowsMediaPlayer()
        {
            SetStyle(ControlStyles.OptimizedDoubleBuffer | ControlStyles.AllPaintingInWmPaint | ControlStyles.UserPaint | ControlStyles.ResizeRedraw, true);
            BackColor = Color.Black;
            ForeColor = Color.White;
            m_Controls.StateChanged = Invalidate;
        }

        /// <summary>The saved control state; the program's resources hold none.</summary>
        public AxHost.State OcxState { get; set; }

        /// <summary>The address of the media to play.</summary>
        public string URL
        {
            get { return m_Url; }
            set
            {
                m_Url = value ?? "";
                m_Controls.Length = MediaLength(m_Url);
                Invalidate();
            }
        }

        public WMPControls Ctlcontrols
        {
            get { return m_Controls; }
        }

        public WMPPlayState playState
        {
            get { return m_Controls.State; }
        }

        /// <summary>The media's size in bytes; -1 when it can't be opened.</summary>
        private static long MediaLength(string url)
        {
            try
            {
                if (File.Exists(url)) return new FileInfo(url).Length;
                using (WebResponse response = WebRequest.Create(url).GetResponse())
                {
                    return response.ContentLength;
                }
            }
            catch (Exception)
            {
                return -1;
            }
        }

        public void BeginInit()
        {
        }

        public void EndInit()
        {
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            TextRenderer.DrawText(e.Graphics, playState.ToString().Substring(5) + " " + System.IO.Path.GetFileName(m_Url),
                Font, ClientRectangle, ForeColor, TextFormatFlags.Left | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
        }
    }
}
