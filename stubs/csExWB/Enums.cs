// Stand-in for the enums of the csExWB browser control (namespace IfacesEnumsStructsClasses)
// that RALTAREN's frmWeb and its designer use. Members are only those the program names or the
// stand-in raises.
namespace IfacesEnumsStructsClasses
{
    /// <summary>Text size of the page; the designer sets Medium.</summary>
    public enum TextSizeWB
    {
        Medium = 2
    }

    /// <summary>What a double click does in the page; the designer sets the default.</summary>
    public enum DOCHOSTUIDBLCLK
    {
        DOCHOSTUIDBLCLK_DEFAULT = 0
    }

    /// <summary>Security of the loaded page, by the numbers frmWeb.UpdateSecureLockIcon tests.</summary>
    public enum SecureLockIconConstants
    {
        secureLockIconUnsecure = 0,
        secureLockIconSecure128Bit = 6
    }
}
