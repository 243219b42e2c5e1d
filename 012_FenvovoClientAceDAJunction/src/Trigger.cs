/*
 * Describes one trigger: a control, one of its events by name and by reflected EventInfo, an
 * optional condition value, and a tooltip that IRowHeaderTooltip shows in a row header. Clone
 * copies every field into a new instance.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.Drawing.Design;
using System.Reflection;
using Fenvovo.ClientAce.BrowseControls;

namespace Fenvovo.ClientAce.DA_Junction
{
	internal class Trigger : IRowHeaderTooltip, ICloneable
	{
		private Control			m_Control		= null;
		/// <summary>
		/// Browsable(false) hides the control object and the EventInfo from a PropertyGrid.
		/// </summary>
		[Browsable(false)]
		public Control Control
		{
			get{return m_Control;}
			set{m_Control = value;}
		}
		private string			m_ControlName		= String.Empty;
		public string ControlName
		{
			get{return m_ControlName;}
			set{m_ControlName = value;}
		}
		private EventInfo		m_EventInfo			= null;
		[Browsable(false)]
		public EventInfo EventInfo
		{
			get{return m_EventInfo;}
			set{m_EventInfo = value;}
		}
		private string			m_Event				= String.Empty;
		public string Event
		{
			get{return m_Event;}
			set{m_Event = value;}
		}
		private object			m_Condition			= null;
		public object Condition
		{
			get{return m_Condition;}
			set{m_Condition = value;}
		}
		private string			m_Tooltip		= String.Empty;
		public string ToolTip
		{
			get{return m_Tooltip;}
			set{m_Tooltip = value;}
		}

        


		public Trigger()
		{
		}
		
		public string RowHeaderToolTip
		{
			get{return ToolTip;}
		}

		//-------------------------------------------------
		public object Clone()
		{
			Trigger trigger = new Trigger();

			// The condition is cloned when it supports ICloneable, so edits to the copy don't
			// change the original; otherwise both share it, and the control and EventInfo
			// references are always shared.
			ICloneable cloneable = m_Condition as ICloneable;
			if(cloneable != null)
			{
				trigger.m_Condition = cloneable.Clone();
			}
			else
			{
				trigger.m_Condition = m_Condition;
			}

			trigger.m_Control = m_Control;
			trigger.m_ControlName = m_ControlName;
			trigger.m_Event = m_Event;
			trigger.m_EventInfo = m_EventInfo;
			trigger.m_Tooltip = m_Tooltip;
			return trigger;
		}//Clone
		
		
	}
}
