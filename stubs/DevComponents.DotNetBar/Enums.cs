// Stands in for the enumerations of the DotNetBar UI library (DevComponents.DotNetBar) that the
// editor's forms name.
namespace DevComponents.DotNetBar
{
    public enum eAlertAnimation { None, BottomToTop, TopToBottom, LeftToRight, RightToLeft }
    public enum eBackgroundImagePosition { Stretch, Center, Tile, TopLeft, TopRight, BottomLeft, BottomRight }
    public enum eBallonStyle { Balloon, Alert }
    public enum eBorderType { None, SingleLine }
    public enum eButtonStyle { Default, TextOnlyAlways, ImageAndText }
    public enum eDotNetBarStyle { OfficeXP, Office2000, Office2003 }
    public enum eTabItemColor { Default }
    /// <summary>
    /// This stub has only these shortcut values; the library's eShortcut lists many more keys.
    /// </summary>
    public enum eShortcut { None, F1, CtrlA, CtrlC, CtrlV, CtrlX, CtrlZ, Del, Ins }
    public enum eColorSchemePart
    {
        None, ItemText, PanelText, PanelBorder, PanelBackground, PanelBackground2, BarBackground,
        BarBackground2, ItemPressedBorder, ItemPressedBackground, ItemPressedBackground2, ItemPressedText
    }
}
