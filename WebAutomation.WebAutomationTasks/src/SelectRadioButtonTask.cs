/*
 * Checks a radio button by setting its checked property directly on the input DOM element instead
 * of clicking it, and returns the exception message on failure.
 */
using System;
using System.Windows.Forms;
using mshtml;

namespace WebAutomation.WebAutomationTasks
{
    /// <summary>
    /// select radio button
    /// </summary>
    public class SelectRadioButtonTask
    {
        public string Execute(HtmlElement radioToSelect)
        {
            // klikni na dany radio button
            try
            {
                HTMLInputElementClass radioHtml = (HTMLInputElementClass) radioToSelect.DomElement;
                // The @ prefix lets the C# keyword checked be used as the property name.
                radioHtml.@checked = true;
            }
            catch (Exception ex)
            {
                return string.Format("Unable to check radio button: {0}", ex.Message);
            }
            return "Radio button was select.";
        }
    }
}
