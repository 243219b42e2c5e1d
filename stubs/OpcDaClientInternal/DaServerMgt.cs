// Stand-in for the internal OPC DA client (Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt). It talks
// to the in-process StandInServer instead of COM. Callbacks (DataChanged, ReadCompleted, WriteCompleted,
// ServerStateChanged) are raised on the SynchronizationContext of the thread that called Connect (the
// UI thread in a Windows Forms program), or on a pool thread where there is none, as COM callbacks are.
using System;
using System.Collections.Generic;
using System.Threading;

namespace Fenvovo.ClientAce.OpcDaClientInternal
{
	public class DaServerMgt : IDisposable
	{
		public delegate void DataChangedEventHandler(int clientSubscription, bool allQualitiesGood, bool noErrors, ItemValueCallback[] itemValues);
		public delegate void ReadCompletedEventHandler(int transactionHandle, bool allQualitiesGood, bool noErrors, ItemValueCallback[] itemValues);
		public delegate void WriteCompletedEventHandler(int transactionHandle, bool noErrors, ItemResultCallback[] itemResults);
		public delegate void ServerStateChangedEventHandler(int clientHandle, ServerState state);

		public event DataChangedEventHandler DataChanged;
		public event ReadCompletedEventHandler ReadCompleted;
		public event WriteCompletedEventHandler WriteCompleted;
		public event ServerStateChangedEventHandler ServerStateChanged;

		private const int MinUpdateRate = 10;

		private class Subscription
		{
			public int ClientHandle, ServerHandle, UpdateRate;
			public bool Active;
			public float Deadband;
			public readonly List<ItemIdentifier> Items = new List<ItemIdentifier>();
			public readonly List<ItemIdentifier> Pending = new List<ItemIdentifier>();
			/// <summary>Last value sent of each computed (_System) item, to send it again only when it changes.</summary>
			public readonly Dictionary<ItemIdentifier, object> Computed = new Dictionary<ItemIdentifier, object>();
			public Timer Timer;
			/// <summary>1 while an update runs, so a slow one is not overtaken by the next tick.</summary>
			public int Flushing;
		}

		private StandInServer m_Server;
		private int m_ClientHandle;
		private ServerState m_State = ServerState.DISCONNECTED;
		private SynchronizationContext m_Context;
		private readonly Dictionary<int, Subscription> m_Subscriptions = new Dictionary<int, Subscription>();
		private int m_NextHandle = 1;

		public bool IsConnected { get { return m_Server != null; } }

		/// <summary>Number of items in this client's active subscriptions.</summary>
		internal int ActiveItemCount
		{
			get
			{
				int n = 0;
				lock (m_Subscriptions)
					foreach (Subscription s in m_Subscriptions.Values)
						if (s.Active)
							n += s.Items.Count;
				return n;
			}
		}
		public ServerState ServerState { get { return m_State; } }

		public void Connect(string url, ConnectFlags flags, ref ConnectInfo connectInfo, out bool connectFailed)
		{
			Connect(url, 0, ref connectInfo, out connectFailed);
		}

		/// <summary>
		/// Connects to the stand-in server when the URL names it. Any other URL fails: with
		/// RetryInitialConnection the failure is reported through connectFailed, else it is thrown.
		/// </summary>
		public void Connect(string url, int clientHandle, ref ConnectInfo connectInfo, out bool connectFailed)
		{
			if (IsConnected)
				Disconnect();
			m_Context = SynchronizationContext.Current;
			m_ClientHandle = clientHandle;
			if (!StandInServer.Serves(url))
			{
				if (connectInfo != null && connectInfo.RetryInitialConnection)
				{
					connectFailed = true;
					return;
				}
				throw new OPCException(ResultID.WIN_RPC_S_SERVER_UNAVAILABLE);
			}
			m_Server = StandInServer.Instance;
			m_Server.ValueChanged += Server_ValueChanged;
			lock (m_Server.Clients)
				m_Server.Clients.Add(this);
			connectFailed = false;
			SetState(ServerState.CONNECTED);
		}

