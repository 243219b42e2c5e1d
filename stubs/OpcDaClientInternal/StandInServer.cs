// Stand-in for an OPC DA server: an in-process address space read from a plain text file and holding
// what clients write. The file is named by the application setting "OpcDaStandInAddressSpace"
// (default: OpcDaStandIn.txt next to this assembly). One line an item, fields separated by ';':
//   item ID; type; initial value; access rights (R, W or RW)
// Types are .NET type names (Boolean, Int16, Int32, Single, Double, String, DateTime, ...), "[]" for
// arrays with comma-separated values. Lines starting with '#' are comments. Dots in the item ID make
// the branches of the address space.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;

namespace Fenvovo.ClientAce.OpcDaClientInternal
{
	public class StandInServer
	{
		public const string ProgID = "Fenvovo.OpcDaStandIn.1";
		public const string Clsid = "6E6F7065-6F70-4364-9A53-74616E64496E";
		public static readonly string Url = "opcda://localhost/" + ProgID + "/{" + Clsid + "}";

		internal class Item
		{
			public string ItemID;
			public Type Type;
			public object Value;
			public int AccessRights;	// 1 read, 2 write, 3 both
			public DateTime TimeStamp;
			public int Quality = QualityID.OPC_QUALITY_GOOD;
			/// <summary>Set for the server's own _System items, whose value the server computes on each read.</summary>
			public Func<object> Compute;
		}

		private static StandInServer s_Instance;
		private static readonly object s_Lock = new object();

		internal readonly Dictionary<string, Item> Items = new Dictionary<string, Item>(StringComparer.OrdinalIgnoreCase);
		internal readonly List<string> Order = new List<string>();
		internal readonly DateTime StartTime = DateTime.UtcNow;
		internal readonly List<DaServerMgt> Clients = new List<DaServerMgt>();
		private readonly string m_File;
		/// <summary>Raised after a stored value changed (by a write), with the item changed.</summary>
		internal event Action<Item> ValueChanged;

		/// <summary>The one server of this process, loading its address space on first use.</summary>
		internal static StandInServer Instance
		{
			get
			{
				lock (s_Lock)
				{
					if (s_Instance == null)
						s_Instance = new StandInServer(AddressSpaceFile());
					return s_Instance;
				}
			}
		}

		private static string AddressSpaceFile()
		{
			string file = System.Configuration.ConfigurationManager.AppSettings["OpcDaStandInAddressSpace"];
			if (string.IsNullOrEmpty(file))
				file = "OpcDaStandIn.txt";
			if (!Path.IsPathRooted(file))
			{
				string beside = Path.Combine(Path.GetDirectoryName(typeof(StandInServer).Assembly.Location), file);
				file = File.Exists(beside) ? beside : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, file);
			}
			return file;
		}

		private StandInServer(string file)
		{
			m_File = file;
			AddSystemItems();
			if (!File.Exists(file))
				return;
			foreach (string raw in File.ReadAllLines(file))
			{
				string line = raw.Trim();
				if (line.Length == 0 || line.StartsWith("#"))
					continue;
				string[] f = line.Split(';');
				if (f.Length < 4)
					continue;
				Item item = new Item();
				item.ItemID = f[0].Trim();
				item.Type = ParseType(f[1].Trim());
				string rights = f[f.Length - 1].Trim().ToUpperInvariant();
				item.AccessRights = (rights.Contains("R") ? 1 : 0) | (rights.Contains("W") ? 2 : 0);
				item.Value = Convert(string.Join(";", f, 2, f.Length - 3).Trim(), item.Type);
				item.TimeStamp = StartTime;
				if (item.ItemID.Length > 0 && !Items.ContainsKey(item.ItemID))
				{
					Items.Add(item.ItemID, item);
					Order.Add(item.ItemID);
				}
			}
		}

		/// <summary>The server's state as items: date, time, clients, item counts and the address space file.</summary>
		private void AddSystemItems()
		{
			AddSystemItem("_System._Date", typeof(string), () => DateTime.Now.ToString("d", CultureInfo.InvariantCulture));
			AddSystemItem("_System._Time", typeof(string), () => DateTime.Now.ToString("T", CultureInfo.InvariantCulture));
			AddSystemItem("_System._ClientCount", typeof(int), () => { lock (Clients) return Clients.Count; });
			AddSystemItem("_System._TotalTagCount", typeof(int), () => Order.Count);
			AddSystemItem("_System._ActiveTagCount", typeof(int), () => { int n = 0; lock (Clients) foreach (DaServerMgt c in Clients) n += c.ActiveItemCount; return n; });
			AddSystemItem("_System._FullProjectName", typeof(string), () => m_File);
		}

