/*
 * Edits a grid cell through a drop-down list laid over the cell, and paints the cell's mapped text
 * itself with the table style colours. Edit stores the CurrencyManager and places the combo at
 * least m_MinWidth wide. It then selects the cell's value, adding that value to the list for the
 * time being if it is missing. Selection changes and leaving the combo write the selected item
 * back to the source's current row.
 */
using System;
using System.Windows.Forms;
using System.Drawing;

namespace Fenvovo.ClientAce.DA_Junction
{
	/// <summary>
	/// Summary description for DataGridComboBoxColumn.
	/// </summary>	
	internal class DataGridComboBoxColumn : DataGridColoredTextBoxColumn
	{
		private DataGridComboBox combobox;
		public DataGridComboBox comboBox {get {return combobox;}}

		private int m_Row;
		private CurrencyManager m_CMSource;
		private int m_MinWidth;

		#region Public Interface

		/// <summary>
		/// Item that Edit added only because the cell's value was missing from the list; null when
		/// there is none. The next Edit removes it, and DropDown takes it out while the list is
		/// open. DropDownClose or SelectedValueChanged puts it back if nothing else was picked.
		/// </summary>
		private object m_ToRemove = null;

		public DataGridComboBoxColumn(int minWidth, 
			object valueToDetect, 
			object valueToSet, 
			Color color, 
			bool sorted) : base(valueToDetect, valueToSet, color)
		{
			combobox = new DataGridComboBox();
			combobox.Sorted = sorted;
			combobox.Visible= false;
			combobox.DropDownStyle = ComboBoxStyle.DropDownList;
			combobox.Leave += new EventHandler(ComboHide);
			combobox.SelectedIndexChanged += new EventHandler(ComboSelectedIndexChanged);
			combobox.DropDown += new EventHandler(combobox_DropDown);
			combobox.SelectedValueChanged += new EventHandler(combobox_SelectedValueChanged);
			combobox.DropDownClosed += new DataGridComboBox.DropDownCloseEventHandler(combobox_DropDownClose);
			m_MinWidth = minWidth;
		}

		#endregion

		#region Combobox events

		/// <summary>
		/// Writes to the row at m_CMSource.Position, which is not necessarily m_Row. m_CMSource is
		/// set by Edit.
		/// </summary>
		private void ComboHide(object sender, EventArgs e)
		{
			object theValue = comboBox.SelectedItem;
			if(theValue != null)
			{
				SetColumnValueAtRow(m_CMSource, m_CMSource.Position, theValue);
			}
			combobox.Visible = false;
			combobox.Hide();
		}

		private void ComboSelectedIndexChanged(object sender, EventArgs e)
		{
			object theValue = comboBox.SelectedItem;
			// m_CMSource stays null until the first Edit, so selection changes made before then
			// are not written back.
			if(theValue != null && m_CMSource != null)
			{
				SetColumnValueAtRow(m_CMSource, m_CMSource.Position, theValue);
			}
		}

		private void combobox_DropDown(object sender, EventArgs e)
		{
			if(m_ToRemove != null)
			{
				comboBox.Items.Remove(m_ToRemove);
			}
		}

		private void combobox_DropDownClose(object sender, EventArgs e)
		{
			// Puts the temporary item back only when the list closed with nothing selected, so the
			// cell keeps its original value after the drop-down is dismissed.
			if(m_ToRemove != null && !comboBox.Items.Contains(m_ToRemove) && comboBox.SelectedItem == null)
			{
				comboBox.Items.Add(m_ToRemove);
				comboBox.SelectedItem = m_ToRemove;
			}
		}

		private void combobox_SelectedValueChanged(object sender, EventArgs e)
		{			
			if(m_ToRemove != null && !comboBox.Items.Contains(m_ToRemove))
			{
				string ret = comboBox.SelectedItem as string;
				if(ret != null)
				{
					// Selecting an empty-string item while the temporary item is out of the list
					// counts as no choice, and the original value is restored and selected.
					if(ret.Length == 0)
					{
						comboBox.Items.Add(m_ToRemove);
						comboBox.SelectedItem = m_ToRemove;
					}
				}				
			}
		}

		#endregion

		#region Overrides

		protected override void SetDataGridInColumn(DataGrid value)
		{
			// The combo lives in the grid's controls so that Edit can place it over any cell by
			// bounds.
			value.Controls.Add(combobox);
			base.SetDataGridInColumn (value);
		}

		protected override void Abort(int rowNum)
		{
			Invalidate();
		}