		public void Disconnect()
		{
			if (!IsConnected)
				return;
			lock (m_Subscriptions)
			{
				foreach (Subscription s in m_Subscriptions.Values)
					s.Timer.Dispose();
				m_Subscriptions.Clear();
			}
			m_Server.ValueChanged -= Server_ValueChanged;
			lock (m_Server.Clients)
				m_Server.Clients.Remove(this);
			m_Server = null;
			SetState(ServerState.DISCONNECTED);
		}

		public void Dispose()
		{
			Disconnect();
		}

		private void SetState(ServerState state)
		{
			m_State = state;
			int handle = m_ClientHandle;
			Raise(() => { ServerStateChangedEventHandler h = ServerStateChanged; if (h != null) h(handle, state); });
		}

		/// <summary>
		/// Queues a callback. As with a COM server's callback, an exception thrown by a handler (e.g.
		/// BeginInvoke on a control already closed) ends at the callback and never reaches the
		/// caller's message loop; a context that is gone (at shutdown) drops the callback.
		/// </summary>
		private void Raise(Action action)
		{
			SendOrPostCallback callback = _ => { try { action(); } catch (Exception) { } };
			try
			{
				if (m_Context != null)
					m_Context.Post(callback, null);
				else
					ThreadPool.QueueUserWorkItem(_ => callback(null));
			}
			catch (Exception)
			{
			}
		}

		/// <summary>The connected server; calls made while disconnected fail with CONNECT_E_NOCONNECTION.</summary>
		private StandInServer Server
		{
			get
			{
				StandInServer server = m_Server;
				if (server == null)
					throw new OPCException(ResultID.WIN_CONNECT_E_NOCONNECTION);
				return server;
			}
		}

		private static ReturnCode Code(bool itemError, bool qualityNotGood)
		{
			return itemError ? (qualityNotGood ? ReturnCode.ItemAndQualityError : ReturnCode.ItemError)
				: (qualityNotGood ? ReturnCode.QualityNotGood : ReturnCode.Succeeded);
		}

		#region Read and write
		private ItemValueCallback[] ReadItems(ItemIdentifier[] itemIdentifiers, out bool itemError, out bool qualityNotGood)
		{
			StandInServer server = Server;
			ItemValueCallback[] values = new ItemValueCallback[itemIdentifiers.Length];
			itemError = qualityNotGood = false;
			for (int i = 0; i < itemIdentifiers.Length; i++)
			{
				StandInServer.Item item;
				ItemIdentifier id = itemIdentifiers[i];
				id.ResultID = server.Validate(id.ItemName, id.DataType, out item);
				if (id.ResultID.Succeeded)
				{
					values[i] = server.Read(item, id.DataType, id.ClientHandle);
					id.ResultID = values[i].ResultID;
				}
				else
				{
					values[i] = new ItemValueCallback();
					values[i].ClientHandle = id.ClientHandle;
					values[i].ResultID = id.ResultID;
				}
				itemError |= !values[i].ResultID.Succeeded;
				qualityNotGood |= values[i].ResultID.Succeeded && !values[i].Quality.IsGood;
			}
			return values;
		}

		public ReturnCode Read(int maxAge, ref ItemIdentifier[] itemIdentifiers, out ItemValue[] itemValues)
		{
			bool itemError, qualityNotGood;
			itemValues = ReadItems(itemIdentifiers, out itemError, out qualityNotGood);
			return Code(itemError, qualityNotGood);
		}

		/// <summary>Checks the items now; the values follow through ReadCompleted.</summary>
		public ReturnCode ReadAsync(int transactionHandle, int maxAge, ref ItemIdentifier[] itemIdentifiers)
		{
			bool itemError, qualityNotGood;
			ItemValueCallback[] values = ReadItems(itemIdentifiers, out itemError, out qualityNotGood);
			Raise(() => { ReadCompletedEventHandler h = ReadCompleted; if (h != null) h(transactionHandle, !qualityNotGood, !itemError, values); });
			return Code(itemError, false);
		}

