using System;
using System.Drawing;
using System.Windows.Forms;

namespace Fenvovo.ClientAce.DA_Junction
{
	/// <summary>
	/// Describes a Boolean column type, which is represented in a DataGrid control by a check box.
	/// Modified so that no check box is drawn in the last row.
	/// </summary>
	internal class DataGridCheckBoxColumn : DataGridBoolColumn
	{
		/// <summary>
        /// Constructor for the class
        /// </summary>
		public DataGridCheckBoxColumn()
		{}

		/// <summary>
		/// Paints the <see cref="System.Windows.Forms.DataGridBoolColumn" /> control.
		/// </summary>
		/// <param name="g">The <see cref="System.Drawing.Graphics" /> used to paint.</param>
		/// <param name="bounds">The <see cref="System.Drawing.Rectangle" /> that forms the bounds of the control being painted.</param>
		/// <param name="source">The <see cref="System.Windows.Forms.CurrencyManager" /> for the <see cref="System.Windows.Forms.DataGrid" /> control.</param>
		/// <param name="rowNum">The row to paint.</param>
		/// <param name="backBrush">The <see cref="System.Drawing.Brush" /> that defines the background color of the column.</param>
		/// <param name="foreBrush">The <see cref="System.Drawing.Brush" /> that defines the foreground color of the column.</param>
		/// <param name="alignToRight">true if the value is to be positioned from the right edge of the cell; false if the value is to be positioned from the left edge of the cell.</param>
		protected override void Paint(System.Drawing.Graphics g, System.Drawing.Rectangle bounds, System.Windows.Forms.CurrencyManager source, int rowNum, System.Drawing.Brush backBrush, System.Drawing.Brush foreBrush, bool alignToRight)
		{			
			//If the row is the last row, paint only the background so that no check box is shown
			if(source.Count == rowNum + 1)
			{
				//Gets the value of this row and column
				string text = GetColumnValueAtRow(source, rowNum).ToString();
				Rectangle r = bounds;   //Rectangle of this cell

				//StringFormat object that will handle the format of this row.
				StringFormat format = new StringFormat();

				//If the row is currently being selected, set the back and fore brushes to the selected back and fore colors.
				if(DataGridTableStyle.DataGrid.IsSelected(rowNum))
				{
					// These brushes are created here and never disposed.
					backBrush = new SolidBrush(DataGridTableStyle.SelectionBackColor);
					foreBrush = new SolidBrush(DataGridTableStyle.SelectionForeColor);
				}

				//Set this rows alignment.
				if(alignToRight)
					format.FormatFlags |= StringFormatFlags.DirectionRightToLeft;

				switch(this.Alignment)
				{
					case HorizontalAlignment.Left:
						format.Alignment = StringAlignment.Near;
						break;
					case HorizontalAlignment.Center:
						format.Alignment = StringAlignment.Center;
						break;
					case HorizontalAlignment.Right:
						format.Alignment = StringAlignment.Far;
						break;
				}

				// This assignment replaces the flags, so the right-to-left flag set above is lost.
				// The text and the adjusted rectangle are computed but never drawn.
				format.FormatFlags = StringFormatFlags.NoWrap;
		
				//Paint the back of the rectangle with the current appearance (selected or deselected).
				g.FillRectangle(backBrush,r);
		
				//Change the rectangle to leave room for the check box.
				r.Offset(0,2);
				r.Height-=2;

				//Dispose.
				format.Dispose();
			}
			else	//If the row is not last, use the base method to paint the cell.
			{
				base.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight);
			}
		}
	}
}
