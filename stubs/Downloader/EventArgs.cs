// Stand-in for the event arguments of the file downloader component (Downloader.Core) that
// RALTAREN's MusicListen handles.
using System;

namespace Downloader.Core
{
    public class DownloadProgressEventArgs : EventArgs
    {
        public DownloadProgressEventArgs(long bytesRead, long totalBytes, string message)
        {
            BytesRead = bytesRead;
            TotalBytes = totalBytes;
            Message = message;
        }

        public long BytesRead { get; private set; }
        /// <summary>The file's size, 0 when the server does not say.</summary>
        public long TotalBytes { get; private set; }
        public string Message { get; private set; }
    }

    public class DownloadCompleteEventArgs : EventArgs
    {
        public DownloadCompleteEventArgs(bool isSuccessfull, bool isAborted)
        {
            IsSuccessfull = isSuccessfull;
            IsAborted = isAborted;
        }

        public bool IsSuccessfull { get; private set; }
        public bool IsAborted { get; private set; }
    }

    public class DownloadErrorEventArgs : EventArgs
    {
        public DownloadErrorEventArgs(Exception error)
        {
            Error = error;
        }

        public Exception Error { get; private set; }
    }
}
