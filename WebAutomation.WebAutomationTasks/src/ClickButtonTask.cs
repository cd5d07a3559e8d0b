/*
 * Clicks an input button through its DOM element, then blocks until the browser raises
 * DocumentCompleted or the polling budget runs out; any exception comes back as its full text.
 */
using System;
using System.Windows.Forms;
using mshtml;
using System.Threading;

namespace WebAutomation.WebAutomationTasks
{
    /// <summary>
    /// Tasks for clicking buttons
    /// </summary>
    public class ClickButtonTask
    {
        public string Execute(WebBrowser browser, HtmlElement btn)
        {
            // 500 polls of 100 ms each cap the wait at about 50 seconds.
            int retryReload = 500;
            bool loadFinished = false;
            string strRet = "";
            WebBrowserDocumentCompletedEventHandler onLoaded = delegate(object sender, WebBrowserDocumentCompletedEventArgs e)
            {
                loadFinished = true;
            };
            try
            {
                // Subscribed before the click so the completion of a load the click starts is not
                // missed; finally removes it again.
                browser.DocumentCompleted += onLoaded;
                HTMLInputElementClass btnHtml = (HTMLInputElementClass)btn.DomElement;
                btnHtml.click();
                while (!loadFinished && retryReload > 0)
                {
                    System.Threading.Thread.Sleep(100);
                    // Pumps messages so DocumentCompleted, raised on this same thread, can run the
                    // handler while the loop waits.
                    Application.DoEvents();
                    retryReload--;
                }
                strRet = string.Format("Button {0} clicked", btn.InnerHtml.ToString());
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
