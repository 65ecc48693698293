// Stand-in for the Office shared library (Microsoft.Office.Core): the enums the callers name.
namespace Microsoft.Office.Core
{
    public enum MsoTriState
    {
        msoTrue = -1,
        msoFalse = 0,
        msoCTrue = 1,
        msoTriStateToggle = -3,
        msoTriStateMixed = -2,
    }

    public enum RibbonControlSize
    {
        RibbonControlSizeRegular = 0,
        RibbonControlSizeLarge = 1,
    }

    /// <summary>What an add-in hands the host for its ribbons.</summary>
    public interface IRibbonExtensibility
    {
    }
}