		private ItemResultCallback[] WriteItems(ItemIdentifier[] itemIdentifiers, ItemValue[] itemValues, out bool itemError)
		{
			StandInServer server = Server;
			ItemResultCallback[] results = new ItemResultCallback[itemIdentifiers.Length];
			itemError = false;
			for (int i = 0; i < itemIdentifiers.Length; i++)
			{
				itemIdentifiers[i].ResultID = server.Write(itemIdentifiers[i].ItemName, itemValues[i] == null ? null : itemValues[i].Value);
				results[i] = new ItemResultCallback(itemIdentifiers[i].ClientHandle, itemIdentifiers[i].ResultID);
				itemError |= !itemIdentifiers[i].ResultID.Succeeded;
			}
			return results;
		}

		public ReturnCode Write(ref ItemIdentifier[] itemIdentifiers, ItemValue[] itemValues)
		{
			bool itemError;
			WriteItems(itemIdentifiers, itemValues, out itemError);
			return Code(itemError, false);
		}

		/// <summary>Writes now; the results follow through WriteCompleted.</summary>
		public ReturnCode WriteAsync(int transactionHandle, ref ItemIdentifier[] itemIdentifiers, ItemValue[] itemValues)
		{
			bool itemError;
			ItemResultCallback[] results = WriteItems(itemIdentifiers, itemValues, out itemError);
			Raise(() => { WriteCompletedEventHandler h = WriteCompleted; if (h != null) h(transactionHandle, !itemError, results); });
			return Code(itemError, false);
		}
		#endregion

		#region Subscriptions
		public ReturnCode Subscribe(int clientSubscription, bool active, int updateRate, out int revisedUpdateRate, float deadband, ref ItemIdentifier[] itemIdentifiers, out int serverSubscription)
		{
			StandInServer server = Server;
			Subscription s = new Subscription();
			lock (m_Subscriptions)
			{
				s.ClientHandle = clientSubscription;
				s.ServerHandle = m_NextHandle++;
				s.Active = active;
				s.Deadband = deadband;
				s.UpdateRate = revisedUpdateRate = Math.Max(updateRate, MinUpdateRate);
				s.Timer = new Timer(Flush, s, s.UpdateRate, s.UpdateRate);
				m_Subscriptions.Add(s.ServerHandle, s);
			}
			serverSubscription = s.ServerHandle;
			ReturnCode rc = AddItems(s, itemIdentifiers ?? new ItemIdentifier[0]);
			return rc == ReturnCode.Succeeded && revisedUpdateRate != updateRate ? ReturnCode.UnsupportedUpdateRate : rc;
		}

		private Subscription Find(int serverSubscription)
		{
			StandInServer server = Server;
			Subscription s;
			lock (m_Subscriptions)
				if (m_Subscriptions.TryGetValue(serverSubscription, out s))
					return s;
			throw new OPCException(ResultID.OPC_E_INVALIDHANDLE);
		}

		private ReturnCode AddItems(Subscription s, ItemIdentifier[] itemIdentifiers)
		{
			bool itemError = false;
			foreach (ItemIdentifier id in itemIdentifiers)
			{
				StandInServer.Item item;
				id.ResultID = m_Server.Validate(id.ItemName, id.DataType, out item);
				if (id.ResultID.Succeeded)
				{
					lock (m_Subscriptions)
					{
						id.ServerHandle = m_NextHandle++;
						s.Items.Add(id);
						s.Pending.Add(id);
					}
				}
				itemError |= !id.ResultID.Succeeded;
			}
			return Code(itemError, false);
		}

		public ReturnCode SubscriptionAddItems(int serverSubscription, ref ItemIdentifier[] itemIdentifiers)
		{
			return AddItems(Find(serverSubscription), itemIdentifiers);
		}

