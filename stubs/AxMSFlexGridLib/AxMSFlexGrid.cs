// Stand-in for the ActiveX FlexGrid (AxMSFlexGridLib.AxMSFlexGrid): a plain Windows Forms grid with the members Form1 uses.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace AxMSFlexGridLib
{
	/// <summary>
	/// A grid of text cells. Row and Col pick the current cell, Text reads or writes it. Row 0 is the
	/// fixed (header) row and is drawn grey.
	/// </summary>
	public class AxMSFlexGrid : ScrollableControl, ISupportInitialize
	{
		#region private variables

		/// <summary>Width of every column, in pixels.</summary>
		private const int ColWidth = 64;

		private List<string[]> m_cells;
		private int m_cols;
		private int m_row;
		private int m_col;
		private AxHost.State m_ocxState;
		private ContainerControl m_containingControl;

		#endregion

		#region constructor

		/// <summary>
		/// A new grid has 2 rows and 2 columns, all empty, with the current cell at row 1, column 1.
		/// </summary>
		public AxMSFlexGrid()
		{
			m_cells = new List<string[]>();
			m_cols = 0;
			Cols = 2;
			Rows = 2;
			m_row = 1;
			m_col = 1;

			// The grid keeps its own font instead of taking the container's.
			Font = new Font("Microsoft Sans Serif", 8.25f);
			BackColor = SystemColors.Window;
			AutoScroll = true;
			DoubleBuffered = true;
			ResizeRedraw = true;
		}

		#endregion

		#region properties

		/// <summary>
		/// Number of rows. Growing adds empty rows at the bottom, shrinking drops rows from the bottom;
		/// the current row moves up if it no longer exists.
		/// </summary>
		[Browsable(false)]
		public int Rows
		{
			get { return m_cells.Count; }
			set
			{
				if (value < 1)
					throw new ArgumentOutOfRangeException("Rows", value, "Rows must be at least 1.");
				while (m_cells.Count < value)
					m_cells.Add(NewRow());
				if (m_cells.Count > value)
					m_cells.RemoveRange(value, m_cells.Count - value);
				m_row = Math.Min(m_row, value - 1);
				Changed(true);
			}
		}

		/// <summary>
		/// Number of columns. Growing adds empty cells at the right of every row, shrinking drops them;
		/// the current column moves left if it no longer exists.
		/// </summary>
		[Browsable(false)]
		public int Cols
		{
			get { return m_cols; }
			set
			{
				if (value < 1)
					throw new ArgumentOutOfRangeException("Cols", value, "Cols must be at least 1.");
				m_cols = value;
				for (int r = 0; r < m_cells.Count; r++)
				{
					string[] row = m_cells[r];
					int old = row.Length;
					Array.Resize(ref row, value);
					for (int c = old; c < value; c++)
						row[c] = "";
					m_cells[r] = row;
				}
				m_col = Math.Min(m_col, value - 1);
				Changed(true);
			}
		}

		/// <summary>
		/// Row of the current cell, from 0 to Rows - 1.
		/// </summary>
		[Browsable(false)]
		public int Row
		{
			get { return m_row; }
			set
			{
				if (value < 0 || value >= Rows)
					throw new ArgumentOutOfRangeException("Row", value, "Invalid Row value.");
				m_row = value;
			}
		}

		/// <summary>
		/// Column of the current cell, from 0 to Cols - 1.
		/// </summary>
		[Browsable(false)]
		public int Col
		{
			get { return m_col; }
			set
			{
				if (value < 0 || value >= Cols)
					throw new ArgumentOutOfRangeException("Col", value, "Invalid Col value.");
				m_col = value;
			}
		}

		/// <summary>
		/// Text of the current cell (Row, Col). Nothing is stored as "".
		/// </summary>
		[Browsable(false), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)]
		public override string Text
		{
			get { return m_cells[m_row][m_col]; }
			set
			{
				m_cells[m_row][m_col] = value ?? "";
				Changed(false);
			}
		}

		/// <summary>
		/// The designer's saved state of the ActiveX control. It is only kept: the stand-in takes
		/// nothing from it.
		/// </summary>
		[Browsable(false)]
		public AxHost.State OcxState
		{
			get { return m_ocxState; }
			set { m_ocxState = value; }
		}

		/// <summary>
		/// The form that hosts the control. Only kept.
		/// </summary>
		[Browsable(false)]
		public ContainerControl ContainingControl
		{
			get { return m_containingControl; }
			set { m_containingControl = value; }
		}

		#endregion

		#region methods

		/// <summary>
		/// Empties every cell, the fixed row included. Rows, Cols and the current cell stay.
		/// </summary>
		public void Clear()
		{
			foreach (string[] row in m_cells)
				for (int c = 0; c < row.Length; c++)
					row[c] = "";
			Changed(false);
		}

		/// <summary>Part of ISupportInitialize; nothing to hold back.</summary>
		public void BeginInit()
		{
		}

		/// <summary>Part of ISupportInitialize; nothing to apply.</summary>
		public void EndInit()
		{
		}

		#endregion

		#region drawing

		/// <summary>
		/// Draws the visible rows as a grid, shifted by the scroll position; the fixed row is grey.
		/// </summary>
		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			Graphics g = e.Graphics;
			int h = RowHeight;
			int x0 = AutoScrollPosition.X;
			int y0 = AutoScrollPosition.Y;
			for (int r = -y0 / h; r < m_cells.Count && y0 + r * h < ClientSize.Height; r++)
				DrawRow(g, r, x0, y0 + r * h, h, r == 0 ? SystemBrushes.Control : SystemBrushes.Window);
		}

		#endregion

		#region private helpers

		/// <summary>Height of a row: the font height with a little room.</summary>
		private int RowHeight
		{
			get { return Font.Height + 4; }
		}

		/// <summary>A row of Cols empty cells.</summary>
		private string[] NewRow()
		{
			string[] row = new string[m_cols];
			for (int c = 0; c < m_cols; c++)
				row[c] = "";
			return row;
		}

		/// <summary>Draws row r with its top at y.</summary>
		private void DrawRow(Graphics g, int r, int x0, int y, int h, Brush back)
		{
			string[] row = m_cells[r];
			for (int c = 0; c < row.Length; c++)
			{
				Rectangle cell = new Rectangle(x0 + c * ColWidth, y, ColWidth, h);
				g.FillRectangle(back, cell);
				g.DrawRectangle(SystemPens.ControlDark, cell);
				Rectangle inner = new Rectangle(cell.X + 2, cell.Y + 2, cell.Width - 4, cell.Height - 2);
				TextRenderer.DrawText(g, row[c], Font, inner, ForeColor, TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
			}
		}

		/// <summary>
		/// Redraws; after a change of size also resets the scrollable area to the whole grid.
		/// </summary>
		private void Changed(bool resized)
		{
			if (resized)
				AutoScrollMinSize = new Size(m_cols * ColWidth + 1, m_cells.Count * RowHeight + 1);
			Invalidate();
		}

		#endregion
	}
}
