using System;
using Janus.Windows.Common;

namespace Janus.Windows.ExplorerBar
{
	/// <summary>
	/// Converts the bar's own style enumerations to the shared ones of Janus.Windows.Common and
	/// back, member by name (the two gradient lists name the same modes in another order).
	/// </summary>
	internal static class StyleEnumMapper
	{
		internal static JanusAlphaMode Convert(AlphaMode value)
		{
			return (JanusAlphaMode)Enum.Parse(typeof(JanusAlphaMode), value.ToString());
		}

		internal static AlphaMode Convert(JanusAlphaMode value)
		{
			return (AlphaMode)Enum.Parse(typeof(AlphaMode), value.ToString());
		}

		internal static JanusGradientMode Convert(BackgroundGradientMode value)
		{
			return (JanusGradientMode)Enum.Parse(typeof(JanusGradientMode), value.ToString());
		}

		internal static BackgroundGradientMode Convert(JanusGradientMode value)
		{
			return (BackgroundGradientMode)Enum.Parse(typeof(BackgroundGradientMode), value.ToString());
		}

		internal static JanusTriState Convert(TriState value)
		{
			return (JanusTriState)Enum.Parse(typeof(JanusTriState), value.ToString());
		}

		internal static TriState Convert(JanusTriState value)
		{
			return (TriState)Enum.Parse(typeof(TriState), value.ToString());
		}
	}
}
