namespace TalroRix.VI
{
	using System;
	using System.Collections.Generic;
	using System.Drawing;
	using System.Windows.Forms;

	/// <summary>
	/// Drawing steps the instruments share: the frame, cutting strips off an area, the ticks of a
	/// scale.
	/// </summary>
	internal static class Painter
	{
		internal enum Side
		{
			Top,
			Bottom,
			Left,
			Right
		}

		/// <summary>
		/// Draws the frame around the client area and returns the area inside it.
		/// </summary>
		internal static Rectangle DrawBorder(Graphics g, Rectangle bounds, Border border)
		{
			switch (border)
			{
				case Border.None:
					return bounds;
				case Border.Raised:
					ControlPaint.DrawBorder3D(g, bounds, Border3DStyle.Raised);
					break;
				case Border.Lowered:
					ControlPaint.DrawBorder3D(g, bounds, Border3DStyle.SunkenOuter);
					break;
				case Border.Sunken:
					ControlPaint.DrawBorder3D(g, bounds, Border3DStyle.Sunken);
					break;
				case Border.Rectangle3d:
					ControlPaint.DrawBorder3D(g, bounds, Border3DStyle.Bump);
					break;
			}
			bounds.Inflate(-2, -2);
			return bounds;
		}

		/// <summary>
		/// Cuts a strip of the given thickness off one side of the area and returns it.
		/// </summary>
		internal static Rectangle Take(ref Rectangle area, Side side, int size)
		{
			size = Math.Max(0, Math.Min(size, side == Side.Left || side == Side.Right ? area.Width : area.Height));
			Rectangle strip;
			switch (side)
			{
				case Side.Top:
					strip = new Rectangle(area.X, area.Y, area.Width, size);
					area = Rectangle.FromLTRB(area.Left, strip.Bottom, area.Right, area.Bottom);
					break;
				case Side.Bottom:
					strip = new Rectangle(area.X, area.Bottom - size, area.Width, size);
					area = Rectangle.FromLTRB(area.Left, area.Top, area.Right, strip.Top);
					break;
				case Side.Left:
					strip = new Rectangle(area.X, area.Y, size, area.Height);
					area = Rectangle.FromLTRB(strip.Right, area.Top, area.Right, area.Bottom);
					break;
				default:
					strip = new Rectangle(area.Right - size, area.Y, size, area.Height);
					area = Rectangle.FromLTRB(area.Left, area.Top, strip.Left, area.Bottom);
					break;
			}
			return strip;
		}

		/// <summary>
		/// The ticks of a scale from min to max: majorCount major ticks between the two end ticks,
		/// which are major too, and minorCount minor ticks between each two major ones. Each entry
		/// is the tick's value and whether it is major.
		/// </summary>
		internal static List<KeyValuePair<double, bool>> Ticks(double min, double max, int majorCount, int minorCount)
		{
			List<KeyValuePair<double, bool>> ticks = new List<KeyValuePair<double, bool>>();
			if (!(max > min))
				return ticks;
			int intervals = Math.Max(0, majorCount) + 1;
			int parts = Math.Max(0, minorCount) + 1;
			for (int i = 0; i <= intervals * parts; i++)
				ticks.Add(new KeyValuePair<double, bool>(min + (max - min) * i / (intervals * parts), i % parts == 0));
			return ticks;
		}

		/// <summary>
		/// Where a value falls between two pixel positions, for a scale from min to max.
		/// </summary>
		internal static float Map(double value, double min, double max, float from, float to)
		{
			return max > min ? (float)(from + (to - from) * (value - min) / (max - min)) : from;
		}
	}
}
