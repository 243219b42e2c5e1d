/*
 * Shows live status values from an OPC DA server in a Windows Forms user control: client count,
 * total and active tag counts, project name, server date and server time. EndInit connects through
 * DaServerMgt to the server built from NodeName and ProgID, then subscribes six system items in
 * inactive mode, with each item's text box as its client handle. When the control's window handle
 * is created, the subscription is switched to active. DataChanged events are sent to the control's
 * thread with BeginInvoke, their pending results are queued in m_AsyncCallbacks, and
 * CallbackMethod writes each value into its text box. Dispose cancels the subscription and
 * disconnects, and connect, activation and teardown errors are written to the project name box.
 */
using Fenvovo.ClientAce.OpcDaClientInternal;

namespace Fenvovo.ClientAce.DraleLin
{
    /// <summary>
    /// Display the Current State of the RalneFen Server.
    /// </summary>
    [System.Drawing.ToolboxBitmapAttribute(typeof(ClientAceRalneFenServerState), "ClientAceToolBox.bmp")]
    public class ClientAceRalneFenServerState : System.Windows.Forms.UserControl, System.ComponentModel.ISupportInitialize
    {
        //---------------------------------------------------------
        //	constant definitions
        //---------------------------------------------------------
        #region constant definitions

        const string Praefix = "opcda://";
        /// <summary>
        /// EndInit compares ProgID with this string exactly; on a match it swaps in ProgID_CLSID,
        /// and any other ProgID is used unchanged.
        /// </summary>
        const string ProgID_const = "FenvoVo.RalneFen.V4";
        const string ProgID_CLSID = "FenvoVo.RalneFen.V4/{6e6170f0-ff2d-11d2-8087-00105aa8f840}";
        /// <summary>
        /// These six names are the item IDs subscribed in EndInit, and each one is tied to the text
        /// box that shows it.
        /// </summary>
        const string Date = "_System._Date";
        const string Time = "_System._Time";
        const string ClientCount = "_System._ClientCount";
        const string TotalTagCount = "_System._TotalTagCount";
        const string ActiveTagCount = "_System._ActiveTagCount";
        const string ProjectName = "_System._FullProjectName";
        /// <summary>
        /// The requested update period in milliseconds for Subscribe; the server may revise it, and
        /// the revised value is discarded.
        /// </summary>
        const int UpdateRate = 250;
        #endregion constant definitions
        //---------------------------------------------------------
        //	member definitions
        //---------------------------------------------------------
        #region member definitions
            #region private designer variables
        private System.Windows.Forms.GroupBox groupBoxServerState;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.TextBox textBoxClientCount;
        private System.Windows.Forms.TextBox textBoxTotalTagCount;
        private System.Windows.Forms.Label labelTotalTagCount;
        private System.Windows.Forms.TextBox textBoxActiveTagCount;
        private System.Windows.Forms.Label labelActiveTagCount;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.TextBox textBoxProjectName;
        private System.Windows.Forms.Label labelDate;
        private System.Windows.Forms.Label labelTime;
        private System.Windows.Forms.TextBox textBoxDate;
        private System.Windows.Forms.TextBox textBoxTime;
            #endregion private designer variables
        /// <summary>
        /// ProgID of the OPC Server
        /// </summary>
        /// <copydoc cref="ClientAceServerDesignerProperty" select="/seealso[@cref='ClientAceRalneFenAliasMan.ProgID']/node()" />
        [System.ComponentModel.Category("OPC Server Settings"),
        System.ComponentModel.Description("The ProgID of the OPC Server."),
        System.ComponentModel.Browsable(true), ]
        public string ProgID
        {
            // This value is read only inside EndInit, so setting it after EndInit has connected
            // does not change the connection.
            get { return m_ProgID; }
            set { m_ProgID = value; }
        }

        /// <summary>
        /// Name of the Node where the OPC Server is running
        /// </summary>
        /// <copydoc cref="ClientAceServerDesignerProperty" select="/seealso[@cref='ClientAceRalneFenAliasMan.NodeName']/node()" />
        [System.ComponentModel.Description("Name or IP address of the node where the OPC Server is running"),
        System.ComponentModel.Category("OPC Server Settings"),
        System.ComponentModel.Browsable(true), ]
        public string NodeName
        {
            // Joined into the server URL in EndInit, so like ProgID it only has an effect before
            // EndInit runs.
            get { return m_NodeName; }
            set { m_NodeName = value; }
        }

