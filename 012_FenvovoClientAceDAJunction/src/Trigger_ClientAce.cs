/*
 * Checks a trigger's control, control name, event and, for key events, its condition. It joins one
 * message per problem and reports the most severe state found. The file also keeps XML element
 * names and a path used for configuration data. Help is shown from a file whose location is read
 * from the local-machine registry and cached after the first successful read.
 */
#region Using directives

using System;
using System.Text;
using System.Reflection;
using System.Windows.Forms;

#endregion

namespace Fenvovo.ClientAce.DA_Junction
{
	#region TriggerValidator class

	/// <summary>
	/// Validates the passed in Trigger. 
	/// </summary>
	internal sealed class TriggerValidator
	{
		public const string DefaultControlName = "Select a control.";
		public const string DefaultEventName = "Select an event.";

		private const string m_InvalidControl = "Invalid Control.";
		private const string m_InvalidControlName = "Invalid controlname.";
		private const string m_EventNotSet = "Event not set.";
		private const string m_InvalidEvent = "Invalid event.";
		private const string m_MissingCondition = "Missing condition.";

		public TriggerValidator()
		{
		}

		/// <summary>
		/// Has a side effect: it stores the reflected EventInfo on the trigger. With no problems
		/// found, errors is empty and state stays VALID.
		/// </summary>
		public void ValidateTrigger(Trigger trigger, out string errors, out TriggerState state)
		{
			StringBuilder sb = new StringBuilder();
			state = TriggerState.VALID;
			errors = string.Empty;

			// A null control skips every other check, so "Invalid Control." is then the only
			// message.
			if (trigger.Control == null) 
			{
				sb.Append(m_InvalidControl); sb.Append(Environment.NewLine);
				state = SetState(state, TriggerState.MISSINGELEMENT);
			}
			else 
			{
				// The placeholder prompts in DefaultControlName and DefaultEventName count as
				// unset, just like null or empty text.
				if (trigger.ControlName == null || trigger.ControlName == string.Empty || trigger.ControlName == DefaultControlName) 
				{
					sb.Append(m_InvalidControlName); sb.Append(Environment.NewLine);
					state = SetState(state, TriggerState.MISSINGELEMENT);
				}

				if (trigger.Event == null || trigger.Event == string.Empty || trigger.Event == DefaultEventName) 
				{
					sb.Append(m_EventNotSet); sb.Append(Environment.NewLine);
					state = SetState(state, TriggerState.MISSINGELEMENT);
				} 
				else 
				{
                    // Reflection on the control's runtime type finds public events by exact name.
                    // An unmatched name leaves EventInfo null, which is reported as invalid rather
                    // than missing.
                    trigger.EventInfo = trigger.Control.GetType().GetEvent(trigger.Event);
					if (trigger.EventInfo == null) 
					{
						sb.Append(m_InvalidEvent); sb.Append(Environment.NewLine);
						state = SetState(state, TriggerState.INVALIDELEMENT);
					} 
					else if (trigger.EventInfo.EventHandlerType == typeof(KeyEventHandler)) 
					{
						// A key event needs a condition that is a Keys value, or one whose text is
						// "<All Keys>". A null condition, or any other type and text, is reported
						// as missing.
						if (trigger.Condition == null ||(trigger.Condition.GetType() != typeof(Keys) && trigger.Condition.ToString() != "<All Keys>")) 
						{
							sb.Append(m_MissingCondition); sb.Append(Environment.NewLine);
							state = SetState(state, TriggerState.MISSINGELEMENT);
						}
					}
				}
			}

			errors = sb.ToString();
			// For example, "Event not set." followed by a newline is trimmed to "Event not set.",
			// so no trailing line break is returned.
			if (errors != string.Empty) 
			{
				//remove the last return and newline
				errors = errors.Substring(0, errors.Length-2);
			}
		}

		/// <summary>
		/// Returns the larger of the two enum values, so a later, milder finding never lowers a
		/// state already reached.
		/// </summary>
		private TriggerState SetState(TriggerState currentState, TriggerState newState) 
		{
			//state - most invalid is highest
			if (newState > currentState) 
			{
				return newState;
			}
			return currentState;
		}
	}

	#endregion

	internal sealed class XmlDefinitions
	{
		/// <summary>
		/// Path form of the Configuration and Connection names, used to select connection elements
		/// beneath the root.
		/// </summary>
		public const string QueryConnections = "Configuration/Connection";

		public const string Configuration = "Configuration";
		public const string UpdateRate = "UpdateRate";
		public const string Connection = "Connection";
		public const string Name = "Name";
		public const string IsActive = "IsActive";
        public const string DisableDataChangeOnFocus = "DisableDataChangeOnFocus";
		public const string Access = "Access";

		public const string Application = "Application";
		public const string Control = "Control";
		public const string Property = "Property";

		public const string Opc = "Opc";
		public const string Server = "Server";
		public const string ItemName = "ItemName";
		public const string ItemPath = "ItemPath";

		public const string ItemType = "ItemType";
		public const string ItemAccessRights = "ItemAccessRights";

		/// <summary>
		/// A private constructor means the type serves only as a holder of constants.
		/// </summary>
		private XmlDefinitions() 
		{
		}
	}

	#region ChmHelper class

	internal sealed class ChmHelper
	{
		private const string m_LocalMachineSubKey = @"SOFTWARE\Fenvovo\ClientAce\Help";
		private const string m_RegistryVariable = "Path";
		private const string m_NoHelpText = "The ClientAceDA Junction Help could not be found.";
		private const string m_NoHelpCaption = "ClientAceDA Junction";

		/// <summary>
		/// These are topic paths inside the help file, passed as the param of ShowHelp. The
		/// designer and configuration-dialog topics point at the same page.
		/// </summary>
		public const string DesignerHelp = @"ClientAce/Overview_DA_Junction.htm";
		public const string ConfigurationDialogHelp = @"ClientAce/Overview_DA_Junction.htm";
		public const string SettingsDialogHelp = @"ClientAce/DA_Junction_Configuration_Window.htm#Connections";

		/// <summary>
		/// Stays null until the registry value is found. A missing Path value therefore causes the
		/// registry to be read again on the next access.
		/// </summary>
		private static string m_InstallPath = null;

		private static string InstallPath
		{
			get
			{
				if (m_InstallPath == null)
				{
					Microsoft.Win32.RegistryKey localMachine = Microsoft.Win32.Registry.LocalMachine;
					Microsoft.Win32.RegistryKey key = localMachine.OpenSubKey(m_LocalMachineSubKey);

					object val = key.GetValue(m_RegistryVariable);
					if (val != null)
					{
						m_InstallPath = val.ToString();
					}
				}
				return m_InstallPath;
			}
		}

		private ChmHelper () 
		{
		}
		
		public static void ShowHelp(Control parent, HelpNavigator navigator, string param)
		{
			try 
			{
				// InstallPath is resolved inside the try block. Any exception from resolving the
				// path or from opening help ends in the warning box instead of propagating.
				Help.ShowHelp(parent, InstallPath, navigator, param);
			}
			catch (Exception)
			{
				MessageBox.Show(m_NoHelpText, m_NoHelpCaption, MessageBoxButtons.OK, MessageBoxIcon.Warning);
			}
		}

	}
	#endregion // ChmHelper
}
