// Stand-in for the enums of the csExWB browser control (namespace IfacesEnumsStructsClasses)
// that RALTAREN's frmWeb and its designer use. Members are only those the program names.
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

    /// <summary>Security of the loaded page, 0 to 6 as frmWeb.UpdateSecureLockIcon lists them.</summary>
    public enum SecureLockIconConstants
    {
        secureLockIconUnsecure = 0,
        secureLockIconMixed = 1,
        secureLockIconSecureUnknownBits = 2,
        secureLockIconSecure40Bit = 3,
        secureLockIconSecure56Bit = 4,
        secureLockIconSecureFortezza = 5,
        secureLockIconSecure128Bit = 6
    }
}
