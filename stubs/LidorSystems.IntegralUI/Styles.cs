// Stand-in for the IntegralUI style types and enums that the VB designer sets (the commercial library is not
// served). They only hold their values; the stand-in tree draws in the plain WinForms look.
using System.Drawing;

namespace LidorSystems.IntegralUI.Style
{
    public enum CornerShape
    {
        Square,
        Round3
    }

    public enum LineStyle
    {
        Dotted
    }

    public enum FillStyle
    {
        None,
        Solid
    }

    public class BorderCornerShape
    {
        public CornerShape TopLeft { get; set; }
        public CornerShape TopRight { get; set; }
        public CornerShape BottomLeft { get; set; }
        public CornerShape BottomRight { get; set; }
    }

    public class WatermarkImage
    {
    }
}

namespace LidorSystems.IntegralUI.Lists
{
    public enum ListItemHighlightType
    {
        DisabledHighlightText,
        Row
    }
}

namespace LidorSystems.IntegralUI.Lists.Style
{
    using LidorSystems.IntegralUI.Style;

    public class TreeViewFormatStyle
    {
        public BorderCornerShape BorderCornerShape { get; set; } = new BorderCornerShape();
        public LineStyle LineStyle { get; set; }
    }

    public class ListItemFormatStyle
    {
        public BorderCornerShape BorderCornerShape { get; set; } = new BorderCornerShape();
    }

    public class ListItemColorStyle
    {
        public Color BorderColor { get; set; }
        public FillStyle FillStyle { get; set; }
    }
}
