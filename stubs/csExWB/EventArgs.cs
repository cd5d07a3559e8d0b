// Stand-in for the event arguments and handler types of the csExWB browser control, with the
// lower-case members RALTAREN's frmWeb reads.
using System;
using System.Windows.Forms;
using IfacesEnumsStructsClasses;

namespace csExWB
{
    public delegate void DownloadEventHandler(object sender);
    public delegate void CommandStateChangeEventHandler(object sender, CommandStateChangeEventArgs e);
    public delegate void DocumentCompleteEventHandler(object sender, DocumentCompleteEventArgs e);
    public delegate void NewWindow2EventHandler(object sender, NewWindow2EventArgs e);
    public delegate void NewWindow3EventHandler(object sender, NewWindow3EventArgs e);
    public delegate void EvaluateNewWindowEventHandler(object sender, EvaluateNewWindowEventArgs e);
    public delegate void StatusTextChangeEventHandler(object sender, StatusTextChangeEventArgs e);
    public delegate void ProgressChangeEventHandler(object sender, ProgressChangeEventArgs e);
    public delegate void WBDropEventHandler(object sender, WBDropEventArgs e);
    public delegate void SetSecureLockIconEventHandler(object sender, SetSecureLockIconEventArgs e);

    /// <summary>Raised when going back or forward becomes possible or impossible.</summary>
    public class CommandStateChangeEventArgs : EventArgs
    {
    }

    public class DocumentCompleteEventArgs : EventArgs
    {
        public string url;
        public bool istoplevel;
        public DocumentCompleteEventArgs(string url, bool istoplevel)
        {
            this.url = url;
            this.istoplevel = istoplevel;
        }
    }

    public class NewWindow2EventArgs : EventArgs
    {
        public bool Cancel;
    }

    /// <summary>
    /// Only the new window's address and Cancel are carried here, whereas the browser's NewWindow3
    /// event also passes the referring page's address, flags and the object that will host the new
    /// window.
    /// </summary>
    public class NewWindow3EventArgs : EventArgs
    {
        public bool Cancel;
        public string url;
        public NewWindow3EventArgs(string url)
        {
            this.url = url;
        }
    }

    public class EvaluateNewWindowEventArgs : EventArgs
    {
        public bool Cancel;
        public string url;
        public EvaluateNewWindowEventArgs(string url)
        {
            this.url = url;
        }
    }

    public class StatusTextChangeEventArgs : EventArgs
    {
        public string text;
        public StatusTextChangeEventArgs(string text)
        {
            this.text = text;
        }
    }

    public class ProgressChangeEventArgs : EventArgs
    {
        public int progress;
        public int progressmax;
        public ProgressChangeEventArgs(int progress, int progressmax)
        {
            this.progress = progress;
            this.progressmax = progressmax;
        }
    }

    public class WBDropEventArgs : EventArgs
    {
        public DataObject dataobject;
        public WBDropEventArgs(DataObject dataobject)
        {
            this.dataobject = dataobject;
        }
    }

    public class SetSecureLockIconEventArgs : EventArgs
    {
        public SecureLockIconConstants securelockicon;
        public SetSecureLockIconEventArgs(SecureLockIconConstants securelockicon)
        {
            this.securelockicon = securelockicon;
        }
    }
}
