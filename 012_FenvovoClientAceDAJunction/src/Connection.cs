/*
 * Describes one binding between a control property and a server item: the control and its
 * PropertyData, the item's server, name, path, type and access rights, and the direction, update
 * rate, triggers and tooltip. Most setters raise PropertyChanged only when the value really
 * changes, so listeners see one event per real edit. The Control, ReflectionReadObject, ToolTip
 * and DisableDataChangeOnFocus setters raise none. Direction and update rate also have string
 * forms for display and editing, and the comparers below sort connections by a single field.
 */
namespace Fenvovo.ClientAce.DA_Junction
{
	using System;

	using System.Windows.Forms;
	using System.ComponentModel;
	using System.Reflection;

	using Fenvovo.ClientAce.BrowseControls;

	internal class Connection : IRowHeaderTooltip, ICloneable
	{
		/// <summary>
		/// DirectionConverter matches these strings with exact, case-sensitive comparison, so their
		/// spacing must be kept as written.
		/// </summary>
		public const string DirectionStringRead = "Item  => Control";
		public const string DirectionStringWrite = "Item <=  Control";
		public const string DirectionStringReadWrite = "Item <=> Control";

		#region property
		//============================================
		// general 
		//============================================
		public delegate void PropertyChange(Connection connection, EventArgs args);
		public event PropertyChange PropertyChanged;
		/// <summary>
		/// The null check skips the call when nobody has subscribed.
		/// </summary>
		public void OnPropertyChanged(Connection connection, EventArgs args)
		{
			if (PropertyChanged != null)
				PropertyChanged(connection, args);
		}

		public string Name
		{
			get 
			{
				return m_Name; 
			}
			set 
			{ 
				if (m_Name != value) 
				{
					m_Name = value;
					OnPropertyChanged(this, EventArgs.Empty);
				}
			}
		}

		public string ControlName
		{
			get 
			{
				return m_ControlName; 
			}
			set 
			{ 
				if (m_ControlName != value) 
				{
					m_ControlName = value;
					OnPropertyChanged(this, EventArgs.Empty);
				}
			}
		}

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

		[Browsable(false)]
		public object ReflectionReadObject
		{
			get 
			{
				return m_ReflectionReadObject; 
			}
			set 
			{
				m_ReflectionReadObject = value;
			}
		}

		/// <summary>
		/// Both accessors go straight through to the PropertyData instance, which a clone shares,
		/// so a change here is visible through every connection holding that instance.
		/// </summary>
		[Browsable(false)]
		public PropertyInfo PropertyInfo
		{
			get 
			{
				return m_PropertyData.PropertyInfo; 
			}
			set 
			{
				// The value is stored either way; only a different reference raises
				// PropertyChanged.
				if (m_PropertyData.PropertyInfo != value)
				{
					m_PropertyData.PropertyInfo = value;
					OnPropertyChanged(this, EventArgs.Empty);
				}
				else
				{
					m_PropertyData.PropertyInfo = value;
				}
			}
		}

		public string PropertyName
		{
			get 
			{
				return m_PropertyData.PropertyName;
			}
			set 
			{ 
				if (m_PropertyData.PropertyName != value) 
				{
					m_PropertyData.PropertyName = value;
					OnPropertyChanged(this, EventArgs.Empty);
				}
			}
		}

		public PropertyData Property
		{
			get 
			{
				return m_PropertyData;
			}
			set 
			{
				if (m_PropertyData != value)
				{
					m_PropertyData = value;
					OnPropertyChanged(this, EventArgs.Empty);
				}
			}
		}

		// item

		//url
		public string Server
		{
			get 
			{
				return m_Server; 
			}
			set 
			{ 
				if (m_Server != value)
				{
					// Changing the server, the item name or the item path clears ItemType and
					// ItemAccessRights, so a type and rights set for the old address never stay
					// attached to the new one.
					m_ItemType = null;
					m_ItemAccessRights = 0;
					m_Server = value;
					OnPropertyChanged(this, EventArgs.Empty);
				}
			}
		}

		//itemname
		public string ItemName
		{
			get 
			{
				return m_ItemName; 
			}
			set 
			{ 
				if (m_ItemName != value)
				{
					m_ItemType = null;
					m_ItemAccessRights = 0;
					m_ItemName = value;
					OnPropertyChanged(this, EventArgs.Empty);
				}
			}
		}

