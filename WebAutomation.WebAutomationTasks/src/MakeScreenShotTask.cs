/*
 * Renders the browser control into a bitmap sized to the document window and saves it as a JPEG at
 * baseDir combined with pictureName.
 */
using System.Windows.Forms;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;

namespace WebAutomation.WebAutomationTasks
{
    public class MakeScreenShotTask
    {
        public string Execute(WebBrowser browser, string baseDir, string pictureName)
        {
            Rectangle frame = new Rectangle();
            // The frame stays at origin 0,0, so drawing starts at the top-left corner.
            frame.Size = browser.Document.Window.Size;
            using (Bitmap bitmap = new Bitmap(frame.Width, frame.Height))
            {
                browser.DrawToBitmap(bitmap, frame);
                bitmap.Save(Path.Combine(baseDir, pictureName), ImageFormat.Jpeg);
            }
            return "Picture saved to c:";
        }
    }
}
