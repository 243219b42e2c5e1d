/*
 * Holds, for one control, its PropertyData, an optional writer object, a focus flag and a tooltip
 * index. The Writer getter falls back to the control when no writer was set.
 */
namespace Fenvovo.ClientAce.DA_Junction
{
	using System.Windows.Forms;

	internal class ClientHandle
	{
		#region public property
		public PropertyData PropertyData
		{
			get 
			{
				return m_PropertyData; 
			}
			set 
			{
				m_PropertyData = value;
			}
		}

		private PropertyData m_PropertyData = null;

		public Control Control
		{
			get 
			{
				return m_Control; 
			}
			set 
			{
				m_Control = value;
			}
		}

		private Control m_Control = null;

		public object Writer
		{
			get 
			{
				if(m_Writer == null)
				{
					// The fallback is stored on first read, so a later change to Control does not
					// alter Writer unless Writer is set back to null.
					m_Writer = m_Control;
				}

				return m_Writer; 
			}
			set 
			{
				m_Writer = value;
			}
		}

		private object m_Writer = null;

		public bool DisabledOnFocus
		{
			get 
			{
				return m_DisabledOnFocus; 
			}
			set 
			{
				m_DisabledOnFocus = value;
			}
		}

		private bool m_DisabledOnFocus = false;

		public int toolTipIndex
		{
			get 
			{
				return m_toolTipIndex; 
			}
			set 
			{
				m_toolTipIndex = value;
			}
		}

		private int m_toolTipIndex = 0;
		#endregion
	}
}