		public ReturnCode SubscriptionRemoveItems(int serverSubscription, ref ItemIdentifier[] itemIdentifiers)
		{
			Subscription s = Find(serverSubscription);
			bool itemError = false;
			lock (m_Subscriptions)
				foreach (ItemIdentifier id in itemIdentifiers)
				{
					int index = s.Items.FindIndex(x => x == id || (id.ServerHandle != 0 && x.ServerHandle == id.ServerHandle));
					if (index < 0)
					{
						id.ResultID = ResultID.OPC_E_INVALIDHANDLE;
						itemError = true;
						continue;
					}
					s.Pending.Remove(s.Items[index]);
					s.Items.RemoveAt(index);
					id.ResultID = ResultID.WIN_S_OK;
				}
			return Code(itemError, false);
		}

		public void SubscriptionCancel(int serverSubscription)
		{
			Subscription s = Find(serverSubscription);
			lock (m_Subscriptions)
				m_Subscriptions.Remove(serverSubscription);
			s.Timer.Dispose();
		}

		public ReturnCode SubscriptionModify(int serverSubscription, bool active, int updateRate, out int revisedUpdateRate, float deadband)
		{
			SubscriptionModify(serverSubscription, deadband);
			ReturnCode rc = SubscriptionModify(serverSubscription, updateRate, out revisedUpdateRate);
			SubscriptionModify(serverSubscription, active);
			return rc;
		}

		/// <summary>Activating a subscription sends the current values of all its items.</summary>
		public ReturnCode SubscriptionModify(int serverSubscription, bool active)
		{
			Subscription s = Find(serverSubscription);
			lock (m_Subscriptions)
			{
				if (active && !s.Active)
				{
					s.Pending.Clear();
					s.Pending.AddRange(s.Items);
				}
				s.Active = active;
			}
			return ReturnCode.Succeeded;
		}

		public ReturnCode SubscriptionModify(int serverSubscription, int updateRate, out int revisedUpdateRate)
		{
			Subscription s = Find(serverSubscription);
			lock (m_Subscriptions)
			{
				s.UpdateRate = revisedUpdateRate = Math.Max(updateRate, MinUpdateRate);
				s.Timer.Change(s.UpdateRate, s.UpdateRate);
			}
			return revisedUpdateRate != updateRate ? ReturnCode.UnsupportedUpdateRate : ReturnCode.Succeeded;
		}

		public ReturnCode SubscriptionModify(int serverSubscription, float deadband)
		{
			Subscription s = Find(serverSubscription);
			if (deadband < 0 || deadband > 100)
				throw new OPCException(ResultID.WIN_E_INVALIDARG);
			s.Deadband = deadband;
			return ReturnCode.Succeeded;
		}

		/// <summary>A stored value changed: every subscription holding the item reports it at its next update.</summary>
		private void Server_ValueChanged(StandInServer.Item item)
		{
			lock (m_Subscriptions)
				foreach (Subscription s in m_Subscriptions.Values)
					foreach (ItemIdentifier id in s.Items)
						if (string.Equals(id.ItemName, item.ItemID, StringComparison.OrdinalIgnoreCase) && !s.Pending.Contains(id))
							s.Pending.Add(id);
		}

		/// <summary>Runs at the update rate: sends the items that changed since the last update.</summary>
		private void Flush(object state)
		{
			Subscription s = (Subscription)state;
			if (Interlocked.Exchange(ref s.Flushing, 1) == 1)
				return;
			try
			{
				Flush(s);
			}
			finally
			{
				s.Flushing = 0;
			}
		}

		private void Flush(Subscription s)
		{
			StandInServer server = m_Server;
			ItemIdentifier[] due;
			List<ItemValueCallback> values = new List<ItemValueCallback>();
			bool good = true, noErrors = true;
			ItemIdentifier[] items;
			lock (m_Subscriptions)
			{
				if (server == null || !s.Active || !m_Subscriptions.ContainsKey(s.ServerHandle))
					return;
				due = s.Pending.ToArray();
				s.Pending.Clear();
				items = s.Items.ToArray();
			}
			foreach (ItemIdentifier id in items)
			{
				StandInServer.Item item = server.Find(id.ItemName);
				if (item.Compute == null)
				{
					if (Array.IndexOf(due, id) >= 0)
						values.Add(server.Read(item, id.DataType, id.ClientHandle));
					continue;
				}
				ItemValueCallback v = server.Read(item, id.DataType, id.ClientHandle);
				object last;
				lock (m_Subscriptions)
				{
					if (Array.IndexOf(due, id) < 0 && s.Computed.TryGetValue(id, out last) && Equals(last, v.Value))
						continue;
					s.Computed[id] = v.Value;
				}
				values.Add(v);
			}
			if (values.Count == 0)
				return;
			foreach (ItemValueCallback v in values)
			{
				good &= v.Quality.IsGood;
				noErrors &= v.ResultID.Succeeded;
			}
			ItemValueCallback[] changed = values.ToArray();
			int clientSubscription = s.ClientHandle;
			Raise(() => { DataChangedEventHandler h = DataChanged; if (h != null) h(clientSubscription, good, noErrors, changed); });
		}
		#endregion

