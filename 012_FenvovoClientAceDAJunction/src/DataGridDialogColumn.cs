using System;
using System.Windows.Forms;
using System.Drawing;

namespace Fenvovo.ClientAce.DA_Junction
{
	/// <summary>
	/// Summary description for DataGridDialogColumn.
	/// </summary>	
	internal class DataGridDialogColumn : DataGridTextBoxColumn
	{
		#region Public Interface
		/// <summary>
		/// Declares the event delegate to handle button click events.
		/// </summary>
		/// <param name="sender">Object that invoked the event.</param>
		/// <param name="args">Object holding the arguments of the event.</param>
		public delegate void ButtonClick(Object sender, EventArgs args);

		/// <summary>
		/// Declares an event whenever the button is clicked
		/// </summary>
		public event ButtonClick ButtonClicked;

		/// <summary>
		/// Event method that is fired whenever the button is clicked.
		/// </summary>
		/// <param name="sender">Object that invoked the event.</param>
		/// <param name="args">Object holding the arguments of the event.</param>
		public void OnButtonClicked(Object sender, EventArgs args)
		{
			// Invokes the event.
			if (ButtonClicked != null)
				ButtonClicked(sender, args);
		}

		/// <summary>
		/// The button shown while editing.
		/// </summary>
		public Button Button
		{
			get { return m_Button; }
		}

		/// <summary>
		/// Constructor.
		/// </summary>
		public DataGridDialogColumn() : base()
		{			
			m_Button = new Button();
			m_Button.BackColor = Color.Silver;
			m_Button.ForeColor = Color.Black;
			m_Button.TextAlign = ContentAlignment.MiddleCenter;
			m_Button.Text = "...";
			m_Button.Visible = false;
			m_Button.Click += new EventHandler(m_Button_Click);			
			m_Button.Leave += new EventHandler(m_Button_Leave);
		}

		#endregion
		#region Button events

		/// <summary>
		/// Called when the button is clicked.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void m_Button_Click(object sender, EventArgs e)
		{
			// The column itself is passed as sender, not the button.
			OnButtonClicked(this, EventArgs.Empty);
		}	
		
		/// <summary>
		/// Called when the button has been left and the cell will hide
		/// the button.
		/// </summary>
		/// <param name="sender"></param>
		/// <param name="e"></param>
		private void m_Button_Leave(object sender, EventArgs e)
		{
			m_Button.Hide();
		}
		#endregion

		#region Overrides

		/// <summary>
		/// Let the cell have a ref to it's grid.
		/// </summary>
		/// <param name="value"></param>
		protected override void SetDataGridInColumn(DataGrid value)
		{							
			// The button must belong to the grid's controls before the grid can show it above the
			// cells.
			value.Controls.Add(m_Button);
			base.SetDataGridInColumn (value);
		}

		/// <summary>
		/// This just makes sure the button is hidden on commit.
		/// </summary>
		/// <param name="dataSource"></param>
		/// <param name="rowNum"></param>
		/// <returns></returns>
		protected override bool Commit(System.Windows.Forms.CurrencyManager dataSource, int rowNum)
		{
			m_Button.Hide();		
			return base.Commit(dataSource, rowNum);
		}

		/// <summary>
		/// On abort make sure the button is hidden.
		/// </summary>
		/// <param name="rowNum"></param>
		protected override void Abort(int rowNum)
		{		
			Invalidate();
			m_Button.Hide();
		}

		/// <summary>
		/// When edit begins, make sure the button is shown.
		/// </summary>
		/// <param name="source"></param>
		/// <param name="rowNum"></param>
		/// <param name="bounds"></param>
		/// <param name="readOnly"></param>
		/// <param name="instantText"></param>
		/// <param name="cellIsVisible"></param>
		protected override void Edit(System.Windows.Forms.CurrencyManager source,
			int rowNum,
			Rectangle bounds,
			bool readOnly,
			string instantText,
			bool cellIsVisible)
		{	
			// No button is shown for the last row, which the grid uses as its new-row line; that
			// row is also the only one painted by the base column.
			if(rowNum == source.Count - 1) return;

			// The button is parented to the grid and laid over the whole cell, so it covers the
			// cell text while editing.
			m_Button.Parent = this.DataGridTableStyle.DataGrid;			
			m_Button.Bounds = bounds;
			// The button is hidden again on leave, commit or abort; showing it depends only on
			// cellIsVisible, not readOnly.
			m_Button.Visible = cellIsVisible;			
			m_Button.BringToFront();		
		}		

