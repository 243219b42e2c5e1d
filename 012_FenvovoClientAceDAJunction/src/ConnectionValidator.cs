/*
 * Checks one client connection at a time and reports its problems as text plus one overall
 * ConnectionState. ValidateConnection stores the connection in a field and runs the Check methods
 * in a fixed order. Each check appends a message line to the shared builder and raises the state
 * through SetState, which keeps only the most severe value. The type comparison runs only when the
 * property and item checks left both ready flags set. It then ranks both types in m_Types. After
 * each call the state and builder are reset, so one instance can validate many connections in
 * turn.
 */
using System;
using System.Windows.Forms;
using System.Reflection;
using Fenvovo.ClientAce.BrowseControls;
using System.Text;
using System.Collections;

namespace Fenvovo.ClientAce.DA_Junction
{
	internal sealed class ConnectionValidator
	{
		// default texts and error messages
		public const string DefaultControlName		= "Select a control.";
		/// <summary>
		/// A field still equal to one of these placeholder texts is treated as unset, the same as
		/// an empty one.
		/// </summary>
		public const string DefaultItemName			= "Drop or type an item ID.";
		public const string DefaultPropertyName		= "Select a property.";
		public const string DefaultServer			= "Drop an item or type an url.";
		public const string DefaultDirection		= "Select direction";

		private const string m_ControlNotSet		 = "Control not set.";
		private const string m_InvalidControlname	 = "Invalid Controlname.";
		private const string m_PropertyNotSet		 = "Property not set.";
		private const string m_InvalidProperty		 = "Invalid Property.";
		private const string m_PropertyTypeNotSet	 = "Error on getting type of property. Pleae reselect the control property.";
		private const string m_PropertyNotSimple	 = "Type of property is not a simple datatype.";
		private const string m_MissingUpdateRate 	 = "Missing UpdateRate.";
		private const string m_MissingTrigger 		 = "Trigger configuration is missing - add trigger in connection settings.";
		private const string m_OpcItemNameNotSet	 = "ItemName not set.";
		private const string m_ServerNotSet			 = "Server not set.";
		private const string m_DirectionNotSet		 = "Direction not set.";
		private const string m_OpcItemIsReadonly	 = "OPC item is readonly.";
		private const string m_OpcItemIsWriteonly	 = "OPC item is writeonly.";
		private const string m_OpcItemTypeNotSet	 = "Error on getting type of Opc Item. Please redrop the item to the grid.";
		private const string m_OpcItemNotSimple		 = "Type of opc item is not a simple datatype.";
		/// <summary>
		/// Format slots: here {0} takes the item type and {1} the property type; the next message
		/// takes them the other way round.
		/// </summary>
		private const string m_OpcItemOutOfRange	 = "Value of OPC item ({0}) can be out of range of the property ({1}).";
		private const string m_PropertyOutOfRange	 = "Value of property({0}) can be out of range of the OPC item({1}).";

		private Connection			m_Connection	 = null;
		private string				m_Error			 = String.Empty;
		/// <summary>
		/// Most severe state found so far in the current validation; reset to NOTDEFINED after each
		/// ValidateConnection call.
		/// </summary>
		private ConnectionState		m_State			 = ConnectionState.NOTDEFINED;
		/// <summary>
		/// Collects one message per problem, each followed by a newline.
		/// </summary>
		private StringBuilder       m_Builder        = new StringBuilder();
		/// <summary>
		/// Ranks the simple types by width for CompareSize; a higher number means a wider type, and
		/// types with the same number count as equal in size, for example int and float at 3.
		/// </summary>
		private Hashtable           m_Types          = new Hashtable(16);

		/// <summary>
		/// Both flags are set true at the start of each validation; CheckProperty and CheckOpcItem
		/// clear them when the property or item is missing, which skips the type comparison.
		/// </summary>
		private bool				m_PropertyReady	 = false;
		private bool				m_ItemReady		 = false;

