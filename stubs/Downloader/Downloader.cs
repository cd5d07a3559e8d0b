// Stand-in for Downloader.Core.Downloader, the file downloader component in RALTAREN's
// MusicListen: it downloads FileURL to DownloadPath on a worker thread, raising progress as the
// bytes arrive (through WebRequest, so Mono's http_proxy applies).
using System;
using System.ComponentModel;
using System.IO;
using System.Net;
using System.Threading;

namespace Downloader.Core
{
    public class Downloader : Component
    {
        private volatile bool m_Running;

        public event EventHandler<DownloadProgressEventArgs> DownloadProgressChanged;
        public event EventHandler<DownloadCompleteEventArgs> DownloadCompleted;
        public event EventHandler<DownloadErrorEventArgs> DownloadError;

        public string FileURL { get; set; }
        public string DownloadPath { get; set; }
        // The designer sets these to Nothing only.
        public string ProxyURL { get; set; }
        public string LoginUsername { get; set; }
        public string LoginPassword { get; set; }

        public bool IsRunning
        {
            get { return m_Running; }
        }

        /// <summary>Starts the download unless one is running; returns at once.</summary>
        public void TryDownload()
        {
            if (m_Running) return;
            m_Running = true;
            string url = FileURL, path = DownloadPath;
            Thread worker = new Thread(() => Run(url, path));
            worker.IsBackground = true;
            worker.Start();
        }

        private void Run(string url, string path)
        {
            bool ok = false;
            try
            {
                WebRequest request = WebRequest.Create(url);
                using (WebResponse response = request.GetResponse())
                using (Stream input = response.GetResponseStream())
                using (FileStream output = File.Create(path))
                {
                    long total = Math.Max(response.ContentLength, 0);
                    long read = 0;
                    byte[] buffer = new byte[16384];
                    int n;
                    while ((n = input.Read(buffer, 0, buffer.Length)) > 0)
                    {
                        output.Write(buffer, 0, n);
                        read += n;
                        if (DownloadProgressChanged != null)
                            DownloadProgressChanged(this, new DownloadProgressEventArgs(read, total, string.Format("{0} / {1} bytes", read, total)));
                    }
                }
                ok = true;
            }
            catch (Exception ex)
            {
                if (DownloadError != null) DownloadError(this, new DownloadErrorEventArgs(ex));
            }
            m_Running = false;
            if (DownloadCompleted != null) DownloadCompleted(this, new DownloadCompleteEventArgs(ok, false));
        }
    }
}