        /// <summary>
        /// Stays null unless EndInit runs with a parent and outside design mode; the HandleCreated
        /// handler and Dispose check both null and IsConnected before they use it.
        /// </summary>
        DaServerMgt m_ServerMgt = null;
        /// <summary>
        /// The server's handle for the subscription, used by SubscriptionModify and
        /// SubscriptionCancel; it stays 0 if Subscribe never returns.
        /// </summary>
        int m_ServerSubscription = 0;

        string m_NodeName = "localhost";
        /// <summary>
        /// The default equals ProgID_const, so an unchanged control connects with the CLSID form of
        /// the ProgID.
        /// </summary>
        string m_ProgID = "FenvoVo.RalneFen.V4";
        CallbackDelegate m_CallbackDelegate = null;
        /// <summary>
        /// Holds the IAsyncResult of each queued BeginInvoke, oldest first; both the producer and
        /// CallbackMethod lock its SyncRoot.
        /// </summary>
        System.Collections.ArrayList m_AsyncCallbacks = new System.Collections.ArrayList(5);
        private System.ComponentModel.Container components = null;
        /// <summary>
        /// The signature matches the DataChanged handler, so the event arguments can be passed
        /// through BeginInvoke unchanged.
        /// </summary>
        private delegate void CallbackDelegate(int clientSubscription, bool allQualitiesGood, bool noErrors,
            ItemValueCallback[] itemValues);

        #endregion member definitions
        //---------------------------------------------------------
        //	constructor / destructor
        //---------------------------------------------------------
        #region constructor / destructor

        /// <summary>
        /// Constructor
        /// </summary>
        public ClientAceRalneFenServerState()
        {
            // This call is required by the Windows.Forms Designer.
            InitializeComponent();
            
            // One delegate instance is created here and reused for every BeginInvoke call.
            m_CallbackDelegate = new CallbackDelegate(CallbackMethod);

            // Activation waits for the window handle because Control.BeginInvoke needs one; an
            // inactive subscription sends no updates before that.
            this.HandleCreated += new System.EventHandler(ClientAceRalneFenServerState_HandleCreated);
        }

