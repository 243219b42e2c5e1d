using System;
using System.Text;
using System.Windows.Forms;
using System.Xml;

namespace Fenvovo.ClientAce.DA_Junction
{
	/// <summary>
	/// Writes a connection's triggers as a "&lt;triggers&gt;" element (the last child of the
	/// Connection element, see ConnectionSerializer) and reads them back: control name, event name
	/// and the key condition ("&lt;All Keys&gt;" or a Keys value).
	/// </summary>
	internal class TriggerSerialization
	{
		private const string TriggersElement = "triggers";
		private const string TriggerElement = "trigger";
		private const string ConditionElement = "Condition";
		private const string EventElement = "Event";

		public string Serialize(Triggers triggers)
		{
			XmlDocument doc = new XmlDocument();
			XmlElement root = doc.CreateElement(TriggersElement);
			doc.AppendChild(root);
			if (triggers != null)
			{
				foreach (Trigger trigger in triggers)
				{
					XmlElement node = doc.CreateElement(TriggerElement);
					root.AppendChild(node);
					node.AppendChild(doc.CreateElement(XmlDefinitions.Control)).InnerText = trigger.ControlName;
					node.AppendChild(doc.CreateElement(EventElement)).InnerText = trigger.Event;
					if (trigger.Condition != null)
						node.AppendChild(doc.CreateElement(ConditionElement)).InnerText = trigger.Condition.ToString();
				}
			}
			// An empty element is written out in full so the reader finds "<triggers>".
			return root.IsEmpty ? "<" + TriggersElement + "></" + TriggersElement + ">" : doc.InnerXml;
		}

		public Triggers Deserialize(string xml)
		{
			Triggers triggers = new Triggers();
			XmlDocument doc = new XmlDocument();
			doc.XmlResolver = null;
			doc.LoadXml(xml);
			foreach (XmlNode node in doc.SelectNodes(TriggersElement + "/" + TriggerElement))
			{
				Trigger trigger = new Trigger();
				XmlNode member = node.SelectSingleNode(XmlDefinitions.Control);
				if (member != null)
					trigger.ControlName = member.InnerText;
				member = node.SelectSingleNode(EventElement);
				if (member != null)
					trigger.Event = member.InnerText;
				member = node.SelectSingleNode(ConditionElement);
				if (member != null && member.InnerText.Length > 0)
				{
					if (member.InnerText.StartsWith("<"))
						trigger.Condition = member.InnerText;
					else
						trigger.Condition = (Keys)Enum.Parse(typeof(Keys), member.InnerText, true);
				}
				triggers.Add(trigger);
			}
			return triggers;
		}
	}
}
