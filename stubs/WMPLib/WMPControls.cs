// Stand-in for the media player's Ctlcontrols object (play, current position) as RALTAREN's
// MusicListen uses it. No sound is made: play() only starts the clock. A media lasts its size in
// bytes at a nominal bit rate of 128 kbit/s; once the clock passes that, the play state becomes
// wmppsStopped, as the real control's does at the end of a media.
using System;
using System.Diagnostics;

namespace WMPLib
{
    public class WMPControls
    {
        private const long BytesPerSecond = 128000 / 8;
        private readonly Stopwatch m_Clock = new Stopwatch();
        private WMPPlayState m_State = WMPPlayState.wmppsUndefined;
        internal Action StateChanged;

        /// <summary>The size in bytes of the media opened; -1 when it could not be told.</summary>
        internal long Length = -1;

        internal WMPPlayState State
        {
            get
            {
                if (m_State == WMPPlayState.wmppsPlaying && Length >= 0 && m_Clock.Elapsed.TotalSeconds * BytesPerSecond >= Length)
                {
                    m_Clock.Reset();
                    m_State = WMPPlayState.wmppsStopped;
                    if (StateChanged != null) StateChanged();
                }
                return m_State;
            }
        }

        /// <summary>Starts playing from the beginning.</summary>
        public void play()
        {
            m_Clock.Restart();
            m_State = WMPPlayState.wmppsPlaying;
            if (StateChanged != null) StateChanged();
        }

        /// <summary>The time played, as "mm:ss".</summary>
        public string currentPositionString
        {
            get
            {
                TimeSpan t = m_Clock.Elapsed;
                return string.Format("{0:00}:{1:00}", (int)t.TotalMinutes, t.Seconds);
            }
        }
    }
}
