using System;
using System.Collections.Generic;
using System.Threading;
using System.Windows.Forms;
using Fenvovo.ClientAce.OpcCmn;
using Fenvovo.ClientAce.OpcDaClient;
using Xunit;

// The tests open forms: Mono's Windows Forms wants them on one thread at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Fenvovo.ClientAce.Tests
{
    /// <summary>The OPC DA client facade (014) against the in-process stand-in server.</summary>
    public class DaServerMgtTests
    {
        /// <summary>The URL of the stand-in, as the server enumeration lists it on this machine.</summary>
        internal static string StandInUrl()
        {
            ServerIdentifier[] servers;
            new OpcServerEnum().EnumComServer("localhost", false, new[] { ServerCategory.OPCDA }, out servers);
            Assert.Single(servers);
            return servers[0].Url;
        }

        internal static DaServerMgt Connected()
        {
            DaServerMgt mgt = new DaServerMgt();
            ConnectInfo info = new ConnectInfo("en", false, true, 1000);
            bool connectFailed;
            mgt.Connect(StandInUrl(), 7, ref info, out connectFailed);
            Assert.False(connectFailed);
            Assert.True(mgt.IsConnected);
            return mgt;
        }

        private static readonly System.Collections.Concurrent.BlockingCollection<Action> s_UiWork = new System.Collections.Concurrent.BlockingCollection<Action>();
        private static Thread s_UiThread;

        /// <summary>
        /// Runs a test body on the one UI thread of the tests, with a Windows Forms synchronisation
        /// context as a program's UI thread has (Mono marshals every such context to one thread).
        /// </summary>
        internal static void OnUiThread(Action body)
        {
            lock (s_UiWork)
            {
                if (s_UiThread == null)
                {
                    s_UiThread = new Thread(() =>
                    {
                        SynchronizationContext.SetSynchronizationContext(new WindowsFormsSynchronizationContext());
                        foreach (Action work in s_UiWork.GetConsumingEnumerable())
                            work();
                    });
                    s_UiThread.IsBackground = true;
                    s_UiThread.SetApartmentState(ApartmentState.STA);
                    s_UiThread.Start();
                }
            }
            Exception failure = null;
            using (ManualResetEvent done = new ManualResetEvent(false))
            {
                s_UiWork.Add(() =>
                {
                    try { body(); }
                    catch (Exception e) { failure = e; }
                    finally { done.Set(); }
                });
                done.WaitOne();
            }
            if (failure != null)
                throw new Exception(failure.Message, failure);
        }

        internal static void PumpUntil(Func<bool> done)
        {
            DateTime until = DateTime.Now.AddSeconds(5);
            while (!done() && DateTime.Now < until)
            {
                Application.DoEvents();
                Thread.Sleep(10);
            }
        }

        // A value written to a subscribed item comes back, converted to the item's type, in a
        // DataChanged raised on the caller's (UI) thread, as OPC.vb's handler needs.
        [Fact]
        public void WrittenValueComesBackInDataChangedOnCallersThread()
        {
            OnUiThread(() =>
            {
                DaServerMgt mgt = Connected();
                List<ItemValueCallback> changes = new List<ItemValueCallback>();
                int uiThread = Thread.CurrentThread.ManagedThreadId, handlerThread = -1, subscription = -1;
                mgt.DataChanged += (clientSubscription, allGood, noErrors, values) =>
                {
                    handlerThread = Thread.CurrentThread.ManagedThreadId;
                    subscription = clientSubscription;
                    changes.AddRange(values);
                };
                ServerState state = ServerState.UNDEFINED;
                mgt.ServerStateChanged += (handle, s) => state = s;
                bool writeOk = false;
                mgt.WriteCompleted += (transaction, noErrors, results) => writeOk = noErrors && results[0].ClientHandle.Equals("h1");

                ItemIdentifier[] ids = { new ItemIdentifier("Simulation.Int32", "", "h1") };
                int revised, serverSubscription;
                Assert.Equal(ReturnCode.SUCCEEDED, mgt.Subscribe(3, true, 50, out revised, 0f, ref ids, out serverSubscription));
                PumpUntil(() => changes.Count > 0);
                Assert.NotEmpty(changes);

                changes.Clear();
                ItemIdentifier[] writeIds = { new ItemIdentifier("Simulation.Int32", "", "h1") };
                ItemValue value = new ItemValue();
                value.Value = "1234";
                Assert.Equal(ReturnCode.S_OK, mgt.WriteAsync(1, ref writeIds, new[] { value }));
                PumpUntil(() => changes.Count > 0 && writeOk);

                Assert.True(writeOk);
                Assert.Equal(ServerState.CONNECTED, state);
                Assert.Equal(3, subscription);
                Assert.Equal(uiThread, handlerThread);
                Assert.Equal(1234, changes[0].Value);
                Assert.Equal("h1", changes[0].ClientHandle);
                Assert.Equal("OPC_QUALITY_GOOD", changes[0].Quality.Name);
                mgt.Disconnect();
                Assert.False(mgt.IsConnected);
            });
        }

        // Unknown items fail with E_UNKNOWNITEMID while the good ones are taken; a read-only item
        // refuses writes; a value that doesn't fit the item's type is refused.
        [Fact]
        public void UnknownItemsAndRefusedWritesFailPerItem()
        {
            DaServerMgt mgt = Connected();
            ItemIdentifier[] ids = { new ItemIdentifier("Simulation.NoSuchItem", ""), new ItemIdentifier("Simulation.Double", "") };
            int revised, serverSubscription;
            Assert.Equal(ReturnCode.ITEMERROR, mgt.Subscribe(1, true, 1000, out revised, 0f, ref ids, out serverSubscription));
            Assert.True(ids[0].ResultID == ResultID.E_UNKNOWNITEMID);
            Assert.False(ids[0].ResultID.Succeeded);
            Assert.True(ids[1].ResultID.Succeeded);

            ItemIdentifier[] writeIds = { new ItemIdentifier("Simulation.ReadOnly.Int32", ""), new ItemIdentifier("Simulation.Int16", "") };
            ItemValue[] values = { new ItemValue(), new ItemValue() };
            values[0].Value = 1;
            values[1].Value = "not a number";
            Assert.Equal(ReturnCode.ITEMERROR, mgt.Write(ref writeIds, values));
            Assert.True(writeIds[0].ResultID == ResultID.E_BADRIGHTS);
            Assert.True(writeIds[1].ResultID == ResultID.E_BADTYPE);

            ItemIdentifier[] readIds = { new ItemIdentifier("Simulation.ReadOnly.Int32", "") };
            ItemValue[] read;
            Assert.Equal(ReturnCode.SUCCEEDED, mgt.Read(0, ref readIds, out read));
            Assert.Equal(42, read[0].Value);
            mgt.Disconnect();

            OPCException e = Assert.Throws<OPCException>(() => mgt.Write(ref readIds, new[] { new ItemValue() }));
            Assert.True(e.ResultID == ResultID.CONNECT_E_NOCONNECTION);
        }

        // Browsing pages through a branch with continuation points and returns the requested
        // properties; a bad continuation point is refused.
        [Fact]
        public void BrowsePagesWithContinuationPoints()
        {
            DaServerMgt mgt = Connected();
            string cp = "";
            BrowseElement[] elements;
            bool more;
            mgt.Browse("", "", ref cp, 0, BrowseFilter.ALL, null, false, false, out elements, out more);
            Assert.Contains(elements, e => e.Name == "Simulation" && e.HasChildren && !e.IsItem);

            List<BrowseElement> all = new List<BrowseElement>();
            int pages = 0;
            cp = "";
            do
            {
                mgt.Browse("Simulation", "", ref cp, 3, BrowseFilter.ITEM, new[] { 1, 5 }, false, true, out elements, out more);
                all.AddRange(elements);
                pages++;
            } while (more);
            Assert.Equal(string.Empty, cp);
            Assert.Equal(3, pages);
            Assert.Equal(7, all.Count);
            Assert.All(all, e => Assert.True(e.IsItem));
            BrowseElement int16 = all.Find(e => e.ItemName == "Simulation.Int16");
            Assert.Equal(typeof(short), int16.ItemProperties.RequestedItemProperties[0].Value);
            Assert.Equal(3, int16.ItemProperties.RequestedItemProperties[1].Value);

            cp = "99";
            OPCException ex = Assert.Throws<OPCException>(() => mgt.Browse("Simulation", "", ref cp, 3, BrowseFilter.ALL, null, false, false, out elements, out more));
            Assert.True(ex.ResultID == ResultID.E_INVALIDCONTINUATIONPOINT);
            mgt.Disconnect();
        }

        // Item properties (ItemPropertiesForm): type, value and access rights of an item.
        [Fact]
        public void GetPropertiesReturnsTypeValueAndAccessRights()
        {
            DaServerMgt mgt = Connected();
            ItemIdentifier[] ids = { new ItemIdentifier("Simulation.ReadOnly.String", "") };
            ItemProperties[] props;
            Assert.Equal(ReturnCode.SUCCEEDED, mgt.GetProperties(ref ids, null, true, true, out props));
            ItemProperty[] p = props[0].RequestedItemProperties;
            Assert.Equal(typeof(string), Array.Find(p, x => x.PropertyID == (int)PropertyID.DATATYPE).Value);
            Assert.Equal("stand-in", Array.Find(p, x => x.PropertyID == (int)PropertyID.VALUE).Value);
            Assert.Equal(1, Array.Find(p, x => x.PropertyID == (int)PropertyID.ACCESSRIGHTS).Value);
            mgt.Disconnect();
        }
    }
}
