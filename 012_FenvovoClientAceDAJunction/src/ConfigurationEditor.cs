/*
 * Opens a modal configuration dialog for the junction component when its property is edited in a
 * designer property grid. Before showing the dialog, it sets the connector's Parent to a Form or
 * UserControl found in the same designer container. Results flow back to the connector on OK, or
 * after Apply followed by closing without OK.
 */
using System;
using System.Windows.Forms;
using System.ComponentModel;
using System.Drawing.Design;

using Fenvovo.ClientAce.OpcDaClient;
using Fenvovo.ClientAce.BrowseControls;

namespace Fenvovo.ClientAce.DA_Junction
{
	#region ConfigurationEditor class

	internal class ConfigurationEditor : UITypeEditor
	{
		public ConfigurationEditor()
		{
		}

		/// <summary>
		/// Returns the form's Configuration when OK or Apply was used, and null otherwise. OK
		/// copies both Config and AutoAddedServers to the connector, while Apply copies only
		/// Config.
		/// </summary>
		public override object EditValue(ITypeDescriptorContext context, IServiceProvider provider, object value)
		{
			ClientAceDA_Junction connector = (ClientAceDA_Junction) context.Instance;

			object parent = GetParent(connector);
			connector.Parent = parent;

			ConfigurationForm configForm = null;

			if (connector != null) 
			{
				configForm = new ConfigurationForm(connector);

				// Starts as Cancel, so an exception from ShowDialog, which is swallowed, is
				// handled exactly like a cancelled dialog.
				DialogResult result = DialogResult.Cancel;

				try 
				{
					result = configForm.ShowDialog();
				}
				catch (Exception) 
				{
				}

				if (result == DialogResult.OK) 
				{
					connector.Config = configForm.Configuration;
					connector.AutoAddedServers = configForm.Servers;

					return configForm.Configuration;
				}
				else 
				{
					if (configForm.ApplyWasClicked == true) 
					{
						configForm.ApplyWasClicked = false;
						connector.Config = configForm.Configuration;

						return configForm.Configuration;
					}
				}
			}

			return null;
		}

		public override UITypeEditorEditStyle GetEditStyle(ITypeDescriptorContext context) 
		{
			// A modal dialog button is offered only when an instance is being edited; otherwise
			// the base class decides the style.
			if (context != null && context.Instance != null)
			{
				return UITypeEditorEditStyle.Modal;
			}
			
			return base.GetEditStyle (context);
		}

		/// <summary>
		/// Returns null when the container holds neither a Form nor a component whose exact runtime
		/// type is UserControl.
		/// </summary>
		private object GetParent(ClientAceDA_Junction connector)
		{
			object parent = null;
			foreach (Component c in connector.Container.Components)
			{
				// A Form, including a subclass, is preferred; otherwise the last plain UserControl
				// found is used.
				if (c is Form)
				{
					parent = c;
					break;
				}
			}

			if (parent == null)
			{
				foreach (Component c in connector.Container.Components)
				{
					if (c.GetType() == typeof(UserControl))
					{
						parent = c;
					}
				}
			}

			return parent;
		}
	}
	#endregion // ConfigurationEditor class
}
