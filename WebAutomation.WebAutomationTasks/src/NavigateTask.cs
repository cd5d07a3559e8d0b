using System;
using System.Windows.Forms;
using System.Threading;

namespace WebAutomation.WebAutomationTasks
{
    /// <summary>
    /// task for navigate to pages
    /// </summary>
    public  class NavigateTask
    {
        /// <param name="browser">browser to navigate</param>
        /// <param name="urlToLoad">pade to load</param>
        public string Execute(WebBrowser browser, string urlToLoad)
        {
            // 500 tries of 100 ms each give a wait of about 50 seconds at most.
            int nRetryCount = 500;
            bool loadFinished = false;
            string strRet = "";
            WebBrowserDocumentCompletedEventHandler onLoaded = delegate(object sender, WebBrowserDocumentCompletedEventArgs e)
            {
                loadFinished = true;
            };
            
            try
            {
                
                // The handler is removed again when the call ends, so none pile up on a reused
                // browser.
                browser.DocumentCompleted += onLoaded;

                browser.Navigate(urlToLoad);

                // Sleep plus DoEvents keeps the UI thread pumping messages, and only that lets
                // DocumentCompleted fire.
                while (!loadFinished && nRetryCount > 0)
                {
                    System.Threading.Thread.Sleep(100);
                    Application.DoEvents();
                    nRetryCount--;
                }
                strRet = string.Format(loadFinished ? "Navigated to {0}" : "Navigation to {0} did not finish loading", urlToLoad);
            }
            catch (Exception ex)
            {
                strRet = ex.ToString();
            }
            finally
            {
                if (browser != null) browser.DocumentCompleted -= onLoaded;
            }
            return strRet;

        }
    }
}
