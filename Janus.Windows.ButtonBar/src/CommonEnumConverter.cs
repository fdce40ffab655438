/*
 * Translates the button bar's own gradient, alpha and tri-state enums to and from their
 * Janus.Windows.Common counterparts, with one static overload pair per enum. Each direction
 * matches members by name and sends every other value, including each side's Empty, to the other
 * side's Empty. A round trip therefore keeps each named member and collapses anything else to
 * Empty. The class has only static methods and a private constructor, so it is never instantiated.
 */
namespace Janus.Windows.ButtonBar
{
    internal class CommonEnumConverter
    {
        private CommonEnumConverter()
        {
        }

        /// <summary>
        /// Matches by member name rather than by numeric value, so the two enums may number their
        /// members differently and the mapping still holds; for example
        /// BackgroundGradientMode.Vertical becomes JanusGradientMode.Vertical whatever their
        /// underlying integers are.
        /// </summary>
        internal static Janus.Windows.Common.JanusGradientMode ToCommon(BackgroundGradientMode mode)
        {
            switch (mode)
            {
                case BackgroundGradientMode.Diagonal:
                    return Janus.Windows.Common.JanusGradientMode.Diagonal;
                case BackgroundGradientMode.DiagonalBackwards:
                    return Janus.Windows.Common.JanusGradientMode.DiagonalBackwards;
                case BackgroundGradientMode.Horizontal:
                    return Janus.Windows.Common.JanusGradientMode.Horizontal;
                case BackgroundGradientMode.Solid:
                    return Janus.Windows.Common.JanusGradientMode.Solid;
                case BackgroundGradientMode.Vertical:
                    return Janus.Windows.Common.JanusGradientMode.Vertical;
                // Reached by BackgroundGradientMode.Empty and by any undefined integer cast into
                // the enum; both come out as JanusGradientMode.Empty instead of throwing.
                default:
                    return Janus.Windows.Common.JanusGradientMode.Empty;
            }
        }

        internal static BackgroundGradientMode FromCommon(Janus.Windows.Common.JanusGradientMode mode)
        {
            switch (mode)
            {
                case Janus.Windows.Common.JanusGradientMode.Diagonal:
                    return BackgroundGradientMode.Diagonal;
                case Janus.Windows.Common.JanusGradientMode.DiagonalBackwards:
                    return BackgroundGradientMode.DiagonalBackwards;
                case Janus.Windows.Common.JanusGradientMode.Horizontal:
                    return BackgroundGradientMode.Horizontal;
                case Janus.Windows.Common.JanusGradientMode.Solid:
                    return BackgroundGradientMode.Solid;
                case Janus.Windows.Common.JanusGradientMode.Vertical:
                    return BackgroundGradientMode.Vertical;
                // The reverse direction follows the same rule: JanusGradientMode.Empty and any
                // value without a case here both give BackgroundGradientMode.Empty.
                default:
                    return BackgroundGradientMode.Empty;
            }
        }

        /// <summary>
        /// Three named alpha modes pass through; everything else, such as an integer cast to
        /// AlphaMode with no matching member, becomes JanusAlphaMode.Empty.
        /// </summary>
        internal static Janus.Windows.Common.JanusAlphaMode ToCommon(AlphaMode mode)
        {
            switch (mode)
            {
                case AlphaMode.Opaque:
                    return Janus.Windows.Common.JanusAlphaMode.Opaque;
                case AlphaMode.Transparent:
                    return Janus.Windows.Common.JanusAlphaMode.Transparent;
                case AlphaMode.UseAlpha:
                    return Janus.Windows.Common.JanusAlphaMode.UseAlpha;
                default:
                    return Janus.Windows.Common.JanusAlphaMode.Empty;
            }
        }

        internal static AlphaMode FromCommon(Janus.Windows.Common.JanusAlphaMode mode)
        {
            switch (mode)
            {
                case Janus.Windows.Common.JanusAlphaMode.Opaque:
                    return AlphaMode.Opaque;
                case Janus.Windows.Common.JanusAlphaMode.Transparent:
                    return AlphaMode.Transparent;
                case Janus.Windows.Common.JanusAlphaMode.UseAlpha:
                    return AlphaMode.UseAlpha;
                default:
                    return AlphaMode.Empty;
            }
        }

        internal static Janus.Windows.Common.JanusTriState ToCommon(TriState value)
        {
            switch (value)
            {
                case TriState.False:
                    return Janus.Windows.Common.JanusTriState.False;
                case TriState.True:
                    return Janus.Windows.Common.JanusTriState.True;
                // Only False and True are matched, so Empty and any undefined value give Empty;
                // TriState.True sent through ToCommon and back through FromCommon returns
                // TriState.True.
                default:
                    return Janus.Windows.Common.JanusTriState.Empty;
            }
        }

        internal static TriState FromCommon(Janus.Windows.Common.JanusTriState value)
        {
            switch (value)
            {
                case Janus.Windows.Common.JanusTriState.False:
                    return TriState.False;
                case Janus.Windows.Common.JanusTriState.True:
                    return TriState.True;
                default:
                    return TriState.Empty;
            }
        }
    }
}