		protected override void Edit(System.Windows.Forms.CurrencyManager source,
			int rowNum,
			Rectangle bounds,
			bool readOnly,
			string instantText,
			bool cellIsVisible)
		{
			m_CMSource = source;
			m_Row = rowNum;
			combobox.Parent = this.DataGridTableStyle.DataGrid;
			// Example: a 40-pixel cell with m_MinWidth 100 gets a 100-pixel combo that reaches
			// past the cell's right edge.
			if(bounds.Width < m_MinWidth) bounds.Width = m_MinWidth;
			combobox.Bounds = bounds;

			// An item added by an earlier Edit is taken out so it cannot stay in the list.
			object oldValue = m_ToRemove;
			m_ToRemove = null;
			if(oldValue != null)
			{
				comboBox.Items.Remove(oldValue);
			}

			object theValue = GetColumnValueAtRow(source, rowNum);
			// An item with the same PropertyName is selected first. The value itself is still
			// added as the temporary item if Items.Contains does not find it.
			if(theValue != null && theValue.GetType() == typeof(PropertyData))
			{
				// Find this index in combobox
				foreach(PropertyData item in comboBox.Items)
				{
					if(((PropertyData)theValue).PropertyName == item.PropertyName)
					{
						comboBox.SelectedItem = item;
						break;
					}
				}
				if(!comboBox.Items.Contains(theValue))
				{		
					comboBox.Items.Add(theValue);					
					// Set the selected index.
					comboBox.SelectedItem = theValue;
					// Set this item to remove next time.
					m_ToRemove = theValue;					
				}					
			}
			else if(theValue != null && !comboBox.Items.Contains(theValue))
			{
				// Add it to the combobox.
				comboBox.Items.Add(theValue);
				// Set the selected index.
				comboBox.SelectedItem = theValue;
				// Set this item to remove next time.
				m_ToRemove = theValue;
			}
			else
			{
				// Set the selected index.
				if(comboBox.SelectedItem != theValue)
				{
					comboBox.SelectedItem = theValue;
				}

				// Don't you just love this line of code :-/
				if ( theValue != null && !theValue.Equals(comboBox.SelectedItem) )
					comboBox.SelectedItem = null;
			}
			// Read-only or off-screen cells leave the combo hidden, though the list and selection
			// have already been set up.
			combobox.Visible = cellIsVisible && !readOnly;
			combobox.BringToFront();
			combobox.Focus();
		}

		protected override int GetMinimumHeight()
		{
			return FontHeight + 2;
		}

		protected override int GetPreferredHeight(Graphics g, Object val)
		{	
			return FontHeight + 2;
		}

		protected override Size GetPreferredSize(Graphics g, Object val)
		{
			int aWidth = 0;
			SizeF theSize = new SizeF();
			// Width is the widest item text in the grid's font plus 25. For example, a widest text
			// of 72.3 pixels gives 73 + 25 = 98.
			foreach (string str in combobox.GetDisplayText())
			{
				theSize = g.MeasureString(str, this.DataGridTableStyle.DataGrid.Font);
				if(theSize.Width > aWidth)
				{
					aWidth = (int)Math.Ceiling(theSize.Width);
				}
			}
			return new Size(aWidth + 25, combobox.PreferredHeight + 2);
		}

		protected override void Paint(Graphics g, 
			Rectangle bounds, 
			CurrencyManager source, 
			int rowNum)
		{
			Paint (g, bounds, source, rowNum, false);
		}

		protected override void Paint(Graphics g, 
			Rectangle bounds, 
			CurrencyManager source, 
			int rowNum, 
			bool alignToRight)
		{			
			// Draws the value mapped by GetColumnValueAtRow using the table style colours, not the
			// base column's coloured brushes.
			string stringValue = GetColumnValueAtRow(source, rowNum).ToString();
			Brush backBrush = new SolidBrush(this.DataGridTableStyle.BackColor);
			Brush foreBrush = new SolidBrush(this.DataGridTableStyle.ForeColor);
			Rectangle rect = bounds;
			StringFormat format = new StringFormat();

			if(this.DataGridTableStyle.DataGrid.IsSelected(rowNum))
			{
				backBrush = new SolidBrush(this.DataGridTableStyle.SelectionBackColor);
				foreBrush = new SolidBrush(this.DataGridTableStyle.SelectionForeColor);
			}

			// Shall we align to right?
			if(alignToRight) format.FormatFlags = StringFormatFlags.DirectionRightToLeft;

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

			// Set the line alignment
			format.FormatFlags |= StringFormatFlags.NoWrap;

			// Draw us!
			g.FillRectangle(backBrush, rect);
			// Text starts 2 pixels lower with the height reduced to match, within the FontHeight +
			// 2 rows that GetMinimumHeight asks for.
			rect.Offset(0, 2);
			rect.Height -= 2;
			g.DrawString(stringValue, this.DataGridTableStyle.DataGrid.Font ,foreBrush, rect, format);

			// Cleanup
			format.Dispose();
		}

		#endregion
	}
}
