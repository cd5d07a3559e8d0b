/*
 * Checks that the web automation tasks, given a null browser or element, report failure instead of
 * succeeding. The navigate and click-button tasks must return text naming a
 * NullReferenceException. The element tasks must return their error prefix. The screenshot task
 * must let the exception escape and leave no file behind.
 */
using System;
using System.IO;
using Xunit;

namespace WebAutomation.WebAutomationTasks.Tests
{
    // Mono's WebBrowser has no engine here and no HtmlElement can be made, so each task is handed
    // a browser or element it can't use (none) and must answer with its error message at once.
    public class TasksTests
    {
        [Fact]
        public void NavigateWithoutBrowserReportsTheError()
        {
            string result = new NavigateTask().Execute(null, "http://127.0.0.1/");
            // Looking for both the exception's type name and the absence of the success text means
            // a task that caught the error but still reported navigation would fail this test.
            Assert.Contains("NullReferenceException", result);
            Assert.DoesNotContain("Navigated to", result);
        }

        [Fact]
        public void ClickButtonWithoutBrowserReportsTheError()
        {
            string result = new ClickButtonTask().Execute(null, null);
            Assert.Contains("NullReferenceException", result);
        }

        [Fact]
        public void ClickLinkOnNoElementReportsTheError()
        {
            // Only the prefix is fixed; the rest of the returned text is the exception's message,
            // so it is not compared.
            Assert.StartsWith("Unable to click link: ", new ClickLinkTask().Execute(null));
        }

        [Fact]
        public void EntryDataOnNoElementReportsTheError()
        {
            Assert.StartsWith("Unable to fill value in input field: ", new EntryDataTask().Execute(null, "text"));
        }

        [Fact]
        public void SelectListOnNoElementReportsTheError()
        {
            Assert.StartsWith("Unable to select value in drop down list: ", new SelectListTask().Execute(null, "1"));
        }

        [Fact]
        public void SelectRadioButtonOnNoElementReportsTheError()
        {
            Assert.StartsWith("Unable to check radio button: ", new SelectRadioButtonTask().Execute(null));
        }

        [Fact]
        public void ScreenshotWithoutBrowserThrowsAndSavesNothing()
        {
            // A fresh Guid name means no earlier file in the temp folder can match, so the check
            // after the throw can only fail if this call wrote the file.
            string name = Guid.NewGuid().ToString("N") + ".jpg";
            Assert.Throws<NullReferenceException>(() => new MakeScreenShotTask().Execute(null, Path.GetTempPath(), name));
            Assert.False(File.Exists(Path.Combine(Path.GetTempPath(), name)));
        }
    }
}
