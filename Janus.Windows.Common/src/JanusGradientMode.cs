namespace Janus.Windows.Common
{
	/// <summary>
	/// Represents background gradient mode.
	/// </summary>
	public enum JanusGradientMode
	{
        /// <summary>
        /// Uses <see cref="IJanusFormatStyle.BackColorGradient"/> property value.
        /// </summary>
		Empty,
        /// <summary>
        /// Do not use gradient, paints with the <see cref="IJanusFormatStyle.BackColor"/> property value.
        /// </summary>
		Solid,
        /// <summary>
        /// Vertical
        /// </summary>
		Vertical,
        /// <summary>
        /// Horizontal
        /// </summary>
		Horizontal,
        /// <summary>
        /// Diagonal
        /// </summary>
		Diagonal,
        /// <summary>
        /// DiagonalBackwards
        /// </summary>
		DiagonalBackwards
	}
}
