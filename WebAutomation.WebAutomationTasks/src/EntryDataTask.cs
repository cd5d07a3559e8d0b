/*
 * Fills a text field by setting the element's InnerText and returns a status message, or the
 * exception message if setting it throws.
 */
using System;
using System.Windows.Forms;

namespace WebAutomation.WebAutomationTasks
{
    /// <summary>
    /// fill data in web text fields
    /// </summary>
    public class EntryDataTask
    {
        public string Execute(HtmlElement element, string valueToFill)
        {
            try
            {
                element.InnerText = valueToFill;
            }
            catch (Exception ex)
            {
                return string.Format("Unable to fill value in input field: {0}", ex.Message);
            }

            return "Text box was field with value.";
        }
    }
}
