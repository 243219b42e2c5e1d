using System;
using System.Windows.Forms;

namespace Fenvovo.ClientAce.DA_Junction
{	
	/// <summary>
	/// Summary description for DataGridComboBox.
	/// </summary>
	internal class DataGridComboBox : System.Windows.Forms.ComboBox
	{
		/// <summary>
		/// Declares the event delegate to handle combo-box drop-down close events.
		/// </summary>
		/// <param name="sender">Object that invoked the event.</param>
		/// <param name="args">Object holding the arguments of the event.</param>
		public delegate void DropDownCloseEventHandler(Object sender, EventArgs args);

		/// <summary>
		/// Declares an event whenever the combo-box drop-down closes.
		/// </summary>
		public event DropDownCloseEventHandler DropDownClosed;

		/// <summary>
		/// Event method that might be fired whenever the combo-box drop-down closes.
		/// </summary>
		/// <param name="sender">Object that invoked the event.</param>
		/// <param name="args">Object holding the arguments of the event.</param>
		private void OnDropDownClosed(Object sender, EventArgs args)
		{
			// Invokes the event.
			if (DropDownClosed != null)
				DropDownClosed(sender, args);
		}

		private const int WM_KEYUP = 0x0101;
		private const int CBN_CLOSEUP = 8;

		protected override void WndProc(ref Message message)
		{
			// Key-up messages are dropped before the base combo box sees them.
			if (message.Msg == WM_KEYUP)
				return;
			else
			{
				// The high word of WParam holds the notification code; the close-up code raises
				// DropDownClosed before the base handling runs.
				if (message.WParam.ToInt32() >> 16 == CBN_CLOSEUP)
					OnDropDownClosed(this, EventArgs.Empty);

				base.WndProc (ref message);
			}
		}

		/// <summary>
		/// Gets the combo-box value.
		/// </summary>
		/// <param name="index">Index of the item to get.</param>
		/// <exception cref="System.IndexOutOfRangeException">
		/// If index is not in range of the Items collection.
		/// </exception>
		/// <returns>A string representing the combo-box item's value.</returns>
		public string GetValueText(int index)
		{
			if (index < 0 && index >= Items.Count)
				throw new System.IndexOutOfRangeException("Invalid index.");

			string val = string.Empty;

			int currIdx = -1;

			try
			{
				// Each GetDisplayText and GetValueText reads an item by selecting it briefly and
				// then restoring the old index; BeginUpdate and EndUpdate stop the control from
				// redrawing in between.
				BeginUpdate();

				currIdx = SelectedIndex;

				SelectedIndex = index;

				// Without a value member the item itself is its value. Any exception is swallowed
				// and string.Empty is returned; the old selection may then not be restored.
				val = (SelectedValue != null ? SelectedValue : SelectedItem).ToString();

				SelectedIndex = currIdx;
			}
			catch
			{}
			finally
			{
				EndUpdate();
			}

			return val;
		}
		/// <summary>
		/// Gets the combo-box display value.
		/// </summary>
		/// <param name="index">Index of the item to get.</param>
		/// <exception cref="System.IndexOutOfRangeException">
		/// If index is not in range of the Items collection.
		/// </exception>
		/// <returns>A string representing the combo-box item's display value.</returns>
		public string GetDisplayText(int index)
		{
			if (index < 0 && index >= Items.Count)
				throw new System.IndexOutOfRangeException("Invalid index.");

			string val = string.Empty;

			int currIdx = -1;

			try
			{
				BeginUpdate();

				currIdx = SelectedIndex;

				SelectedIndex = index;

				val = SelectedItem.ToString();

				SelectedIndex = currIdx;
			}
			catch
			{}
			finally
			{
				EndUpdate();
			}

			return val;
		}

		public string GetDisplayText(object value)
		{
			string val = string.Empty;

			int currIdx = -1;

			try
			{
				BeginUpdate();

				currIdx = SelectedIndex;

				// Selects by SelectedValue, so the value's string form has to match an item's
				// value; if it does not, SelectedItem may be null and an empty string is returned.
				SelectedValue = value.ToString();

				val = SelectedItem.ToString();

				SelectedIndex = currIdx;
			}
			catch(Exception exp)
			{
				string theMessage = exp.Message;
			}
			finally
			{
				EndUpdate();
			}

			return val;
		}

		public string[] GetDisplayText()
		{
			string[] textVals = new string[Items.Count];

			int currIdx = -1;

			try
			{
				BeginUpdate();

				currIdx = SelectedIndex;

				// Items are read directly, so the selection does not change and no
				// SelectedIndexChanged handler runs while the texts are gathered.
				for(int i=0; i<Items.Count; i++)
				{
					textVals[i] = Items[i].ToString();
				}

				SelectedIndex = currIdx;
			}
			catch
			{}
			finally
			{
				EndUpdate();
			}

			return textVals;
		}
	}
}