		//itempath
		public string ItemPath
		{
			get 
			{
				return m_ItemPath; 
			}
			set 
			{ 
				if (m_ItemPath != value)
				{
					m_ItemType = null;
					m_ItemAccessRights = 0;
					m_ItemPath = value;
					OnPropertyChanged(this, EventArgs.Empty);
				}
			}
		}

		public Type ItemType
		{
			get 
			{
				return m_ItemType; 
			}
			set 
			{
				if (m_ItemType != value)
				{
					m_ItemType = value;			
					OnPropertyChanged(this, EventArgs.Empty);
				}
			} 
		}

		public AccessRights ItemAccessRights
		{
			get 
			{
				return m_ItemAccessRights; 
			}
			set 
			{
				if (m_ItemAccessRights != value)
				{
					m_ItemAccessRights = value;
					OnPropertyChanged(this, EventArgs.Empty);
				}
			}
		}

		public int UpdateRate
		{
			get 
			{ 
				return m_UpdateRate; 
			}
			set 
			{
				if (m_UpdateRate != value) 
				{
					// Negatives are clamped to 0, so this setter never produces the initial -1.
					if (value < 0) 
					{
						m_UpdateRate = 0;
					}
					else 
					{
						m_UpdateRate = value;		
					}
					OnPropertyChanged(this, EventArgs.Empty);
				}
			}
		}

		public string UpdateRateString
		{
			get 
			{ 
				// Empty text is shown for an unset rate (-1) and for write-only connections;
				// otherwise the number, e.g. 250 gives "250".
				if (UpdateRate == -1 || Direction == Direction.WRITE)
				{
					return String.Empty; 
				}
				else
				{
					return m_UpdateRate.ToString(); 
				}
			}
			set 
			{
				try 
				{
					// Write-only connections ignore the text. Other text is parsed as unsigned, so
					// input such as "-5" or "abc" throws, the empty catch swallows it, and the
					// rate stays unchanged; "500" sets 500.
					if (Direction != Direction.WRITE)
					{
						// value is unsigned
						UpdateRate = (int)UInt32.Parse(value);
					}
				}
				catch (Exception) 
				{}
			}
		}

		public string DirectionString
		{
			get 
			{ 
				return DirectionConverter.GetString(m_Direction);
			}
			set 
			{
				this.Direction = DirectionConverter.GetValue(value);
			}
		}

		public Direction Direction
		{
			get 
			{
				return m_Direction; 
			}
			set 
			{
				if (m_Direction != value)
				{
					m_Direction = value;
					OnPropertyChanged(this, EventArgs.Empty);
				}
			}
		}

		public string Dummy
		{
			get 
			{
				return String.Empty;
			}
		}

		[Browsable(false)]
		public Triggers Triggers
		{
			get 
			{
				return m_Triggers; 
			}
			set 
			{
				if (m_Triggers != value)
				{
					m_Triggers = value;
					OnPropertyChanged(this, EventArgs.Empty);
				}
			}
		}

		public string ToolTip
		{
			get 
			{
				return m_Tooltip; 
			}
			set 
			{
				m_Tooltip = value;
			}
		}

		public bool IsActive
		{
			get 
			{
				return m_IsActive; 
			}
			set 
			{
				if (m_IsActive != value)
				{
					m_IsActive = value;
					OnPropertyChanged(this, EventArgs.Empty);
				}
			}
		}

		public bool DisableDataChangeOnFocus
		{
			get 
			{
				return m_DisableDataChangeOnFocus; 
			}
			set 
			{
				m_DisableDataChangeOnFocus = value;
			}
		}
		#endregion

		#region public Implementation of IRowHeaderTooltip
		public string RowHeaderToolTip
		{
			get	{ return ToolTip;}
		}
		#endregion

		#region helper class DirectionConverter
		/// <summary>
		/// Maps both ways between Direction values and the three display strings. Any other text
		/// becomes NOTDEFINED, and NOTDEFINED becomes "", so an undefined direction round-trips
		/// through empty text.
		/// </summary>
		private class DirectionConverter
		{
			public static Direction GetValue(string input)
			{
				if (input.Equals(DirectionStringRead))
				{
					return Direction.READ;
				}
				else if (input.Equals(DirectionStringWrite))
				{
					return Direction.WRITE;
				}
				else if (input.Equals(DirectionStringReadWrite))
				{
					return Direction.READWRITE;
				}
				else
				{
					return Direction.NOTDEFINED;
				}
			}

			public static string GetString(Direction input)
			{
				if (input == Direction.READ)
				{
					return DirectionStringRead;
				}
				else if (input == Direction.WRITE)
				{
					return DirectionStringWrite;
				}
				else if (input == Direction.READWRITE)
				{
					return DirectionStringReadWrite;
				}
				else
				{
					return "";
				}
			}
		}
		#endregion

