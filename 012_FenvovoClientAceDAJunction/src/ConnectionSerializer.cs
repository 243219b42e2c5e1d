/*
 * Converts a Connections collection to XML text and back. Serialize rebuilds the shared m_XmlDoc
 * as an empty Configuration root through CreateXmlDoc, then adds one Connection element per entry.
 * Each element holds attributes, Application and Opc child elements, and the trigger fragment from
 * TriggerSerialization appended as raw XML. Deserialize loads the text into the same document,
 * rebuilds a Connection from each element and finds the trigger fragment by text search. The two
 * methods share m_XmlDoc, so it holds whatever the last call left there.
 */
using System;
using System.Xml;
using System.IO;
using System.Text;

namespace Fenvovo.ClientAce.DA_Junction
{
	//-------------------------------------------------
	// class for serializing client connections to and from xml
	//-------------------------------------------------
	internal class ConnectionSerializer
	{
		/// <summary>
		/// Shared by both directions: Serialize rebuilds it before filling it and Deserialize loads
		/// input into it, so two calls must not use one instance at the same time.
		/// </summary>
		private XmlDocument		m_XmlDoc			= new XmlDocument();
		private TriggerSerialization m_TriggerSeralizer = new TriggerSerialization();

		public ConnectionSerializer() 
		{
		}
		//-------------------------------------------------
		// serialize a given connection object into xml.
		//-------------------------------------------------
		public string Serialize(Connections connections, bool serializeLastConnection)
		{
			try
			{
				// Starts from a fresh document holding only an empty Configuration root, so
				// repeated calls don't pile up connections from earlier ones.
				CreateXmlDoc();
				int count = connections.Count;
				// Drops the last entry: with three connections and false, only indexes 0 and 1 are
				// written; with none, count becomes -1 and the loop doesn't run, leaving just the
				// empty root.
				if(!serializeLastConnection)
				{
					count--;
				}
				for(int i = 0; i < count; i++)
				{
					Connection connection = connections[i];
			
					// fill xmldocument
					XmlNodeList list = m_XmlDoc.GetElementsByTagName("Configuration");
					XmlElement node = m_XmlDoc.CreateElement("Connection");
				
					if(list != null)
					{
						list[0].AppendChild(node);
					}
				
					node.SetAttribute("Name", connection.Name );
					// Booleans are written in lowercase; Deserialize reads them back with
					// bool.Parse, which accepts either case.
					node.SetAttribute("IsActive", connection.IsActive.ToString().ToLower() );
					node.SetAttribute("DisableDataChangeOnFocus", connection.DisableDataChangeOnFocus.ToString().ToLower());
					node.SetAttribute("Access", connection.Direction.ToString());
					// The update rate is only written for directions that read, matching the
					// validator, which only demands it for READ and READWRITE.
					if(connection.Direction == Direction.READ || connection.Direction == Direction.READWRITE)
					{
						node.SetAttribute("UpdateRate", connection.UpdateRateString);
					}
					// application data
					XmlElement childApplication = m_XmlDoc.CreateElement("Application");
					node.AppendChild( childApplication );

					XmlElement childControl = m_XmlDoc.CreateElement("Control");
					childApplication.AppendChild( childControl );
					childControl.InnerText = connection.ControlName;

					XmlElement childProperty = m_XmlDoc.CreateElement("Property");
					childApplication.AppendChild( childProperty );
					childProperty.InnerText = connection.PropertyName;

					// Opc data
					XmlElement childOpc	= m_XmlDoc.CreateElement("Opc");
					node.AppendChild(childOpc);
				
					XmlElement childServer	= m_XmlDoc.CreateElement("Server");
					childOpc.AppendChild(childServer);
					childServer.InnerText = connection.Server;

					XmlElement childItemName	= m_XmlDoc.CreateElement("ItemName");
					childOpc.AppendChild(childItemName);
					childItemName.InnerText = connection.ItemName;

					XmlElement childItemPath	= m_XmlDoc.CreateElement("ItemPath");
					childOpc.AppendChild(childItemPath);
					childItemPath.InnerText = connection.ItemPath;
				
					XmlElement childItemType	= m_XmlDoc.CreateElement("ItemType");
					childOpc.AppendChild(childItemType);
					// A missing item type leaves an empty ItemType element, which Deserialize
					// skips; otherwise the type's full name, such as "System.Int32", is stored for
					// Type.GetType to resolve later.
					if(connection.ItemType != null)
					{
						childItemType.InnerText = connection.ItemType.ToString();
					}

					XmlElement childItemAccessRights	= m_XmlDoc.CreateElement("ItemAccessRights");
					childOpc.AppendChild(childItemAccessRights);
					childItemAccessRights.InnerText = connection.ItemAccessRights.ToString();

					// write trigger informations
					node.InnerXml += m_TriggerSeralizer.Serialize( connection.Triggers );
				}
			}
			catch(Exception)
			{
				// Rethrows unchanged, keeping the original stack trace.
				throw;
			}

			// If any connection throws, the exception goes to the caller and no partial XML is
			// returned.
			return m_XmlDoc.InnerXml;
		}
		//-------------------------------------------------
		// deserialize a given xml stream.
		//-------------------------------------------------
		public Connections Deserialize(string input)
		{
			// Returned as is on null or empty input, so callers get an empty collection, not null.
			Connections connections = new Connections();
			if(input == null || (input.Length == 0) )
			{
				return connections;
			}
			try
			{
				// With no resolver, LoadXml does not fetch external DTDs or entities that the
				// input refers to.
				m_XmlDoc.XmlResolver = null;
				m_XmlDoc.LoadXml(input);
			
				// The path is relative to the document node, so only Connection elements directly
				// under a root named Configuration are read; any other root yields no connections.
				XmlNodeList connectionNodes = m_XmlDoc.SelectNodes("Configuration/Connection");	
				
				// for each  connection in xmlfile create new connection object
				foreach(XmlNode xmlConnection in connectionNodes)
				{
					Connection connection			= new Connection();
					XmlAttribute attribute;

					// Each attribute is optional: a missing one leaves the Connection's default
					// value in place.
					attribute = xmlConnection.Attributes["IsActive"];
					if(attribute != null)
						connection.IsActive = bool.Parse( attribute.Value );

					attribute = xmlConnection.Attributes["DisableDataChangeOnFocus"];
					if(attribute != null)
						connection.DisableDataChangeOnFocus = bool.Parse( attribute.Value );

					// Access holds a Direction name as written by Serialize; parsing ignores case,
					// and an empty value keeps the default direction.
					attribute = xmlConnection.Attributes["Access"];
					if(attribute != null && attribute.Value != null && attribute.Value.Length > 0)
						connection.Direction = (Direction) Enum.Parse(typeof(Direction), attribute.Value, true);

					attribute = xmlConnection.Attributes["UpdateRate"];
					if(attribute != null)
						connection.UpdateRateString = attribute.Value;


					// Finds the triggers by text: everything from the first literal "<triggers>"
					// tag to the end of the connection's inner XML goes to the trigger serializer,
					// so the tag must appear in exactly this lowercase form with no attributes.
					int pos = xmlConnection.InnerXml.IndexOf("<triggers>");
					if( pos != -1)
					{
						connection.Triggers = m_TriggerSeralizer.Deserialize( xmlConnection.InnerXml.Substring( pos ) );
					}

					// Check for Controlname, Property, Server, ItemName
					XmlNode memberXml;

					memberXml = xmlConnection.SelectSingleNode("Application/Control");
					if(memberXml != null)
						connection.ControlName = memberXml.InnerText;

					memberXml = xmlConnection.SelectSingleNode("Application/Property");
					if(memberXml != null)
						connection.PropertyName = memberXml.InnerText;

					memberXml = xmlConnection.SelectSingleNode("Opc/Server");
					if(memberXml != null)
						connection.Server = memberXml.InnerText;

					memberXml = xmlConnection.SelectSingleNode("Opc/ItemName");
					if(memberXml != null)
						connection.ItemName = memberXml.InnerText;

					memberXml = xmlConnection.SelectSingleNode("Opc/ItemPath");
					if(memberXml != null)
						connection.ItemPath = memberXml.InnerText;

					memberXml = xmlConnection.SelectSingleNode("Opc/ItemType");
					// Type.GetType returns null for a name it can't resolve, so an unknown type
					// leaves ItemType null instead of failing.
					if(memberXml != null  && memberXml.InnerText != null && memberXml.InnerText.Length > 0)
						connection.ItemType = Type.GetType(memberXml.InnerText);
				
					memberXml = xmlConnection.SelectSingleNode("Opc/ItemAccessRights");
					// Parsed ignoring case; an unknown name throws and, through the catch below,
					// discards every connection read so far.
					if(memberXml != null  && memberXml.InnerText != null && memberXml.InnerText.Length > 0)
						connection.ItemAccessRights = (Fenvovo.ClientAce.BrowseControls.AccessRights) Enum.Parse(typeof(Fenvovo.ClientAce.BrowseControls.AccessRights), memberXml.InnerText, true);

					connections.Add(connection);
				}
			}
			catch(Exception)
			{
				// On any failure the shared document is reset and the result emptied, so the
				// caller gets either all connections or none.
				CreateXmlDoc();
				connections.Clear();
			}
			return connections;
		}
		//-------------------------------------------------
		// create a default xml document
		//-------------------------------------------------
		private void CreateXmlDoc()
		{
			// Writes an XML declaration and an empty Configuration root into memory as UTF-8, then
			// loads it into m_XmlDoc, replacing what it held.
			MemoryStream xml			= new MemoryStream();

			XmlTextWriter writer		=  new XmlTextWriter(xml, System.Text.Encoding.UTF8);
			writer.WriteStartDocument(false);
			writer.Formatting			= Formatting.Indented;
			writer.Indentation			= 4;
			writer.WriteStartElement("Configuration");
			writer.WriteEndElement();
			
			writer.Flush();

			// Rewinds after writing; otherwise Load would start at the end of the stream and find
			// no content.
			xml.Position				= 0;
			m_XmlDoc.Load( xml );
			
		}

	}



}