		private void AddSystemItem(string itemID, Type type, Func<object> compute)
		{
			Item item = new Item();
			item.ItemID = itemID;
			item.Type = type;
			item.AccessRights = 1;
			item.Compute = compute;
			item.TimeStamp = StartTime;
			Items.Add(itemID, item);
			Order.Add(itemID);
		}

		private static Type ParseType(string name)
		{
			bool array = name.EndsWith("[]");
			if (array)
				name = name.Substring(0, name.Length - 2);
			Type t = Type.GetType("System." + name, false, true) ?? Type.GetType(name, false, true) ?? typeof(string);
			return array ? t.MakeArrayType() : t;
		}

		public static bool IsLocalNode(string nodeName)
		{
			if (string.IsNullOrEmpty(nodeName))
				return true;
			string n = nodeName.ToLowerInvariant();
			return n == "localhost" || n == "127.0.0.1" || n == "local machine" || n == Environment.MachineName.ToLowerInvariant();
		}

		/// <summary>True when the URL names this server (by ProgID or CLSID) on this machine.</summary>
		public static bool Serves(string url)
		{
			if (string.IsNullOrEmpty(url) || !url.StartsWith("opcda://", StringComparison.OrdinalIgnoreCase))
				return false;
			string[] parts = url.Substring(8).Split('/');
			if (parts.Length < 2 || !IsLocalNode(parts[0]))
				return false;
			return string.Equals(parts[1], ProgID, StringComparison.OrdinalIgnoreCase)
				|| (parts.Length > 2 && parts[2].Trim('{', '}').Equals(Clsid, StringComparison.OrdinalIgnoreCase));
		}

		/// <summary>Converts a value (or its text) to the given type; arrays take arrays or comma-separated text.</summary>
		internal static object Convert(object value, Type type)
		{
			if (type == null || value == null)
				return value;
			if (type.IsInstanceOfType(value))
				return value;
			if (type.IsArray)
			{
				Type et = type.GetElementType();
				Array source = value as Array;
				if (source == null)
				{
					string text = value.ToString().Trim();
					source = text.Length == 0 ? new string[0] : text.Split(',');
				}
				Array result = Array.CreateInstance(et, source.Length);
				for (int i = 0; i < source.Length; i++)
					result.SetValue(Convert(source.GetValue(i), et), i);
				return result;
			}
			if (value is string && type != typeof(string))
			{
				string s = ((string)value).Trim();
				if (type == typeof(bool))
				{
					if (s == "1") return true;
					if (s == "0") return false;
				}
				if (type == typeof(DateTime))
					return DateTime.Parse(s, CultureInfo.InvariantCulture);
				return System.Convert.ChangeType(s, type, CultureInfo.InvariantCulture);
			}
			if (value is Array && type == typeof(string))
			{
				List<string> parts = new List<string>();
				foreach (object o in (Array)value)
					parts.Add(System.Convert.ToString(o, CultureInfo.InvariantCulture));
				return string.Join(",", parts.ToArray());
			}
			return System.Convert.ChangeType(value, type, CultureInfo.InvariantCulture);
		}

		internal Item Find(string itemID)
		{
			Item item;
			lock (this)
				return itemID != null && Items.TryGetValue(itemID, out item) ? item : null;
		}

		/// <summary>Checks an item ID as an OPC server would: unknown IDs fail.</summary>
		internal ResultID Validate(string itemID, Type requested, out Item item)
		{
			item = null;
			if (string.IsNullOrEmpty(itemID))
				return ResultID.OPC_E_INVALIDITEMID;
			item = Find(itemID);
			if (item == null)
				return ResultID.OPC_E_UNKNOWNITEMID;
			if (requested != null && requested != item.Type)
			{
				try { Convert(item.Value, requested); }
				catch (Exception) { return ResultID.OPC_E_BADTYPE; }
			}
			return ResultID.WIN_S_OK;
		}

		/// <summary>Stores a written value converted to the item's type, then tells the subscriptions.</summary>
		internal ResultID Write(string itemID, object value)
		{
			Item item;
			ResultID rc = Validate(itemID, null, out item);
			if (!rc.Succeeded)
				return rc;
			if ((item.AccessRights & 2) == 0)
				return ResultID.OPC_E_BADRIGHTS;
			object converted;
			try { converted = Convert(value, item.Type); }
			catch (OverflowException) { return ResultID.OPC_E_RANGE; }
			catch (Exception) { return ResultID.OPC_E_BADTYPE; }
			lock (this)
			{
				item.Value = converted;
				item.TimeStamp = DateTime.UtcNow;
				item.Quality = QualityID.OPC_QUALITY_GOOD;
			}
			Action<Item> changed = ValueChanged;
			if (changed != null)
				changed(item);
			return ResultID.WIN_S_OK;
		}