		#region private member
		//general
		private string m_Name = String.Empty;
		private	string m_ControlName = String.Empty;

		// link to control
		private Control m_Control = null;
		private Object m_ReflectionReadObject = null;
		/// <summary>
		/// Created with the connection so the PropertyInfo and PropertyName accessors can
		/// dereference it on a fresh instance.
		/// </summary>
		private PropertyData m_PropertyData = new PropertyData();

		//item
		private string m_Server = String.Empty;

		private string m_ItemName = String.Empty;
		private Type m_ItemType = null;
		private AccessRights m_ItemAccessRights = 0;
		private string m_ItemPath = String.Empty;

		// identification
		private Direction m_Direction = Direction.NOTDEFINED;

		/// <summary>
		/// -1 marks a rate never set through UpdateRate; Clone copies it unchanged.
		/// </summary>
		private int m_UpdateRate =-1;

		// default
		private string m_TriggerString = String.Empty;

		private Triggers m_Triggers = new Triggers();

		private string m_Tooltip = String.Empty;

		private bool m_IsActive = true;

		private bool m_DisableDataChangeOnFocus = false;
		#endregion

		#region IClonable member
		/// <summary>
		/// Copies scalars and strings, shares the control and PropertyData references with the
		/// original, and clones each trigger into a new list so trigger edits stay separate.
		/// ReflectionReadObject and ItemType are not copied, so the clone starts with both null.
		/// </summary>
		public Object Clone()
		{
			Connection connection = new Connection();

			// general
			connection.m_Control = this.m_Control;
			connection.m_ControlName = this.m_ControlName;
			connection.m_Direction = this.m_Direction;
			connection.m_DisableDataChangeOnFocus = this.m_DisableDataChangeOnFocus;
			connection.m_IsActive = this.m_IsActive;
			connection.m_ItemAccessRights = this.m_ItemAccessRights;
			connection.m_ItemName = this.m_ItemName;
			connection.m_ItemPath = this.m_ItemPath;
			connection.m_Name = this.m_Name;
			connection.m_PropertyData = this.m_PropertyData;
			connection.m_Server = this.m_Server;
			connection.m_Tooltip = this.m_Tooltip;
			if (this.m_Triggers != null) 
			{
				// If the original has no trigger list, the clone keeps the empty one from its
				// field initializer. Setting the list through the property raises PropertyChanged
				// on the new connection, but nothing has subscribed yet.
				connection.Triggers = new Triggers(m_Triggers.Count);
				foreach(Trigger trigger in m_Triggers) 
				{
					connection.Triggers.Add((Trigger)trigger.Clone());
				}
			}
			connection.m_UpdateRate = this.m_UpdateRate;

			return connection;
		}
		#endregion
	}

	#region IComparer implementation
	/// <summary>
	/// Non-generic comparers, one per field: each casts both arguments to Connection and uses that
	/// field's CompareTo. For example, Server "b" against "a" gives a positive result, so "a" sorts
	/// first.
	/// </summary>
	internal class UrlComparer : System.Collections.IComparer  
	{
		public int Compare(object x, object y)  
		{
			return ((Connection)x).Server.CompareTo(((Connection)y).Server);
		}
	}

	internal class UpdateRateComparer : System.Collections.IComparer  
	{
		public int Compare(object x, object y)  
		{
			return ((Connection) x).UpdateRate.CompareTo(((Connection) y).UpdateRate);
		}
	}

	/// <summary>
	/// Orders by the enum's underlying values, not by the display strings.
	/// </summary>
	internal class DirectionComparer : System.Collections.IComparer  
	{
		public int Compare(object x, object y)  
		{
			return ((Connection)x).Direction.CompareTo(((Connection)y).Direction);
		}
	}

	internal class ControlComparer : System.Collections.IComparer  
	{
		public int Compare(object x, object y)  
		{
			return ((Connection)x).ControlName.CompareTo(((Connection)y).ControlName);
		}
	}

	internal class PropertyComparer : System.Collections.IComparer  
	{
		public int Compare(object x, object y)  
		{
			return ((Connection)x).Property.CompareTo(((Connection)y).Property);
		}
	}

	internal class ItemComparer : System.Collections.IComparer  
	{
		public int Compare(object x, object y)  
		{
			return ((Connection)x).ItemName.CompareTo(((Connection)y).ItemName);
		}
	}
	#endregion
}
