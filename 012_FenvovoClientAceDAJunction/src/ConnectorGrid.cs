using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using Fenvovo.ClientAce.BrowseControls;
using System.ComponentModel;
using System.Runtime.InteropServices;

namespace Fenvovo.ClientAce.DA_Junction
{
	/// <summary>
	/// Data grid that shows per-cell and row-header tooltips as the mouse moves and offers a
	/// "Remove" context menu item only on a right-click over a data row header.
	/// </summary>
	internal class ConnectorGrid : DataGrid
	{    
		[DllImport("user32.dll")]
		static extern bool PostMessage(IntPtr hWnd, uint Msg, int wParam , int lParam);

		private const int WM_LBUTTONDOWN=0x0201;
		private const int WM_LBUTTONUP=0x0202;

		public ToolTip ToolTip
		{
			get
			{
				return m_ToolTip;
			}
		}

		int m_FirstVisibleRowX = 0;	//The screen x and y of the upper-left corner of the first visible row
		int m_FirstVisibleRowY = 0;	//of a grid formatted as the DataMan grid.

		ToolTip m_ToolTip = new ToolTip();

		HitTestInfo m_CurrentHitPoint = null;

		int m_HitRow = -1;
		int m_HitCol = -1;

		MenuItem	m_MenuItemRemove = null;

		private System.ComponentModel.Container components = null;

		public delegate void RemoveRowEventHandler(object sender, int row);

		public ConnectorGrid()
		{
			InitializeComponent();
			
			// Point just inside the first data row, past the row header; GetTopRow hit-tests here.
			// It is computed once from the initial location and preferred row height, so later
			// moves or resizes do not update it.
			m_FirstVisibleRowX = Location.X + RowHeaderWidth + 1;
			// Skips three rows' height above the first data row, matching the grid layout these
			// coordinates were worked out for.
			m_FirstVisibleRowY = Location.Y + PreferredRowHeight * 3 + 1;

			m_ToolTip.InitialDelay = 300;

			ContextMenu = new ContextMenu();
			// The item is created here but only attached to the menu in OnMouseDown, so an empty
			// menu opens everywhere except over a row header.
			m_MenuItemRemove = new MenuItem("Remove", new EventHandler(RemoveRow));  
		}

		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.components = new System.ComponentModel.Container();
		}

		//Returns the index of the grids top row
		public int GetTopRow()
		{
			// Returns whatever row lies under the stored point, so it is only meaningful while
			// that point falls on a data row.
			return HitTest(m_FirstVisibleRowX, m_FirstVisibleRowY).Row;
		}

		//Scrolls the grid so that the row indicated appears at the top of the visible part of the grid.
		public void ScrollToRow(int row)
		{
			// Drives the grid's own scroll handler as if the thumb had been dragged to the given
			// row.
			GridVScrolled(this, new ScrollEventArgs(ScrollEventType.Last, row));	
		}

		protected override void OnMouseDown(MouseEventArgs e)
		{
			if(m_CurrentHitPoint == null)
			{
				m_CurrentHitPoint = HitTest(new Point(e.X, e.Y));
			}

			//This code is called because '+' sign doesn't invoke the "expand" method.
			if(m_CurrentHitPoint.Type == DataGrid.HitTestType.RowHeader)
			{
				// Packs the client coordinates into lParam as in a mouse message: y in the high
				// word, x in the low word, e.g. (10, 20) gives 10 + (20 << 16) = 1310730.
				int lParam = e.X + (e.Y << 16);				
				// Posting a button-up right away lets a click on a row header's '+' sign act as a
				// full click.
				PostMessage(this.Handle, WM_LBUTTONUP, 0, lParam);
			}

			// m_CurrentHitPoint is normally set in OnMouseMove; a button press that comes before
			// any mouse move hit-tests the press point above instead.
			if(m_CurrentHitPoint.Type == DataGrid.HitTestType.RowHeader && 
				e.Button == MouseButtons.Right && m_CurrentHitPoint.Row >= 0)
			{
				// Contains guards against adding the same item twice on repeated right-clicks.
				if(!ContextMenu.MenuItems.Contains(m_MenuItemRemove))
				{
					ContextMenu.MenuItems.Add(m_MenuItemRemove);
				}
		   }
		   else
		   {
				if(ContextMenu.MenuItems.Contains(m_MenuItemRemove))
				{
					ContextMenu.MenuItems.Remove(m_MenuItemRemove);
				}
		   }

			base.OnMouseDown(e);
		}
	
		protected override void OnMouseMove (MouseEventArgs e)
		{
			try  
			{
				// The hit point is saved here because OnMouseDown and RemoveRow read it later
				// instead of hit-testing again.
				m_CurrentHitPoint = HitTest(new Point(e.X, e.Y));

				//Only display the tool tip if we are not editing cell contents.
				if(m_CurrentHitPoint.Row != m_HitRow  || m_CurrentHitPoint.Column != m_HitCol)
				{
					m_HitRow = m_CurrentHitPoint.Row;
					m_HitCol = m_CurrentHitPoint.Column;

					if(m_ToolTip != null && m_ToolTip.Active)
					{
						m_ToolTip.Active = false;
					}
					
					string text = String.Empty;								

					if(m_CurrentHitPoint.Type == DataGrid.HitTestType.Cell)
					{
						if(this[m_HitRow, m_HitCol] != null)
						{
							text = this[m_HitRow, m_HitCol].ToString();
						}
					}
					else if(m_CurrentHitPoint.Type == DataGrid.HitTestType.RowHeader || 
							m_CurrentHitPoint.Type == DataGrid.HitTestType.RowHeader)
					{
						// The data source must be an IList whose rows implement IRowHeaderTooltip.
						// Any other row leaves rht null, and the exception is swallowed by the
						// catch below.
						IRowHeaderTooltip rht = ((IList)DataSource)[m_HitRow] as IRowHeaderTooltip;
						text = rht.RowHeaderToolTip;
					}

					m_ToolTip.SetToolTip(this, text);
					m_ToolTip.Active = true;	
				}
			}
			catch (Exception)
			{
			}
			finally
			{
				// Runs even when an exception was swallowed, so normal mouse-move handling always
				// happens.
				base.OnMouseMove (e);
			}
		}

		public event RemoveRowEventHandler RowRemoved;
		private void OnRowRemoved(object sender, int row)
		{
			if(RowRemoved != null)
			{
				RowRemoved(sender, row);
			}
		}

		private void RemoveRow(Object sender, EventArgs args)
		{
			// Reports the row last under the pointer, which for a context-menu click is the row
			// header that was right-clicked.
			OnRowRemoved(this, m_CurrentHitPoint.Row);
		}
	}
}