		#region Browse and properties
		/// <summary>
		/// Lists the children of the branch itemName ("" is the root). With maxElementsReturned above
		/// zero the list comes in pages: continuationPoint then holds where the next page starts.
		/// </summary>
		public ReturnCode Browse(string itemName, string itemPath, ref string continuationPoint, int maxElementsReturned, BrowseFilter browseFilter,
			int[] propertyIDs, bool returnAllProperties, bool returnPropertyValues, out BrowseElement[] browseElements, out bool moreElements)
		{
			StandInServer server = Server;
			List<BrowseElement> all;
			if (itemName == "{C61808A5-ABCF-4fce-9A76-5E5F512F45C2}")
				all = StatusElements(server);
			else
				all = server.Children(itemName);
			all = all.FindAll(e => browseFilter == BrowseFilter.All || (browseFilter == BrowseFilter.Branch ? e.HasChildren : e.IsItem));

			int start = 0;
			if (!string.IsNullOrEmpty(continuationPoint) && (!int.TryParse(continuationPoint, out start) || start < 0 || start > all.Count))
				throw new OPCException(ResultID.OPC_E_INVALIDCONTINUATIONPOINT);
			int count = maxElementsReturned > 0 ? Math.Min(maxElementsReturned, all.Count - start) : all.Count - start;
			browseElements = all.GetRange(start, count).ToArray();
			moreElements = start + count < all.Count;
			continuationPoint = moreElements ? (start + count).ToString() : string.Empty;

			bool wantProperties = returnAllProperties || (propertyIDs != null && propertyIDs.Length > 0);
			foreach (BrowseElement e in browseElements)
			{
				StandInServer.Item item = e.IsItem ? server.Find(e.ItemName) : null;
				if (item != null && wantProperties)
					e.ItemProperties = server.Properties(item, propertyIDs, returnAllProperties, returnPropertyValues);
			}
			return ReturnCode.Succeeded;
		}

		private static List<BrowseElement> StatusElements(StandInServer server)
		{
			List<BrowseElement> list = new List<BrowseElement>();
			foreach (string text in new string[] {
				"Vendor Info: Fenvovo OPC DA stand-in server",
				"Server State: Running",
				"Start Time: " + server.StartTime.ToLocalTime(),
				"Current Time: " + DateTime.Now,
				"Items: " + server.Order.Count })
			{
				BrowseElement e = new BrowseElement();
				e.Name = text;
				list.Add(e);
			}
			return list;
		}

		public ReturnCode GetProperties(ref ItemIdentifier[] itemIdentifiers, int[] propertyIDs, bool returnAllProperties, bool returnPropertyValues, out ItemProperties[] itemProperties)
		{
			StandInServer server = Server;
			itemProperties = new ItemProperties[itemIdentifiers.Length];
			bool itemError = false;
			for (int i = 0; i < itemIdentifiers.Length; i++)
			{
				StandInServer.Item item;
				itemIdentifiers[i].ResultID = server.Validate(itemIdentifiers[i].ItemName, null, out item);
				if (item != null)
					itemProperties[i] = server.Properties(item, propertyIDs, returnAllProperties, returnPropertyValues);
				else
				{
					itemProperties[i] = new ItemProperties(0);
					itemError = true;
				}
			}
			return Code(itemError, false);
		}
		#endregion
	}
}
