// Stand-in for the mshtml COM interop namespace (Internet Explorer's HTML element classes) as the
// 004 web automation tasks use it: the members they call, and nothing behind them. Internet
// Explorer's engine can't be had here, so no page element is ever one of these.
namespace mshtml
{
    public class HTMLInputElementClass
    {
        public bool @checked { get; set; }

        public void click()
        {
        }
    }

    public class HTMLAnchorElementClass
    {
        public void click()
        {
        }
    }

    public class HTMLSelectElementClass
    {
        public string value { get; set; }
    }
}
