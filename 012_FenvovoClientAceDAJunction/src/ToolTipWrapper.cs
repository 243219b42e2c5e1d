/*
 * Builds tooltip text from a growing list of named values: each added source gets a slot, values
 * are replaced by index, and ToolTipToString joins the slots into lines.
 */
using System;
using System.Windows.Forms;
using System.Text;

namespace Fenvovo.ClientAce.DA_Junction
{
	//-------------------------------------------------
	// wrapper class for the tooltip which reflect the connections status
	//-------------------------------------------------
	internal class ToolTipWrapper
	{
		private ToolTip				m_toolTip		= null;	// base tooltip
		private int					m_toolTipCount	= 0;

		private string[]            m_nameList		= null;
		private string[]            m_valueList		= null;

		//-------------------------------------------------
		public ToolTipWrapper()
		{
		}
		//-------------------------------------------------
		public ToolTip				toolTip
		{
			get { return this.m_toolTip; }
			set	{ this.m_toolTip = value; }
		}
		//-------------------------------------------------
		public int toolTipCount
		{
			get { return this.m_toolTipCount; }
		}
		//-------------------------------------------------
		public void AddToolTipSource(string name, string intialValue)
		{
			// The arrays grow by exactly one per call and the old entries are copied in, so
			// indexes stay stable: the n-th source added is index n-1 for SetNewValue.
			m_toolTipCount++;
			if(m_toolTipCount > 1)
			{
				string[] oldNames = m_nameList;
				string[] oldValues = m_valueList;

				m_nameList = new string[m_toolTipCount];
				m_valueList = new string[m_toolTipCount];
				
				for( int i = 0; i < m_toolTipCount - 1; i++ )
				{
					m_nameList[i] = oldNames[i];
					m_valueList[i] = oldValues[i];
				}
				// The ": " suffix is stored with the name, so the output can join name and value
				// directly.
				m_nameList[m_toolTipCount - 1] = name + ": ";
				m_valueList[m_toolTipCount - 1] = intialValue;
			}
			else
			{
				m_nameList = new string[m_toolTipCount];
				m_valueList = new string[m_toolTipCount];

				m_nameList[0] = name + ": ";
				m_valueList[0] = intialValue;
			}
		}
		//-------------------------------------------------
		public void SetNewValue(int index, string newValue)
		{
			// An index at or beyond the count is ignored.
			if(index >= m_toolTipCount)
			{
				return;
			}
			m_valueList[index] = newValue;
		}
		//-------------------------------------------------
		public string ToolTipToString()
		{
			// With two sources "A" and "B" holding 1 and 2, the text is "A: 1", a newline, then
			// "B: 2"; with a single source only its value is returned, without the name.
			if(m_toolTipCount > 1)
			{
				StringBuilder stringBuilder = new StringBuilder();
				stringBuilder.Append(m_nameList[0]);
				stringBuilder.Append(m_valueList[0]);

				for(int i = 1; i < m_toolTipCount; i++)
				{
					stringBuilder.Append(Environment.NewLine);
					stringBuilder.Append(m_nameList[i]);
					stringBuilder.Append(m_valueList[i]);
				}
				return stringBuilder.ToString();
			}
			else
			{
				return m_valueList[0];
			}
		}
	}
}