		//-------------------------------------------------
		// Constructor for ConnectionValidator class
		//-------------------------------------------------
		public ConnectionValidator()
		{
			m_Types.Add( typeof(bool), 0 );
            m_Types.Add( typeof(char), 1 );
            m_Types.Add( typeof(byte), 1 );
            m_Types.Add( typeof(sbyte), 1 );
            m_Types.Add( typeof(short), 2 );
            m_Types.Add( typeof(ushort), 3 );
            m_Types.Add( typeof(int), 3 );
            m_Types.Add( typeof(uint), 3 );
            m_Types.Add( typeof(float), 3 );
            m_Types.Add( typeof(long), 4 );
            m_Types.Add( typeof(ulong), 4 );
            m_Types.Add( typeof(double), 4 );
            m_Types.Add( typeof(DateTime), 5 );
            m_Types.Add( typeof(decimal), 6 );
            m_Types.Add( typeof(object), 7 );
            m_Types.Add( typeof(string), 8 );		
		}
		//-------------------------------------------------
		// validate a connection comming from Deserializing
		//-------------------------------------------------
		public bool ValidateDeserializedConnection(Connection connection)
		{
			// Checks only that the text fields are non-empty and a direction is set; it ignores
			// placeholders, reflection and access rights, so a connection can pass here and still
			// fail ValidateConnection.
			if(connection.ControlName.Length == 0  ||
			connection.PropertyName.Length == 0 ||
			connection.ItemName.Length == 0 ||
			connection.Server.Length == 0 ||
			connection.Direction == Direction.NOTDEFINED)
			{
				return false;
			}
			return true;
		}
		//-------------------------------------------------
		// validate a client connection
		//-------------------------------------------------
		public void ValidateConnection(Connection connection, out string errors, out ConnectionState state)
		{
			// Stored in a field because the Check methods take no parameters and all read this one
			// connection.
			m_Connection = connection;
			m_ItemReady = true;
			m_PropertyReady = true;
			// Every check runs even after an earlier one fails, so the error text lists all
			// problems at once.
			CheckControl();
			CheckProperty();
			CheckUpdateRate();
			CheckTrigger();
			CheckOpcItem();
			CheckDirection();
			if(m_ItemReady && m_PropertyReady)
			{
				CheckTypeMismatch();
			}
			// Hands out the state and text, then resets both so the next call on this instance
			// starts clean.
			state = m_State;
			m_State = ConnectionState.NOTDEFINED;
			errors = m_Builder.ToString();
			m_Builder = new StringBuilder();
			if(errors != String.Empty)
			{
				// Removes the last two characters, which are the newline after the final message
				// (Environment.NewLine is two characters on Windows).
				errors = errors.Substring(0, errors.Length - 2 );
			}
		}
		//-------------------------------------------------
		// check the control name
		//-------------------------------------------------
		private void CheckControl()
		{
			// A connection with no Control object, or whose name is still the placeholder or
			// empty, is reported as missing.
			if(m_Connection.Control == null || m_Connection.ControlName == DefaultControlName || m_Connection.ControlName.Length == 0)
			{
				m_Builder.Append(m_ControlNotSet);
				m_Builder.Append(Environment.NewLine);
				SetState(ConnectionState.MISSINGELEMENT);
			}
			else if(m_Connection.ControlName == null || m_Connection.ControlName == String.Empty)
			{
				m_Builder.Append(m_InvalidControlname);
				m_Builder.Append(Environment.NewLine);
				SetState(ConnectionState.MISSINGELEMENT);
			}
		}
		//-------------------------------------------------
		// check the property name
		//-------------------------------------------------
		private void CheckProperty()
		{
			if(m_Connection.PropertyName == null || m_Connection.PropertyName == DefaultPropertyName || m_Connection.PropertyName.Length == 0)
			{
				m_Builder.Append(m_PropertyNotSet);
				m_Builder.Append(Environment.NewLine);
				SetState(ConnectionState.MISSINGELEMENT);
				m_PropertyReady = false;
			}
			else
			{
				if(m_Connection.Control == null)
				{
					// With no control there is no type to reflect on; CheckControl has already
					// reported that, and PropertyInfo keeps its earlier value.
					return;
				}
				// The name may be a path: for "Font/Size" the loop reads Font on the control's
				// type, then Size on the type of Font, and keeps the last PropertyInfo; if any
				// step is missing, the result is null.
				string[] properties = m_Connection.PropertyName.Split(new char[]{'/'});
				Type type = m_Connection.Control.GetType();
				PropertyInfo propertyInfo = null;

				for( int i = 0; i < properties.Length; i++)
				{
					propertyInfo = type.GetProperty(properties[i]);
					if(propertyInfo == null)
					{
						break;
					}
					type = propertyInfo.PropertyType;
				}
				m_Connection.PropertyInfo = propertyInfo;

				if(m_Connection.PropertyInfo  == null)
				{
					m_Builder.Append(m_InvalidProperty);
					m_Builder.Append(Environment.NewLine);
					SetState(ConnectionState.INVALIDELEMENT);
					m_PropertyReady = false;
				}
			}
		}
		//-------------------------------------------------
		// check the update rate.
		//-------------------------------------------------
		private void CheckUpdateRate()
		{
			// Only reading directions need an update rate; an empty string counts as missing.
			if(m_Connection.Direction == Direction.READ || m_Connection.Direction == Direction.READWRITE)
			{
				if(m_Connection.UpdateRateString.Length == 0)
				{
					m_Builder.Append(m_MissingUpdateRate);
					m_Builder.Append(Environment.NewLine);
					SetState(ConnectionState.MISSINGELEMENT);
				}
			}
		}
		//-------------------------------------------------
		// check the trigger.
		//-------------------------------------------------
		private void CheckTrigger()
		{
			// Only writing directions need at least one trigger.
			if(m_Connection.Direction == Direction.WRITE || m_Connection.Direction == Direction.READWRITE)
			{
				if(m_Connection.Triggers.Count == 0)
				{
					m_Builder.Append(m_MissingTrigger);
					m_Builder.Append(Environment.NewLine);
					SetState(ConnectionState.MISSINGELEMENT);
				}
			}
		}
		//-------------------------------------------------
		// check the OPC items
		//-------------------------------------------------
		private void CheckOpcItem()
		{
			if(m_Connection.ItemName == null || m_Connection.ItemName == DefaultItemName || m_Connection.ItemName.Length == 0)
			{
				m_Builder.Append(m_OpcItemNameNotSet);
				m_Builder.Append(Environment.NewLine);
				SetState(ConnectionState.MISSINGELEMENT);
				// Only a missing item name blocks the type comparison; a missing server is
				// reported but does not block it.
				m_ItemReady = false;
			}
			if(m_Connection.Server == null || m_Connection.Server == DefaultServer || m_Connection.Server.Length == 0)
			{
				m_Builder.Append(m_ServerNotSet);
				m_Builder.Append(Environment.NewLine);
				SetState(ConnectionState.MISSINGELEMENT);
			}
		}
		//-------------------------------------------------
		// check the direction
		//-------------------------------------------------
		private void CheckDirection()
		{
			if(m_Connection.Direction == Direction.NOTDEFINED)
			{
				m_Builder.Append(m_DirectionNotSet);
				m_Builder.Append(Environment.NewLine);
				SetState(ConnectionState.MISSINGELEMENT);
			}
			else
			{
				if(m_Connection.Direction == Direction.WRITE || m_Connection.Direction == Direction.READWRITE)
				{
					// Access rights that conflict with the direction are reported with
					// MISSINGELEMENT severity.
					if(m_Connection.ItemAccessRights == AccessRights.READONLY)
					{
						m_Builder.Append(m_OpcItemIsReadonly);
						m_Builder.Append(Environment.NewLine);
						SetState(ConnectionState.MISSINGELEMENT);
						// Returning here means a READWRITE connection gets at most one
						// access-rights message.
						return;
					}
				}
				if(m_Connection.Direction == Direction.READ || m_Connection.Direction == Direction.READWRITE)
				{
					if( m_Connection.ItemAccessRights == AccessRights.WRITEONLY)
					{
						m_Builder.Append(m_OpcItemIsWriteonly);
						m_Builder.Append(Environment.NewLine);
						SetState(ConnectionState.MISSINGELEMENT);
					}
				}
			}
		}
		//-------------------------------------------------
		// check for type mismatch
		//-------------------------------------------------
		private void CheckTypeMismatch()
		{
			bool check = true;
			// Both types are needed for the comparison; a missing one raises TYPEMISMATCH and
			// stops the comparison, while the other is still checked and reported.
			if(m_Connection.ItemType == null)
			{
				if(m_Connection.ItemName != null || m_Connection.ItemName != DefaultItemName)
				{
					m_Builder.Append(m_OpcItemTypeNotSet);
					m_Builder.Append(Environment.NewLine);
				}
				SetState(ConnectionState.TYPEMISMATCH);
				check = false;
			}
			if(m_Connection.PropertyInfo == null)
			{
				if( m_Connection.PropertyName != null || m_Connection.PropertyName != DefaultPropertyName)
				{
					m_Builder.Append(m_PropertyTypeNotSet);
					m_Builder.Append(Environment.NewLine);
				}
				SetState(ConnectionState.TYPEMISMATCH);
				check = false;
			}
			if(check)
			{
				// Both types must be keys of m_Types; any other type, such as an enum, is reported
				// as not simple.
				if(!m_Types.ContainsKey(m_Connection.PropertyInfo.PropertyType))
				{
					m_Builder.Append(m_PropertyNotSimple);
					m_Builder.Append(Environment.NewLine);
					SetState(ConnectionState.TYPEMISMATCH);
					check  = false;
				}
				if(!m_Types.ContainsKey(m_Connection.ItemType))
				{
					m_Builder.Append(m_OpcItemNotSimple);
					m_Builder.Append(Environment.NewLine);
					SetState(ConnectionState.TYPEMISMATCH);
					check = false;
				}
				if(check)
				{
					// Reading moves the item value into the property, so the property must rank at
					// least as high as the item: property short (2) with item int (3) gives -1 and
					// a warning.
					if(m_Connection.Direction == Direction.READ || m_Connection.Direction == Direction.READWRITE)
					{
						int typecheck = CompareSize(m_Connection.PropertyInfo.PropertyType, m_Connection.ItemType);
						if( typecheck < 0)
						{
							m_Builder.Append(String.Format(m_OpcItemOutOfRange, m_Connection.ItemType.ToString(), m_Connection.PropertyInfo.PropertyType.ToString()) );
							m_Builder.Append(Environment.NewLine);
							SetState(ConnectionState.TYPEMISMATCH);
						}
					}				
					// Writing moves the property value into the item, so the item must rank at
					// least as high as the property: property long (4) with item int (3) gives 1
					// and a warning; equal ranks pass in both directions.
					if(m_Connection.Direction == Direction.WRITE || m_Connection.Direction == Direction.READWRITE)
					{
						int typecheck = CompareSize(m_Connection.PropertyInfo.PropertyType, m_Connection.ItemType);
						if( typecheck > 0)
						{
							m_Builder.Append(String.Format(m_PropertyOutOfRange, m_Connection.PropertyInfo.PropertyType.ToString(), m_Connection.ItemType.ToString()));
							m_Builder.Append(Environment.NewLine);
							SetState(ConnectionState.TYPEMISMATCH);
						}
					}
				}
			}
		}
		//-------------------------------------------------
		// compare size
		//-------------------------------------------------
		private int CompareSize(Type type1, Type type2)
		{
			// Returns -1, 0 or 1 by comparing the two ranks from m_Types; callers check
			// ContainsKey first, because a type missing from the table would fail the unboxing.
			if (type1 == null || type2 == null)
				throw(new NullReferenceException("Cannot compare a null reference."));

			if((int)m_Types[type1] < (int)m_Types[type2])
				return -1;

			if((int)m_Types[type1] == (int)m_Types[type2])
				return 0;

			return 1;
		}
		//-------------------------------------------------
		// set new state
		//-------------------------------------------------
		private void SetState(ConnectionState newState)
		{
			// Keeps the largest value passed in during one validation, so the reported state is
			// the most severe problem by ConnectionState's ordering, whatever order the checks ran
			// in.
			if(newState > m_State)
				m_State = newState;
		}
	}
}
