/*
 * Clicks a link through its anchor DOM element without waiting for any page load, and returns the
 * exception message if the element is not an anchor or the click throws.
 */
using System;
using System.Windows.Forms;
using mshtml;


namespace WebAutomation.WebAutomationTasks
{
    /// <summary>
    /// Klik na odkaz
    /// </summary>
    public class ClickLinkTask
    {
        public string Execute(HtmlElement linkToClick)
        {

            // klikni na odkaz
            try
            {
                HTMLAnchorElementClass linkHtml = (HTMLAnchorElementClass)linkToClick.DomElement;
                linkHtml.click();
                
            }
            catch (Exception ex)
            {
                return string.Format("Unable to click link: {0}", ex.Message);
            }
            
            return "Link was clicked, new page opened...";
        }
    }
}