		/// <summary>
		/// Tell the cell our minimum height.
		/// </summary>
		/// <returns></returns>
		protected override int GetMinimumHeight()
		{
			return FontHeight + 2;
		}

		/// <summary>
		/// same, but a preferred height.
		/// </summary>
		/// <param name="g"></param>
		/// <param name="val"></param>
		/// <returns></returns>
		protected override int GetPreferredHeight(Graphics g, Object val)
		{	
			return FontHeight + 2;
		}

		/// <summary>
		/// We want our button to stick out.
		/// </summary>
		/// <param name="g"></param>
		/// <param name="val"></param>
		/// <returns></returns>
		protected override Size GetPreferredSize(Graphics g, Object val)
		{
			// Just for a size, make sure we can hold "GetPreferredSize"
			int aWidth = 0;
			// The width is taken from the fixed text "GetPreferredSize" rather than from the cell
			// data, so every cell gets the same preferred width.
			string[] theStrings = {"GetPreferredSize"};

			SizeF theSize = new SizeF();
			foreach (string str in theStrings)
			{
				theSize = g.MeasureString(str, this.DataGridTableStyle.DataGrid.Font);
				if(theSize.Width > aWidth)
				{
					aWidth = (int)Math.Ceiling(theSize.Width);
				}
			}
			// 25 pixels are added to the measured width; the height follows the button, not the
			// font.
			return new Size(aWidth + 25, m_Button.Height + 2);
		}

		/// <summary>
		/// Just fall though paint will eventually.  We never show the button on paint, only
		/// when in edit mode.
		/// </summary>
		/// <param name="g"></param>
		/// <param name="bounds"></param>
		/// <param name="source"></param>
		/// <param name="rowNum"></param>
		protected override void Paint(Graphics g, 
			Rectangle bounds, 
			CurrencyManager source, 
			int rowNum)
		{
			Paint (g, bounds, source, rowNum, false);
		}
		/// <summary>
		/// override paint just to see if its the last row, in which case the base
		/// column paints it; other cells are drawn here.
		/// </summary>
		/// <param name="g"></param>
		/// <param name="bounds"></param>
		/// <param name="source"></param>
		/// <param name="rowNum"></param>
		/// <param name="alignToRight"></param>
		protected override void Paint(Graphics g, 
			Rectangle bounds, 
			CurrencyManager source, 
			int rowNum, 
			bool alignToRight)
		{			
			// Only the last row is painted by the base column; other rows are drawn here with
			// the brushes and format set up below.
			if(source.Count == rowNum + 1)
			{
				base.Paint(g, bounds, source, rowNum);
				return;
			}

			System.Drawing.Brush backBrush = new SolidBrush(this.DataGridTableStyle.BackColor);
			System.Drawing.Brush foreBrush = new SolidBrush(this.DataGridTableStyle.ForeColor);
			StringFormat format = new StringFormat();

			if(this.DataGridTableStyle.DataGrid.IsSelected(rowNum))
			{
				backBrush = new SolidBrush(this.DataGridTableStyle.SelectionBackColor);
				foreBrush = new SolidBrush(this.DataGridTableStyle.SelectionForeColor);
			}

			// Shall we align to right?
			if(alignToRight) 
				format.FormatFlags = StringFormatFlags.DirectionRightToLeft;

			// Set the Alignment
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

			g.FillRectangle(backBrush, bounds);
			object cellValue = GetColumnValueAtRow(source, rowNum);
			string cellText = (cellValue == null || cellValue is DBNull) ? NullText : cellValue.ToString();
			g.DrawString(cellText, this.DataGridTableStyle.DataGrid.Font, foreBrush, bounds, format);
			backBrush.Dispose();
			foreBrush.Dispose();
			format.Dispose();
		}

		#endregion

		#region Helpers
		private Button m_Button = null;
		#endregion
	}
}
