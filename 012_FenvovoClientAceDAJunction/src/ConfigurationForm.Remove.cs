using System;

namespace Fenvovo.ClientAce.DA_Junction
{
	/// <summary>Removing connections from the configuration grid (Delete key and the grid's row menu).</summary>
	internal partial class ConfigurationForm
	{
		/// <summary>The grid removed a row: drops that connection, unless it is the empty last row.</summary>
		private void dataGrid_RowRemoved(object sender, int row)
		{
			if (row >= 0 && row < m_Connections.Count - 1)
			{
				if (dataGrid.CurrentRowIndex + 1 == m_Connections.Count)
				{
					dataGrid.CurrentRowIndex -= 1;
				}
				m_Connections.RemoveAt(row);
				SetDirty();
				RefreshDataGrid();
			}
		}

		/// <summary>Drops the selected connections, or the current one; the empty last row stays.</summary>
		private void OnRemoveConnection(object sender, EventArgs e)
		{
			bool removed = false;
			for (int i = m_Connections.Count - 2; i >= 0; i--)
			{
				if (dataGrid.IsSelected(i) || (i == dataGrid.CurrentRowIndex && !removed))
				{
					if (dataGrid.CurrentRowIndex == i && i > 0)
					{
						dataGrid.CurrentRowIndex -= 1;
					}
					m_Connections.RemoveAt(i);
					removed = true;
				}
			}
			if (removed)
			{
				SetDirty();
				RefreshDataGrid();
			}
		}

		private void SetDirty()
		{
			m_IsDirty = true;
			this.buttonApply.Enabled = true;
		}
	}
}