        /// <summary> 
        /// Cleans up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                // If EndInit never connected, this check skips teardown and only the designer
                // components are disposed.
                if (m_ServerMgt != null && m_ServerMgt.IsConnected)
                {
                    try
                    {
                        // The subscription is cancelled before the disconnect, while the
                        // connection that owns it still exists.
                        m_ServerMgt.SubscriptionCancel(m_ServerSubscription);
                        m_ServerMgt.Disconnect();
                    }
                    catch (System.Exception e)
                    {
                        // A teardown failure is written to the project name box, and disposal of
                        // components and of the base control still continues.
                        textBoxProjectName.Text = e.Message;
                    }
                }
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }
        #endregion constructor / destructor
        //---------------------------------------------------------
        //	Component Designer Generated
        //---------------------------------------------------------
        #region Component Designer generated code
		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.groupBoxServerState = new System.Windows.Forms.GroupBox();
			this.label1 = new System.Windows.Forms.Label();
			this.textBoxClientCount = new System.Windows.Forms.TextBox();
			this.textBoxTotalTagCount = new System.Windows.Forms.TextBox();
			this.labelTotalTagCount = new System.Windows.Forms.Label();
			this.textBoxActiveTagCount = new System.Windows.Forms.TextBox();
			this.labelActiveTagCount = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.textBoxProjectName = new System.Windows.Forms.TextBox();
			this.textBoxDate = new System.Windows.Forms.TextBox();
			this.labelDate = new System.Windows.Forms.Label();
			this.textBoxTime = new System.Windows.Forms.TextBox();
			this.labelTime = new System.Windows.Forms.Label();
			this.groupBoxServerState.SuspendLayout();
			this.SuspendLayout();
			// 
			// groupBoxServerState
			// 
			this.groupBoxServerState.Controls.Add(this.textBoxTime);
			this.groupBoxServerState.Controls.Add(this.labelTime);
			this.groupBoxServerState.Controls.Add(this.textBoxDate);
			this.groupBoxServerState.Controls.Add(this.labelDate);
			this.groupBoxServerState.Controls.Add(this.textBoxProjectName);
			this.groupBoxServerState.Controls.Add(this.label4);
			this.groupBoxServerState.Controls.Add(this.textBoxActiveTagCount);
			this.groupBoxServerState.Controls.Add(this.labelActiveTagCount);
			this.groupBoxServerState.Controls.Add(this.textBoxTotalTagCount);
			this.groupBoxServerState.Controls.Add(this.labelTotalTagCount);
			this.groupBoxServerState.Controls.Add(this.textBoxClientCount);
			this.groupBoxServerState.Controls.Add(this.label1);
			this.groupBoxServerState.Location = new System.Drawing.Point(0, 0);
			this.groupBoxServerState.Name = "groupBoxServerState";
			this.groupBoxServerState.Size = new System.Drawing.Size(392, 168);
			this.groupBoxServerState.TabIndex = 0;
			this.groupBoxServerState.TabStop = false;
			this.groupBoxServerState.Text = "Server State";
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(8, 28);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(100, 16);
			this.label1.TabIndex = 0;
			this.label1.Text = "Client Count:";
			// 
			// textBoxClientCount
			// 
			this.textBoxClientCount.Location = new System.Drawing.Point(116, 24);
			this.textBoxClientCount.Name = "textBoxClientCount";
			this.textBoxClientCount.ReadOnly = true;
			this.textBoxClientCount.TabIndex = 1;
			this.textBoxClientCount.Text = "";
			// 
			// textBoxTotalTagCount
			// 
			this.textBoxTotalTagCount.Location = new System.Drawing.Point(116, 52);
			this.textBoxTotalTagCount.Name = "textBoxTotalTagCount";
			this.textBoxTotalTagCount.ReadOnly = true;
			this.textBoxTotalTagCount.TabIndex = 3;
			this.textBoxTotalTagCount.Text = "";
			// 
			// labelTotalTagCount
			// 
			this.labelTotalTagCount.Location = new System.Drawing.Point(8, 56);
			this.labelTotalTagCount.Name = "labelTotalTagCount";
			this.labelTotalTagCount.Size = new System.Drawing.Size(100, 16);
			this.labelTotalTagCount.TabIndex = 2;
			this.labelTotalTagCount.Text = "Total Tag Count:";
			// 
			// textBoxActiveTagCount
			// 
			this.textBoxActiveTagCount.Location = new System.Drawing.Point(116, 76);
			this.textBoxActiveTagCount.Name = "textBoxActiveTagCount";
			this.textBoxActiveTagCount.ReadOnly = true;
			this.textBoxActiveTagCount.TabIndex = 5;
			this.textBoxActiveTagCount.Text = "";
			// 
			// labelActiveTagCount
			// 
			this.labelActiveTagCount.Location = new System.Drawing.Point(8, 80);
			this.labelActiveTagCount.Name = "labelActiveTagCount";
			this.labelActiveTagCount.Size = new System.Drawing.Size(100, 16);
			this.labelActiveTagCount.TabIndex = 4;
			this.labelActiveTagCount.Text = "Active Tag Count:";
			// 
			// label4
			// 
			this.label4.Location = new System.Drawing.Point(8, 116);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(100, 16);
			this.label4.TabIndex = 6;
			this.label4.Text = "Project Name:";
			// 
			// textBoxProjectName
			// 
			this.textBoxProjectName.Location = new System.Drawing.Point(8, 136);
			this.textBoxProjectName.Name = "textBoxProjectName";
			this.textBoxProjectName.ReadOnly = true;
			this.textBoxProjectName.Size = new System.Drawing.Size(372, 20);
			this.textBoxProjectName.TabIndex = 7;
			this.textBoxProjectName.Text = "";
			// 
			// textBoxDate
			// 
			this.textBoxDate.Location = new System.Drawing.Point(280, 24);
			this.textBoxDate.Name = "textBoxDate";
			this.textBoxDate.ReadOnly = true;
			this.textBoxDate.TabIndex = 9;
			this.textBoxDate.Text = "";
			// 
			// labelDate
			// 
			this.labelDate.Location = new System.Drawing.Point(232, 28);
			this.labelDate.Name = "labelDate";
			this.labelDate.Size = new System.Drawing.Size(40, 16);
			this.labelDate.TabIndex = 8;
			this.labelDate.Text = "Date:";
			// 
			// textBoxTime
			// 
			this.textBoxTime.Location = new System.Drawing.Point(280, 52);
			this.textBoxTime.Name = "textBoxTime";
			this.textBoxTime.ReadOnly = true;
			this.textBoxTime.TabIndex = 11;
			this.textBoxTime.Text = "";
			// 
			// labelTime
			// 
			this.labelTime.Location = new System.Drawing.Point(232, 56);
			this.labelTime.Name = "labelTime";
			this.labelTime.Size = new System.Drawing.Size(40, 16);
			this.labelTime.TabIndex = 10;
			this.labelTime.Text = "Time:";
			// 
			// ServerStateControl
			// 
			this.Controls.Add(this.groupBoxServerState);
			this.Name = "ServerStateControl";
			this.Size = new System.Drawing.Size(396, 172);
			this.groupBoxServerState.ResumeLayout(false);
			this.ResumeLayout(false);

		}
        #endregion Component Designer Generated
        //---------------------------------------------------------
        //	private methods
        //---------------------------------------------------------
        #region private methods

        private void m_ServerMgt_DataChanged(int clientSubscription, bool allQualitiesGood, bool noErrors,
              ItemValueCallback[] itemValues)
        {
            // process on the GUI thread
            try
            {
                // invoke the delegate on the GUI thread.
                lock (m_AsyncCallbacks.SyncRoot)
                {
                    // BeginInvoke returns at once, and its result is queued so that a later
                    // callback can retire it; if BeginInvoke throws, the empty catch drops that
                    // update without any message.
                    m_AsyncCallbacks.Add(this.BeginInvoke(m_CallbackDelegate,
                        new object[] { clientSubscription, allQualitiesGood, noErrors, itemValues }));
                }
            }
            catch (System.Exception)
            {
            }
        }

        /// <summary>
        /// Runs on the control's thread: first it retires the oldest queued result, then it copies
        /// each delivered value into its text box.
        /// </summary>
        private void CallbackMethod(int clientSubscription, bool allQualitiesGood, bool noErrors,
            ItemValueCallback[] itemValues)
        {
            // This is the same lock the producer holds while queuing. Each callback removes only
            // the oldest pending result (usually this very callback, ended only once completed:
            // EndInvoke on a running call blocks), so the queue shrinks by one per delivered update.
            lock (m_AsyncCallbacks.SyncRoot)
            {
                if (m_AsyncCallbacks.Count > 0)
                {
                    System.IAsyncResult aresult = m_AsyncCallbacks[0] as System.IAsyncResult;
                    if (aresult.IsCompleted)
                        EndInvoke(aresult);
                    m_AsyncCallbacks.Remove(aresult);
                    aresult = null;
                }
            }

            // Each ClientHandle is the TextBox given in EndInit, so no lookup table is needed; a
            // handle that is not a TextBox is skipped.
            foreach (ItemValueCallback result in itemValues)
            {
                System.Windows.Forms.TextBox textControl = result.ClientHandle as System.Windows.Forms.TextBox;

                if (textControl != null)
                {
                    // Convert.ToString turns a null value into an empty string, so a missing value
                    // clears the box.
                    textControl.Text = System.Convert.ToString(result.Value);
                }

            }
        }
        #endregion private methods
        //---------------------------------------------------------
        //	ISupportInitialize interface
        //---------------------------------------------------------
        #region ISupportInitialize interface

        /// <summary>
        ///   <para>
        /// Instructs the designer host to stop execution of the code. </para>
        /// </summary>
        public void BeginInit()
        {
        }

        /// <summary>
        ///   <para>
        /// Instructs the designer host to resume execution of the code. </para>
        /// </summary>
        public void EndInit()
        {
            // Without a parent, or in the designer, no connection is made, and the HandleCreated
            // handler and Dispose then have nothing to act on.
            if (Parent != null && !DesignMode)
            {
                // setup the OPC connection.                
                m_ServerMgt = new DaServerMgt();

                // need to specify server connection, when accessing a remote node.
                bool fromCache = false;

                try
                {
                    string progId = ProgID;

                    // convert casual form of the PROGID to the official CLSID version
                    // because the casual progId version can't be used for DCOM connections
                    if (progId == ProgID_const)
                    {
                        progId = ProgID_CLSID;
                    }

                    // construct URL of the server on the configured node.
                    string URL = System.String.Concat(Praefix, m_NodeName, "/", progId);

                    // initialize the input parameters for the connection
                    ConnectInfo connect = new ConnectInfo("en-US", true, true, 0);

                    // connect to the RalneFen.
                    m_ServerMgt.Connect(URL, 0, ref connect, out fromCache);

                    // setup the items to read and provide a textBox as clientHandle 
                    ItemIdentifier[] items = new ItemIdentifier[6];

                    // Each of the six items is requested as a string and carries its display box
                    // as the client handle, which CallbackMethod later uses as its target.
                    items[0] = new ItemIdentifier();
                    items[0].ItemName = ClientCount;
                    items[0].ClientHandle = textBoxClientCount;
                    items[0].DataType = typeof(string);
                    items[1] = new ItemIdentifier();
                    items[1].ItemName = TotalTagCount;
                    items[1].ClientHandle = textBoxTotalTagCount;
                    items[1].DataType = typeof(string);
                    items[2] = new ItemIdentifier();
                    items[2].ItemName = ActiveTagCount;
                    items[2].ClientHandle = textBoxActiveTagCount;
                    items[2].DataType = typeof(string);
                    items[3] = new ItemIdentifier();
                    items[3].ItemName = ProjectName;
                    items[3].ClientHandle = textBoxProjectName;
                    items[3].DataType = typeof(string);
                    items[4] = new ItemIdentifier();
                    items[4].ItemName = Date;
                    items[4].ClientHandle = textBoxDate;
                    items[4].DataType = typeof(string);
                    items[5] = new ItemIdentifier();
                    items[5].ItemName = Time;
                    items[5].ClientHandle = textBoxTime;
                    items[5].DataType = typeof(string);

                    // Subscribe fills this in, but the value is not used afterwards.
                    int revisedUpdateRate;
                    int serverSubscription = 0;

                    // register the event handler
                    m_ServerMgt.DataChanged += new DaServerMgt.DataChangedEventHandler(m_ServerMgt_DataChanged);

                    // start the subscription
                    m_ServerMgt.Subscribe(
                        0,      // Client -> Server
                        false,  // subscribe in inactive mode
                        UpdateRate, // update the data every 250 ms
                        out revisedUpdateRate, // accept the update rate
                        0.0f,   // notify all updates
                        ref items, // items to read
                        out serverSubscription); // the handle of this subscription

                    // Stored only after Subscribe returns; if an earlier step throws, the field
                    // keeps 0.
                    m_ServerSubscription = serverSubscription;
                }
                catch (System.Exception e)
                {
                    // Any failure in the connect or subscribe steps replaces the project name text
                    // with the exception message.
                    textBoxProjectName.Text = e.Message;
                }
            }
        }
        #endregion ISupportInitialize interface

        /// <summary>
        /// If the handle exists before EndInit connects, m_ServerMgt is still null here, and the
        /// subscription stays inactive.
        /// </summary>
        private void ClientAceRalneFenServerState_HandleCreated(object sender, System.EventArgs e)
        {
            try
            {
                if (m_ServerMgt != null && m_ServerMgt.IsConnected)
                {
                    // Passing true activates the subscription, so the server starts sending
                    // DataChanged updates from this point.
                    m_ServerMgt.SubscriptionModify(m_ServerSubscription,
                        true); // make this subscription active
                }
            }
            catch (System.Exception excep)
            {
                // A failed activation is reported in the project name box, the same place as
                // connect and teardown errors.
                textBoxProjectName.Text = excep.Message;
            }
        }
    }
}
