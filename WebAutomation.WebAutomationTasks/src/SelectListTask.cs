/*
 * Selects a drop-down entry by assigning the given value to the select element's value, returning
 * the exception message if the element is not a select or the assignment throws.
 */
using System;
using System.Windows.Forms;
using mshtml;

namespace WebAutomation.WebAutomationTasks
{
    public class SelectListTask
    {
        public string Execute(HtmlElement dropdown, string value)
        {
            try
            {
                HTMLSelectElementClass lstbox = (HTMLSelectElementClass)dropdown.DomElement;
                lstbox.value = value;
            }
            catch (Exception ex)
            {
                return string.Format("Unable to select value in drop down list: {0}",ex.Message);
            }

            return "A value from list was selected.";
        }
    }
}