		/// <summary>The value as the client asked for it (its DataType, if any), with quality and time.</summary>
		internal ItemValueCallback Read(Item item, Type requested, object clientHandle)
		{
			ItemValueCallback v = new ItemValueCallback();
			v.ClientHandle = clientHandle;
			if (item.Compute != null)
			{
				object computed = item.Compute();
				lock (this)
					if (!Equals(computed, item.Value))
					{
						item.Value = computed;
						item.TimeStamp = DateTime.UtcNow;
					}
			}
			lock (this)
			{
				try { v.Value = Convert(item.Value, requested); }
				catch (Exception) { v.Value = item.Value; }
				v.TimeStamp = item.TimeStamp;
				v.Quality = new QualityID(item.Quality);
			}
			if ((item.AccessRights & 1) == 0)
			{
				v.Value = null;
				v.ResultID = ResultID.OPC_E_BADRIGHTS;
				v.Quality = new QualityID(QualityID.OPC_QUALITY_BAD);
			}
			return v;
		}

		/// <summary>Children of a branch ("" is the root), in file order: (name, full ID, is item, has children).</summary>
		internal List<BrowseElement> Children(string branch)
		{
			string prefix = string.IsNullOrEmpty(branch) ? string.Empty : branch + ".";
			List<BrowseElement> list = new List<BrowseElement>();
			Dictionary<string, BrowseElement> seen = new Dictionary<string, BrowseElement>(StringComparer.OrdinalIgnoreCase);
			bool found = prefix.Length == 0;
			lock (this)
			{
				foreach (string id in Order)
				{
					if (!id.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) || id.Length == prefix.Length)
						continue;
					found = true;
					string rest = id.Substring(prefix.Length);
					int dot = rest.IndexOf('.');
					string name = dot < 0 ? rest : rest.Substring(0, dot);
					BrowseElement e;
					if (!seen.TryGetValue(name, out e))
					{
						e = new BrowseElement();
						e.Name = name;
						e.ItemName = prefix + name;
						e.ItemPath = string.Empty;
						seen.Add(name, e);
						list.Add(e);
					}
					if (dot < 0)
						e.IsItem = true;
					else
						e.HasChildren = true;
				}
			}
			if (!found)
				throw new OPCException(Find(branch) != null ? ResultID.OPC_E_INVALIDITEMID : ResultID.OPC_E_UNKNOWNITEMID);
			return list;
		}

		private static readonly int[] s_AllProperties = { 1, 2, 3, 4, 5, 6 };
		private static readonly string[] s_PropertyNames = { "", "Item Canonical DataType", "Item Value", "Item Quality", "Item Timestamp", "Item Access Rights", "Server Scan Rate" };

		/// <summary>The OPC DA properties 1-6 of an item; other IDs fail with OPC_E_INVALID_PID.</summary>
		internal ItemProperties Properties(Item item, int[] propertyIDs, bool returnAll, bool returnValues)
		{
			int[] ids = returnAll || propertyIDs == null || propertyIDs.Length == 0 ? s_AllProperties : propertyIDs;
			ItemProperties props = new ItemProperties(ids.Length);
			for (int i = 0; i < ids.Length; i++)
			{
				ItemProperty p = new ItemProperty();
				p.PropertyID = ids[i];
				p.ItemName = item.ItemID;
				p.ItemPath = string.Empty;
				if (ids[i] < 1 || ids[i] > 6)
				{
					p.ResultID = ResultID.OPC_E_INVALID_PID;
				}
				else
				{
					p.Description = s_PropertyNames[ids[i]];
					object value;
					lock (this)
						switch (ids[i])
						{
							case 1: value = item.Type; break;
							case 2: value = item.Value; break;
							case 3: value = (short)item.Quality; break;
							case 4: value = item.TimeStamp; break;
							case 5: value = item.AccessRights; break;
							default: value = 0f; break;
						}
					p.DataType = ids[i] == 1 ? typeof(Type) : value == null ? typeof(object) : value.GetType();
					if (returnValues)
						p.Value = value;
				}
				props.RequestedItemProperties[i] = p;
			}
			return props;
		}
	}
}
