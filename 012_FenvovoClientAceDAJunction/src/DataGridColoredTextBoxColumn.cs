/*
 * Shows a DataGrid text column that displays cells equal to either of two given values as the
 * second value and draws them in a chosen colour. GetColumnValueAtRow does the mapping. Paint
 * reads that mapped value to pick one of three brushes, built once in the constructor, and then
 * hands off to the base painter.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace Fenvovo.ClientAce.DA_Junction
{
	/// <summary>
	/// Summary description for DataGridColoredTextBoxColumn.
	/// </summary>
	internal class DataGridColoredTextBoxColumn : DataGridTextBoxColumn
	{
		#region Public interface

		/// <summary>
		/// Constructor.
		/// </summary>
		public DataGridColoredTextBoxColumn(object valueToDetect, 
			object valueToSet, 
			Color color) : base()
		{
			m_ValueToDetect = valueToDetect;
			m_ValueToSet = valueToSet;
			m_Color = color;

			m_ForeBrush = new SolidBrush(color);
			m_ForeBrushBlack = new SolidBrush(Color.Black);
			m_ForeBrushWhite = new SolidBrush(Color.White);
		}

		#endregion
		#region Overrides

		/// <summary>
		/// Base Paint method.
		/// </summary>
		protected override void Paint(Graphics g, 
			Rectangle bounds, 
			CurrencyManager source, 
			int rowNum, 
			Brush backBrush, 
			Brush foreBrush, 
			bool alignToRight)
		{
			try
			{
				// Get data for this cell
				object theValue = GetColumnValueAtRow(source, rowNum);

				// Check for select
				if(this.DataGridTableStyle.DataGrid.IsSelected(rowNum))
				{
					foreBrush = m_ForeBrushWhite;
				}
				else
				{
					// GetColumnValueAtRow has already mapped m_ValueToDetect onto m_ValueToSet, so
					// one comparison covers both. For example, with detect 0 and set "Bad", a raw
					// 0 and a raw "Bad" both get m_ForeBrush.
					if(theValue != null && theValue.Equals(m_ValueToSet))
					{
						foreBrush = m_ForeBrush;
					}
					else
					{
						foreBrush = m_ForeBrushBlack;
					}
				}
			}
			catch(Exception excp)
			{
				string theMessage = excp.Message;
			}
			finally
			{
				// Runs whether or not the lookup threw, so the cell is always drawn. If the throw
				// came before a brush was chosen, the caller's foreBrush is kept.
				base.Paint(g, bounds, source, rowNum, backBrush, foreBrush, alignToRight);
			}
		}

		/// <summary>
		/// Base GetColumnValueAtRow.
		/// </summary>
		protected override object GetColumnValueAtRow(CurrencyManager source, 
			int rowNum)
		{
			object theReturn = base.GetColumnValueAtRow (source, rowNum);
			if(theReturn != null)
			{
				if(theReturn.Equals(m_ValueToDetect) ||
					theReturn.Equals(m_ValueToSet))
				{
					theReturn = m_ValueToSet;
				}
			}
			return theReturn;
		}

		#endregion

		#region Helpers

		private object m_ValueToDetect = null;
		private object m_ValueToSet = null;
		private Color m_Color = Color.Black;

		private SolidBrush m_ForeBrush = null;
		private SolidBrush m_ForeBrushBlack = null;
		private SolidBrush m_ForeBrushWhite = null;

		#endregion
	}
}
