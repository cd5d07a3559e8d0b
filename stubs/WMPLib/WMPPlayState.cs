// Stand-in for WMPLib.WMPPlayState, the media player's play states, with the states that
// RALTAREN's MusicListen.Timer1_Tick names, numbered as the player numbers them.
namespace WMPLib
{
    public enum WMPPlayState
    {
        wmppsUndefined = 0,
        wmppsStopped = 1,
        wmppsPaused = 2,
        wmppsPlaying = 3,
        wmppsWaiting = 7,
        wmppsReady = 10
    }
}
