// Stand-in for the media player's Ctlcontrols object (play, stop, current position) as
// RALTAREN's MusicListen uses it. No sound is made: play() only starts the clock.
using System;
using System.Diagnostics;

namespace WMPLib
{
    public class WMPControls
    {
        private readonly Stopwatch m_Clock = new Stopwatch();
        internal WMPPlayState State = WMPPlayState.wmppsUndefined;
        internal Action StateChanged;

        /// <summary>Starts playing from the beginning.</summary>
        public void play()
        {
            m_Clock.Restart();
            State = WMPPlayState.wmppsPlaying;
            if (StateChanged != null) StateChanged();
        }

        public void stop()
        {
            m_Clock.Reset();
            State = WMPPlayState.wmppsStopped;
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
