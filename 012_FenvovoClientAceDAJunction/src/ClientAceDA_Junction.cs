/*
 * Binds properties of controls on a Form or UserControl to items on OPC data access servers, as
 * described by a configuration string. EndInit names the parent's controls by slash-joined paths
 * and reads the configuration into connections. It resolves each connection's control and property
 * by reflection, connects once per distinct server URL, hooks trigger events for write
 * connections, and subscribes read connections in batches grouped by server and update rate. Data
 * changes are marshalled through the parent's BeginInvoke into CallbackMethod, which sets the
 * property, recolours the control and updates its tooltip. Trigger events read the property back
 * and write it to the server item. DisconnectAllServers, run when the parent closes or is
 * disposed, clears the lookup tables so that EndInit can run again.
 */
namespace Fenvovo.ClientAce.DA_Junction
{
  using System;
  using System.Collections;
  using System.ComponentModel;
  using System.Drawing;
  using System.Drawing.Design;
  using System.Drawing.Drawing2D;
  using System.Windows.Forms;
  using Fenvovo.ClientAce.OpcDaClientInternal;

  /// <summary>
  /// Implements a generic OPC data access client connector and provides the necessary
  /// structures for binding data access client control properties to OPC server items. 
  /// </summary>
  /// <remarks>
  /// Use DAConnector to create instances of OPC data access client connectors.
  /// The major tasks performed by an DAConnector instance are:
  /// 1. Creating and managing a dynamic OPC server group. All of the items added to the connector
  /// are automatically added to the OPC server group.
  /// 2. Creating, associating and subscribing to OPC server items.
  /// 3. Automatically binding OPC item object properties to data access client controls
  /// (such as Labels, TextBoxes, etc.).
  /// 
  /// </remarks>
  [ToolboxBitmap(typeof(ClientAceDA_Junction), "Resources.ConnectorToolBox.bmp")]
  [DesignerAttribute(typeof(DAConnectorDesigner), typeof(System.ComponentModel.Design.IDesigner))]
  [CategoryAttribute("ClientAceDA_Junction")]
  public class ClientAceDA_Junction : Component, ISupportInitialize
  {
    private const string m_NoValidConfiguration = "No valid configuration found";
    /// <summary>
    /// Returned by the ClientAceConfiguration getter, so the property grid shows this hint in the
    /// cell whose editor opens the dialog.
    /// </summary>
    private const string m_ConfigurationHint = "Click here to open configuration";
    /// <summary>
    /// Must be a Form or UserControl for ParentControls to resolve. server_DataChanged casts it to
    /// Control to reach BeginInvoke.
    /// </summary>
    private object m_Parent = null;
    [Browsable(false)]
    public object Parent
    {
      get { return m_Parent; }
      set { m_Parent = value; }
    }
    private Control.ControlCollection m_ParentControls = null;
    [Browsable(false)]
    private Control.ControlCollection ParentControls
    {
      get
      {
        // Resolved once and cached. If Parent is later changed to another object, the cached
        // collection is still returned. For any other parent type the result stays null, and the
        // foreach in EndInit then throws into its catch.
        if (m_ParentControls == null && m_Parent != null)
        {
          // A Form or a UserControl, including any subclass of either, is recognised.
          if (m_Parent is Form)
          {
            m_ParentControls = ((Form)m_Parent).Controls;
          }
          else if (m_Parent is UserControl)
          {
            m_ParentControls = ((UserControl)m_Parent).Controls;
          }
        }
        return m_ParentControls;
      }
    }
    /// <summary>
    /// Serialized configuration text. Deserialize hands it to ConnectionSerializer.
    /// </summary>
    private string m_Config = null;
    [Browsable(false)]
    public string Config
    {
      get { return m_Config; }
      set { m_Config = value; }
    }

    private string[] m_AutoAddedServers = new string[0];
    [Browsable(false)]
    public string[] AutoAddedServers
    {
      get { return m_AutoAddedServers; }
      set { m_AutoAddedServers = value; }
    }

    /// <summary>
    /// Triggers whose control event already has a handler attached. It is checked so that a
    /// control/event pair named by several connections gets only one handler.
    /// </summary>
    private ArrayList m_Triggers = new ArrayList();
    private int m_DefaultUpdateRate = 1000;
    /// <summary>
    /// Opens the configuration dialog.
    /// </summary>
    [CategoryAttribute("Configurations")]
    [DescriptionAttribute("Opens the configuration dialog.")]
    [EditorAttribute(typeof(ConfigurationEditor), typeof(UITypeEditor))]
    public object ClientAceConfiguration
    {
      // The getter yields the hint text and the setter discards what the editor assigns, so this
      // property stores nothing itself.
      get { return m_ConfigurationHint; }
      set { }
    }

    /// <summary>
    /// The default update rate [ms].
    /// </summary>
    [CategoryAttribute("Configurations")]
    [BrowsableAttribute(true)]
    [DescriptionAttribute("The default update rate [ms].")]
    public int DefaultUpdateRate
    {
      get { return m_DefaultUpdateRate; }
      set { m_DefaultUpdateRate = value; }
    }

    /// <summary>
    /// Set once setup completes. While true, EndInit does nothing. DisconnectAllServers resets it.
    /// </summary>
    private bool m_Connected = false;
    /// <summary>
    /// Server URL string to DaServerMgt. It holds only servers whose initial Connect did not throw
    /// an OPCException.
    /// </summary>
    private Hashtable m_Servers = new Hashtable();
    /// <summary>
    /// This table and the next are keyed by the same client subscription id (m_SubscriptionCount at
    /// subscribe time), mapping to the server and to the server's handle.
    /// </summary>
    private Hashtable m_SubscriptionsServer = new Hashtable();
    private Hashtable m_SubscriptionsClient = new Hashtable();
    /// <summary>
    /// Slash path without the trailing slash, e.g. "panel1/textBox1", mapped to the control.
    /// Connection and trigger names are looked up here.
    /// </summary>
    private Hashtable m_ControlNames = new Hashtable();
    /// <summary>
    /// Each registered control's back colour at setup, restored once an error state clears.
    /// </summary>
    private Hashtable m_ControlColors = new Hashtable();
    /// <summary>
    /// One ToolTipWrapper per control. Every read connection on that control has its own slot in
    /// it.
    /// </summary>
    private Hashtable m_ToolTips = new Hashtable();
    /// <summary>
    /// Focused controls that have already taken one update; see CallbackMethod.
    /// </summary>
    private ArrayList m_InitialWrite = new ArrayList();
    private int m_SubscriptionCount = 0;
    private Connections m_Connections = new Connections();
    private ConnectionSerializer m_Serializer = new ConnectionSerializer();
    private ConnectionValidator m_Validator = new ConnectionValidator();
    private EventHandler triggerValueChanged = null;
    private KeyEventHandler triggerKeyHandler = null;
    private MouseEventHandler triggerMouseHandler = null;
    private ArrayList m_DisabledOnFocus = new ArrayList();


    public ClientAceDA_Junction()
    {
      m_DisabledOnFocus.Add(typeof(TextBox));
      m_DisabledOnFocus.Add(typeof(DateTimePicker));
      m_DisabledOnFocus.Add(typeof(ComboBox));
      m_DisabledOnFocus.Add(typeof(TrackBar));
      m_DisabledOnFocus.Add(typeof(ProgressBar));
      m_DisabledOnFocus.Add(typeof(RichTextBox));

      // The handlers are created once, so the same delegate instances are attached to every
      // trigger event.
      triggerValueChanged = new EventHandler(this.OnTriggerEvent);
      triggerKeyHandler = new KeyEventHandler(this.OnKeyEvent);
      triggerMouseHandler = new MouseEventHandler(this.OnMouseEvent);

      // Reused by every BeginInvoke in server_DataChanged.
      m_CallbackDelegate = new CallbackDelegate(this.CallbackMethod);
    }



    /// <summary>
    /// Disconnects before base disposal. base.Dispose runs only if DisconnectAllServers returns,
    /// and any exception is swallowed.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
      try
      {
        DisconnectAllServers();
        base.Dispose(disposing);
      }
      catch (Exception /*ex*/)
      {
      }
    }



    /// <summary>
    /// Nothing is prepared here; all setup happens in EndInit once designer-set properties such as
    /// Parent and Config are assigned.
    /// </summary>
    public void BeginInit()
    {
    }


    /// <summary>
    /// Prepares the ClientAceDA_Junction component and initializes the connections.
    /// </summary>
    public void EndInit()
    {
      try
      {
        // In the designer no connections are made, so designing a form never contacts a server.
        if (!DesignMode)
        {
          if (m_Connected || m_Parent == null)
            return;

          // A Form disconnects on Closed and a UserControl on Disposed; both route to
          // DisconnectAllServers.
          if (m_Parent is Form)
          {
            ((Form)Parent).Closed += new EventHandler(DAConnector_Disposed);
          }
          else if (m_Parent is UserControl)
          {
            ((UserControl)Parent).Disposed += new EventHandler(DAConnector_Disposed);
          }

          // Top-level controls are registered even with an empty Name, unlike GetSubControls.
          // GetUniqueControlName ends the path with "/", which Substring strips: "textBox1/"
          // becomes "textBox1". Hashtable.Add throws on a duplicate key, and the catch below then
          // ends setup silently.
          foreach (Control c in ParentControls)
          {
            string name = null;
            GetUniqueControlName(out name, c);
            m_ControlNames.Add(name.Substring(0, name.Length - 1), c);
            m_ControlColors.Add(c, c.BackColor);
            GetSubControls(c);
          }

          // With no usable configuration nothing is connected and m_Connected stays false.
          if (!Deserialize())
            return;

          // The order matters. Servers must be in m_Servers before InitReadConnections looks them
          // up, and write triggers rely on the controls Deserialize resolved.
          InitServers();
          InitWriteConnections();
          InitReadConnections();
          m_Connected = true;
        }
      }
      catch (Exception /*ex*/)
      {
      }
    }



    /// <summary>
    /// Reads and interprets the configuration.
    /// </summary>
    private bool Deserialize()
    {
      try
      {
        // An empty result returns false without a message. Parse failures land in the catch and
        // show one.
        m_Connections = m_Serializer.Deserialize(Config);
        if (m_Connections.Count == 0)
          return false;

        // Removals are collected first because removing from m_Connections while enumerating it
        // would break the foreach.
        ArrayList toDelete = new ArrayList();
        foreach (Connection con in m_Connections)
        {
          if (!con.IsActive || !m_Validator.ValidateDeserializedConnection(con))
            toDelete.Add(con);
        }
        foreach (Connection todel in toDelete)
        {
          m_Connections.Remove(todel);
        }

        //fill references
        foreach (Connection con in m_Connections)
        {
          //find the control of the connection
          con.Control = (Control)m_ControlNames[con.ControlName];

          // PropertyName is a slash path walked type by type. For "Font/Size" it gets Font on the
          // control type, then Size on the Font type, and keeps only the final PropertyInfo. An
          // unknown segment leaves pi null, so the next line throws.
          string[] parts = con.PropertyName.Split('/');
          Type t = con.Control.GetType();

          //find the (sub)property of the connection control
          System.Reflection.PropertyInfo pi = null;
          for (int i = 0; i < parts.Length; i++)
          {
            pi = t.GetProperty(parts[i]);
            t = pi.PropertyType;
          }
          con.PropertyInfo = pi;

          foreach (Trigger tr in con.Triggers)
          {
            // The trigger's control and event are resolved by name. A missing control throws, and
            // an unknown event leaves EventInfo null.
            tr.Control = (Control)m_ControlNames[tr.ControlName];
            tr.EventInfo = tr.Control.GetType().GetEvent(tr.Event);
          }
        }
      }
      catch (Exception /*ex*/)
      {
        // Any failure in parsing or resolving shows this message and aborts setup. Connections
        // already resolved keep their references.
        System.Windows.Forms.MessageBox.Show(m_NoValidConfiguration);
        return false;
      }
      return true;
    }



    /// <summary>
    /// Initializes the OPC server connections.
    /// </summary>
    private void InitServers()
    {
      // Tracks every URL already tried, so a URL is connected at most once and a failed URL is not
      // tried again for later connections.
      ArrayList added = new ArrayList();
      bool bAdded;
      foreach (Connection con in m_Connections)
      {
        bAdded = true;
        if (!added.Contains(con.Server))
        {
          DaServerMgt server = new DaServerMgt();
          ConnectInfo connectInfo = new ConnectInfo();
          connectInfo.RetryAfterConnectionError = true;
          connectInfo.RetryInitialConnection = true;
          connectInfo.LocalID = "";
          bool bBlobUpdate = false;

          try
          {
            // Only OPCException is handled here. Other exception types leave this method and end
            // EndInit through its catch.
            server.Connect(con.Server, OpcDaClientInternal.ConnectFlags.CONNECT_FULLBLOBS, ref connectInfo, out bBlobUpdate);
          }
          catch (OpcDaClientInternal.OPCException /*e*/)
          {
            bAdded = false;
            System.Windows.Forms.MessageBox.Show(con.Server + " was not accepted as valid OPC server url.", "ClientAceDA_Junction", MessageBoxButtons.OK, MessageBoxIcon.Error);
          }

          // A rejected server is left out of m_Servers, so later lookups for its URL return null.
          if (bAdded)
            m_Servers.Add(con.Server, server);

          added.Add(con.Server);
        }
      }
    }



    /// <summary>
    /// Initializes the connections with access 'WRITE'.
    /// </summary>
    private void InitWriteConnections()
    {
      for (int i = 0; i < m_Connections.Count; i++)
      {
        Connection con = m_Connections[i];

        if (con.Direction == Direction.WRITE || con.Direction == Direction.READWRITE)
        {
          // The owning object is resolved once per trigger; each pass computes the same result.
          foreach (Trigger trigger in con.Triggers)
          {
            string[] parts = con.PropertyName.Split('/');
            System.Type t = con.Control.GetType();
            object o = con.Control;

            System.Reflection.PropertyInfo pi = null;
            // Walks to the object that owns the final property. For "Font/Size", j=0 reads
            // control.Font into o, and j=1 finds Size and breaks. ReflectionReadObject is then
            // that Font instance, and later writes read Size from it. The instance is captured
            // now, so a Font assigned to the control afterwards is not followed.
            for (int j = 0; j < parts.Length; j++)
            {
              pi = t.GetProperty(parts[j]);
              if (j >= parts.Length - 1)
                break;

              o = pi.GetValue(o, null);
              t = o.GetType();
            }
            con.ReflectionReadObject = o;

            //add event handler
            bool addEvent = true;
            // Skips attaching when an earlier trigger already covers the same control and event.
            foreach (Trigger test in m_Triggers)
            {
              if (test.Control == trigger.Control && test.EventInfo == trigger.EventInfo)
              {
                addEvent = false;
                break;
              }
            }
            if (addEvent && trigger.Control != null)
            {
              // Only KeyEventHandler, EventHandler and MouseEventHandler events get a handler. A
              // trigger on any other event is still recorded in m_Triggers.
              if (trigger.EventInfo.EventHandlerType == typeof(KeyEventHandler))
              {
                trigger.EventInfo.AddEventHandler(trigger.Control, this.triggerKeyHandler);
              }
              else if (trigger.EventInfo.EventHandlerType == typeof(EventHandler))
              {
                trigger.EventInfo.AddEventHandler(trigger.Control, this.triggerValueChanged);
              }
              else if (trigger.EventInfo.EventHandlerType == typeof(MouseEventHandler))
              {
                trigger.EventInfo.AddEventHandler(trigger.Control, this.triggerMouseHandler);
              }
              m_Triggers.Add(trigger);
            }
          }
        }
      }
    }



    /// <summary>
    /// Initializes the connections with access 'READ'.
    /// </summary>
    private void InitReadConnections()
    {
      ICollection keys = m_Servers.Keys;
      foreach (String key in keys)
      {
        DaServerMgt server = m_Servers[key] as DaServerMgt;
        if (server != null)
        {
          Connections connections = new Connections();

          foreach (Connection con in m_Connections)
          {
            // Takes this server's READ connections plus READWRITE connections of every server. The
            // Server check below processes only this server's items, while the others still take
            // part in the batch-end test.
            if ((con.Server == key && con.Direction == Direction.READ) || (con.Direction == Direction.READWRITE))
              connections.Add(con);
          }

          //sort connection based on the updateRate
          connections.Sort(new UpdateRateComparer());

          // Items collected for the current batch; flushed into one subscription when the batch
          // ends.
          ArrayList addedItems = new ArrayList();
          for (int i = 0; i < connections.Count; i++)
          {
            bool bSubscribe = false;
            Connection actConnection = connections[i];

            if (actConnection.Server == key)
            {
              // Travels with the item as its client handle and comes back in each data change,
              // telling CallbackMethod which control, property, writer object and tooltip slot to
              // update.
              ClientHandle clientHandle = new ClientHandle();
              clientHandle.Control = actConnection.Control;
              clientHandle.PropertyData = actConnection.Property;
              clientHandle.DisabledOnFocus = actConnection.DisableDataChangeOnFocus;

              // The same path walk as in InitWriteConnections. Writer becomes the object that owns
              // the final property, e.g. control.Font for "Font/Size".
              string[] parts = actConnection.PropertyName.Split('/');
              System.Type t = clientHandle.Control.GetType();
              object o = clientHandle.Control;

              System.Reflection.PropertyInfo pi = null;
              for (int j = 0; j < parts.Length; j++)
              {
                pi = t.GetProperty(parts[j]);
                if (j >= parts.Length - 1)
                  break;

                o = pi.GetValue(o, null);
                t = o.GetType();
              }
              clientHandle.Writer = o;

              // Throwing leaves InitReadConnections and ends EndInit through its catch. Remaining
              // subscriptions are not made and m_Connected stays false.
              if (clientHandle.Control == null || clientHandle.Writer == null)
                throw new ApplicationException();

              ToolTipWrapper tipWrapper = (ToolTipWrapper)m_ToolTips[clientHandle.Control];

              // The first read connection on a control creates its ToolTip. Each connection's slot
              // index is toolTipCount - 1 taken right after AddToolTipSource, e.g. 0 for the first
              // connection on a control and 1 for the second.
              if (tipWrapper == null)
              {
                ToolTip newTip = new ToolTip();
                // The delays are in milliseconds: the tip stays for 8 s and appears or reappears
                // after 10 ms.
                newTip.AutoPopDelay = 8000;
                newTip.InitialDelay = 10;
                newTip.ReshowDelay = 10;
                newTip.ShowAlways = true;
                newTip.SetToolTip(clientHandle.Control, "no datachange received");
                tipWrapper = new ToolTipWrapper();
                tipWrapper.toolTip = newTip;
                tipWrapper.AddToolTipSource(clientHandle.PropertyData.PropertyName, "no datachange received");
                clientHandle.toolTipIndex = tipWrapper.toolTipCount - 1;
                m_ToolTips.Add(clientHandle.Control, tipWrapper);
              }
              else
              {
                tipWrapper.AddToolTipSource(clientHandle.PropertyData.PropertyName, "no datachange received");
                clientHandle.toolTipIndex = tipWrapper.toolTipCount - 1;
              }

              ItemIdentifier theItem = new ItemIdentifier(actConnection.ItemName, actConnection.ItemPath);
              // For string properties no DataType is requested, so values arrive in the server's
              // own type and CallbackMethod converts them to text. Other properties request their
              // own type.
              if (actConnection.PropertyInfo.PropertyType != typeof(string))
                theItem.DataType = actConnection.PropertyInfo.PropertyType;
              theItem.ClientHandle = clientHandle;
              addedItems.Add(theItem);

              // The batch ends at the last connection or when the next one differs in rate or
              // server. Testing i == Count-1 first keeps i+1 in range. With rates 500, 500 and
              // 1000 on one server, this makes two subscriptions: two items at 500 ms and one at
              // 1000 ms. This grouping relies on the sort putting equal rates next to each other.
              if (i == connections.Count - 1 || (connections[i].UpdateRate != connections[i + 1].UpdateRate || connections[i].Server != connections[i + 1].Server))
                bSubscribe = true;
            }

            if (bSubscribe)
            {
              ItemIdentifier[] result = (ItemIdentifier[])addedItems.ToArray(typeof(ItemIdentifier));
              if (result.Length > 0)
              {
                int serverHandle = 0;
                // Every data change of this server is routed to server_DataChanged.
                server.DataChanged += new DaServerMgt.DataChangedEventHandler(server_DataChanged);
                int revisedUpdateRate;
                // The counter serves as the client subscription id, which server_DataChanged
                // receives back as clientSubscription. The revised rate returned by the server is
                // not used.
                server.Subscribe(
                  m_SubscriptionCount,
                  true,
                  actConnection.UpdateRate,
                  out revisedUpdateRate,
                  0,
                  ref result,
                  out serverHandle);

                m_SubscriptionsServer.Add(m_SubscriptionCount, server);
                m_SubscriptionsClient.Add(m_SubscriptionCount, serverHandle);
                m_SubscriptionCount++;
              }
              // Cleared after every flush, so the next batch starts empty.
              addedItems.Clear();
            }
          }
        }
      }
    }

    /// <summary>
    /// Disconnects all OPC servers and releases all OPC groups.
    /// </summary>
    public void DisconnectAllServers()
    {
      try
      {
        // The inner catch swallows disconnect errors, so the finally block clears the tables in
        // every case.
        try
        {
          foreach (DaServerMgt server in m_Servers.Values)
          {
            if (server.IsConnected)
              server.Disconnect();
          }
        }
        catch (Exception /*ex*/)
        {
        }
      }
      finally
      {
        // m_Connections, m_Triggers, m_ToolTips and m_InitialWrite are left as they are, and
        // attached trigger handlers stay attached.
        if (m_Servers != null)
          m_Servers.Clear();

        if (m_ControlNames != null)
          m_ControlNames.Clear();

        if (m_SubscriptionsServer != null)
          m_SubscriptionsServer.Clear();

        if (m_SubscriptionsClient != null)
          m_SubscriptionsClient.Clear();

        if (m_ControlColors != null)
          m_ControlColors.Clear();

        // Lets a later EndInit build the connections again.
        m_Connected = false;
      }
    }



    #region handle disconnect of server

    /// <summary>
    /// Handles the closing of the Windows.Form.
    /// </summary>
    private void Connector_Closing(object sender, System.ComponentModel.CancelEventArgs e)
    {
      DisconnectAllServers();
    }



    /// <summary>
    /// Handles the closing of the Windows.ControlForms
    /// </summary>
    private void DAConnector_Disposed(object sender, EventArgs e)
    {
      // Attached in EndInit to Form.Closed or UserControl.Disposed.
      DisconnectAllServers();
    }

    #endregion



    /// <summary>
    /// Reconnects all OPC servers.
    /// </summary>
    public void ReconnectAllServers()
    {
      // EndInit returns at once while m_Connected is true, so DisconnectAllServers must run first
      // for this call to rebuild anything.
      EndInit();
    }



    /// <summary>
    /// Handler for EventHandler-type triggers. It sorts the sender's write connections by URL so
    /// that each server's items are adjacent, then writes each server's items in one call.
    /// </summary>
    private void OnTriggerEvent(object sender, EventArgs e)
    {
      Connections connections = GetConnectionsForTrigger((Control)sender);
      connections.Sort(new UrlComparer());

      DaServerMgt server = null;
      ItemIdentifier[] itemIDs = null;
      ItemValue[] itemValues = null;
      ArrayList tmpValues = new ArrayList();
      ArrayList tmpItemIDs = new ArrayList();

      for (int i = 0; i < connections.Count; i++)
      {
        Connection con = connections[i];

        foreach (Trigger trigger in con.Triggers)
        {
          if (trigger.Control == sender)
          {
            if (server == null)
            {
              // The server is looked up at the start of each server batch and reconnected if it is
              // not connected. A URL missing from m_Servers leaves it null, so the Write below
              // throws and the sender turns red.
              server = m_Servers[con.Server] as DaServerMgt;
              if (server != null && !server.IsConnected)
              {
                ConnectInfo connectInfo = new ConnectInfo();
                connectInfo.RetryAfterConnectionError = true;
                connectInfo.RetryInitialConnection = true;
                connectInfo.LocalID = "en";
                bool bBlobUpdate = false;

                server.Connect(con.Server, ConnectFlags.CONNECT_FULLBLOBS, ref connectInfo, out bBlobUpdate);
              }
            }

            // Reads the current value from the owning object captured in InitWriteConnections.
            object value = con.PropertyInfo.GetValue(con.ReflectionReadObject, null);

            ItemValue itemValue = new ItemValue();
            itemValue.Value = value;
            tmpValues.Add(itemValue);

            ItemIdentifier itemToWrite = new ItemIdentifier(con.ItemName, con.ItemPath);
            tmpItemIDs.Add(itemToWrite);

            // The batch ends at the last connection or when the next URL differs. For URLs sorted
            // A, A, B, i=1 writes two items to A and i=2 writes one item to B.
            if (i == connections.Count - 1 || con.Server != connections[i + 1].Server)
            {
              itemIDs = (ItemIdentifier[])tmpItemIDs.ToArray(typeof(ItemIdentifier));
              itemValues = (ItemValue[])tmpValues.ToArray(typeof(ItemValue));

              try
              {
                // Write takes the item array by ref. CheckBackColor then reads each item's
                // ResultID from it.
                server.Write(ref itemIDs, itemValues);
                CheckBackColor(itemIDs, connections);
              }
              catch (Exception)
              {
                ((Control)sender).BackColor = Color.Red;
              }

              // Resets the batch state so that the next connection starts a new server batch.
              server = null;
              tmpValues.Clear();
              tmpItemIDs.Clear();
            }
          }
        }
      }
    }

    /// <summary>
    /// Callback if a keyboard event occured.
    /// </summary>
    /// <param name="sender">Adapter.</param>
    /// <param name="args">See EventArgs.</param>
    private void OnKeyEvent(object sender, KeyEventArgs args)
    {
      Connections cons = GetConnectionsForTrigger((Control)sender);
      foreach (Connection con in cons)
      {
        foreach (Trigger trigger in con.Triggers)
        {
          if (trigger.Control == sender && trigger.Condition != null)
          {
            // "<All Keys>" matches any key. Otherwise the condition must be a Keys value equal to
            // KeyData, which includes modifiers, so Keys.S does not match Ctrl+S.
            if (trigger.Condition.ToString() == "<All Keys>" || (trigger.Condition.GetType() == typeof(Keys) && (Keys)trigger.Condition == args.KeyData))
            {
              // The first matching trigger writes every connection triggered by the sender once,
              // then stops.
              HandleWriteEvent(sender, EventArgs.Empty);
              return;
            }
          }
        }
      }
    }

    /// <summary>
    /// Callback if a mouse event occured.
    /// </summary>
    /// <param name="sender">Adapter.</param>
    /// <param name="args">See EventArgs.</param>
    private void OnMouseEvent(object sender, MouseEventArgs args)
    {
      // Mouse triggers have no condition; any hooked mouse event writes.
      HandleWriteEvent(sender, EventArgs.Empty);
    }

    /// <summary>
    /// Handles all write event triggers.
    /// </summary>
    /// <param name="sender">Adapter.</param>
    /// <param name="args">See EventArgs.</param>
    private void HandleWriteEvent(object sender, EventArgs args)
    {
      // Unlike OnTriggerEvent, every connection is written in its own Write call with a single
      // item. Connections whose server URL is not in m_Servers are skipped without any sign.
      Connections cons = GetConnectionsForTrigger((Control)sender);

      ItemIdentifier[] itemIDs = null;
      ItemValue[] itemValues = null;
      DaServerMgt server = null;
      foreach (Connection con in cons)
      {
        server = (DaServerMgt)m_Servers[con.Server];
        if (server == null)
          continue;
        if (!server.IsConnected)
        {
          ConnectInfo connectInfo = new ConnectInfo();
          connectInfo.RetryAfterConnectionError = true;
          connectInfo.RetryInitialConnection = true;
          connectInfo.LocalID = "en";
          bool bBlobUpdate = false;

          server.Connect(con.Server, ConnectFlags.CONNECT_FULLBLOBS, ref connectInfo, out bBlobUpdate);
        }

        ArrayList tmpValues = new ArrayList();
        ArrayList tmpItemIDs = new ArrayList();

        object value = con.PropertyInfo.GetValue(con.ReflectionReadObject, null);

        ItemValue itemValue = new ItemValue();
        itemValue.Value = value;
        tmpValues.Add(itemValue);

        ItemIdentifier itemToWrite = new ItemIdentifier(con.ItemName, con.ItemPath);
        tmpItemIDs.Add(itemToWrite);

        itemIDs = (ItemIdentifier[])tmpItemIDs.ToArray(typeof(ItemIdentifier));
        itemValues = (ItemValue[])tmpValues.ToArray(typeof(ItemValue));

        try
        {
          server.Write(ref itemIDs, itemValues);
          // The whole list is passed, but only connections whose item name matches the written
          // item are recoloured.
          CheckBackColor(itemIDs, cons);
        }
        catch (Exception /*ex*/)
        {
          ((Control)sender).BackColor = Color.Red;
        }
      }
    }


    #region OPC server callbacks

    /// <summary>
    /// IAsyncResults of pending BeginInvoke calls, in the order queued. It is guarded by its
    /// SyncRoot because server_DataChanged adds entries and CallbackMethod removes them.
    /// </summary>
    ArrayList m_AsyncCallbacks = new ArrayList(16);
    private delegate void CallbackDelegate(int clientSubscription, bool allQualitiesGood, bool noErrors, ItemValueCallback[] items);
    private CallbackDelegate m_CallbackDelegate = null;

    /// <summary>
    /// Handler for the server's DataChanged event. It only queues the work onto the parent's
    /// thread; all control updates happen in CallbackMethod.
    /// </summary>
    private void server_DataChanged(
      int clientSubscription,
      bool allQualitiesGood,
      bool noErrors,
      ItemValueCallback[] items)
    {
      try
      {
        // BeginInvoke needs the parent's window handle to marshal onto the UI thread. That handle
        // must be created by the UI thread, so data changes arriving before it exists are skipped.
        if (!((Control)this.m_Parent).IsHandleCreated)
          return;

        lock (m_AsyncCallbacks.SyncRoot)
        {
          // If BeginInvoke throws, the catch below swallows it and that data change is dropped.
          m_AsyncCallbacks.Add(
            ((Control)this.m_Parent).BeginInvoke(
              m_CallbackDelegate,
              new object[] { clientSubscription, allQualitiesGood, noErrors, items })
            );
        }
      }
      catch (Exception /*exc*/)
      {
      }
    }
    #endregion



    private void CallbackMethod(int clientSubscription, bool allQualitiesGood, bool noErrors, ItemValueCallback[] items)
    {
      // Removes the oldest pending invoke, usually the one running now, which is ended only once
      // it has completed (EndInvoke on a running call blocks this thread). Each callback removes
      // exactly one entry, so the queue stays balanced with the BeginInvoke calls.
      lock (m_AsyncCallbacks.SyncRoot)
      {
        if (m_AsyncCallbacks.Count > 0)
        {
          IAsyncResult result = m_AsyncCallbacks[0] as IAsyncResult;
          if (result.IsCompleted)
            ((Control)this.m_Parent).EndInvoke(result);
          m_AsyncCallbacks.Remove(result);
          result = null;
        }
      }

      // Each item carries the ClientHandle built in InitReadConnections. Its value, quality and
      // result decide the property value, the back colour and the tooltip text.
      string tip = string.Empty;
      foreach (ItemValueCallback item in items)
      {
        tip = string.Empty;
        bool bError = false;
        ClientHandle handle = (ClientHandle)item.ClientHandle;

        // The first update that arrives while the control is focused is applied and the control
        // recorded. Entries are not removed here, so afterwards the control takes no update
        // whenever it has focus.
        if (handle.DisabledOnFocus && handle.Control.Focused)
        {
          if (m_InitialWrite.Contains(handle.Control))
            continue;

          m_InitialWrite.Add(handle.Control);
        }

        if (item.ResultID.Succeeded)
        {
          try
          {
            // A null value leaves the property untouched with an empty tip, but the quality check
            // below still runs.
            if (((ItemValue)item).Value != null)
            {
              System.Reflection.PropertyInfo pi = handle.PropertyData.PropertyInfo;
              if (pi.PropertyType == typeof(string))
              {
                // Arrays become text such as "{1|2|3}" through ValueToString; other values use
                // ToString.
                if (((ItemValue)item).Value.GetType().IsArray)
                {
                  string tmp = ValueToString(((ItemValue)item).Value);
                  pi.SetValue(handle.Writer, tmp, null);
                  tip = tmp;
                }
                else
                {
                  string tmp = ((ItemValue)item).Value.ToString();
                  pi.SetValue(handle.Writer, tmp, null);
                  tip = tmp;
                }
              }
              else
              {
                // SetValue throws when the value's type does not fit the property, which the catch
                // reports in the tooltip.
                pi.SetValue(handle.Writer, ((ItemValue)item).Value, null);
                tip = ((ItemValue)item).Value.ToString();
              }
            }
          }
          catch (Exception /*e*/)
          {
            // The tip names the value and the property where both are known, with shorter forms
            // when the value or property data is missing.
            bError = true;
            if (((ItemValue)item).Value != null
              && handle.PropertyData != null
              && handle.PropertyData.PropertyInfo.Name != null)
            {
              tip = "Error setting item value " + ((ItemValue)item).Value.ToString()
                + " to property " + handle.PropertyData.PropertyInfo.Name;
            }
            else
            {
              if (handle.PropertyData != null && handle.PropertyData.PropertyInfo.Name != null)
                tip = "Error setting item value to Property " + handle.PropertyData.PropertyInfo.Name;
              else
                tip = "Error setting item value to Property";
            }
          }

          // Bad quality is reported even when the value was applied. It is appended on a new line
          // after the value, e.g. "42" followed by "Item Quality - ...".
          if (!((ItemValue)item).Quality.IsGood)
          {
            bError = true;
            if (tip.Length == 0)
              tip = "Item Quality - " + ((ItemValue)item).Quality;
            else
              tip = tip + System.Environment.NewLine + "Item Quality - " + ((ItemValue)item).Quality;
          }

          if (bError)
            handle.Control.BackColor = Color.Red;
          else
          {
            // The saved colour is restored only when the control is red, so a colour set elsewhere
            // is kept.
            if (handle.Control.BackColor == Color.Red)
              handle.Control.BackColor = (Color)m_ControlColors[handle.Control];
          }
        }
        else
        {
          // A failed item result applies no value and marks the control red.
          tip = "Item Error - " + item.ResultID.Description;
          handle.Control.BackColor = Color.Red;
        }

        // Only this connection's slot changes; the shown tooltip is rebuilt from all slots of the
        // control.
        ToolTipWrapper tipWrapper = (ToolTipWrapper)m_ToolTips[handle.Control];
        ToolTip newTip = tipWrapper.toolTip;
        tipWrapper.SetNewValue(handle.toolTipIndex, tip);
        newTip.SetToolTip(handle.Control, tipWrapper.ToolTipToString());
      }

    }

    /// <summary>
    /// Formats arrays of the listed element types as "{a|b|c}", trimming long text to 200
    /// characters plus " ....". Non-arrays use ToString. int[]{1,2,3} builds "{1|2|3|", loses the
    /// final "|" and closes as "{1|2|3}".
    /// </summary>
    private string ValueToString(object oValue)
    {
      string value;
      if (oValue.GetType().IsArray)
      {
        value = "{";

        // Dispatches on the runtime type name, so only one-dimensional arrays of these element
        // types match. Others, such as "Int32[,]", fall to default.
        switch (oValue.GetType().Name)
        {
          case "String[]":
            // A null element in a string array throws here; CallbackMethod reports that as an
            // error setting the value.
            for (int i = 0; i < ((string[])oValue).Length; i++)
              value += ((string[])oValue)[i].ToString() + "|";
            break;

          case "Boolean[]":
            for (int i = 0; i < ((bool[])oValue).Length; i++)
              value += ((bool[])oValue)[i].ToString() + "|";
            break;

          case "Single[]":
            for (int i = 0; i < ((float[])oValue).Length; i++)
              value += ((float[])oValue)[i].ToString() + "|";
            break;

          case "Double[]":
            for (int i = 0; i < ((double[])oValue).Length; i++)
              value += ((double[])oValue)[i].ToString() + "|";
            break;

          case "Decimal[]":
            for (int i = 0; i < ((decimal[])oValue).Length; i++)
              value += ((decimal[])oValue)[i].ToString() + "|";
            break;

          case "Int32[]":
            for (int i = 0; i < ((int[])oValue).Length; i++)
              value += ((int[])oValue)[i].ToString() + "|";
            break;

          case "Int16[]":
            for (int i = 0; i < ((short[])oValue).Length; i++)
              value += ((short[])oValue)[i].ToString() + "|";
            break;

          case "SByte[]":
            for (int i = 0; i < ((sbyte[])oValue).Length; i++)
              value += ((sbyte[])oValue)[i].ToString() + "|";
            break;

          case "UInt32[]":
            for (int i = 0; i < ((uint[])oValue).Length; i++)
              value += ((uint[])oValue)[i].ToString() + "|";
            break;

          case "UInt16[]":
            for (int i = 0; i < ((ushort[])oValue).Length; i++)
              value += ((ushort[])oValue)[i].ToString() + "|";
            break;

          case "Byte[]":
            for (int i = 0; i < ((byte[])oValue).Length; i++)
              value += ((byte[])oValue)[i].ToString() + "|";
            break;

          case "DateTime[]":
            for (int i = 0; i < ((DateTime[])oValue).Length; i++)
              value += ((DateTime[])oValue)[i].ToString() + "|";
            break;

          default:
            value = "unknown type ";
            break;
        }

        value = value.Remove(value.Length - 1, 1);
        // The first 200 characters, opening brace included, are kept before " ...." and the
        // closing brace are added.
        if (value.Length > 200)
        {
          value = value.Remove(200, value.Length - 200);
          value += " ....";
        }

        value += "}";
      }
      else
      {
        value = oValue.ToString();
      }
      return value;
    }

    /// <summary>
    /// Recolours after a write: red for each failed item, the saved colour for each successful one.
    /// Items match connections by ItemName alone, and only the first connection with that name is
    /// touched.
    /// </summary>
    private void CheckBackColor(ItemIdentifier[] itemIDs, Connections connections)
    {
      for (int i = 0; i < itemIDs.Length; i++)
      {
        ItemIdentifier itemID = itemIDs[i];

        if (!itemID.ResultID.Succeeded)
        {
          foreach (Connection con in connections)
          {
            if (con.ItemName == itemID.ItemName)
            {
              con.Control.BackColor = Color.Red;
              break;
            }
          }
        }
        else
        {
          foreach (Connection con in connections)
          {
            if (con.ItemName == itemID.ItemName)
            {
              // Restored whether or not the control is red, unlike CallbackMethod.
              con.Control.BackColor = (Color)m_ControlColors[con.Control];
              break;
            }
          }
        }
      }
    }

    /// <summary>
    /// Registers named descendants recursively. A control with an empty Name is skipped together
    /// with all of its children, so nothing inside it can be bound.
    /// </summary>
    private void GetSubControls(Control control)
    {
      foreach (Control c in control.Controls)
      {
        if (c.Name != string.Empty)
        {
          string n = null;
          GetUniqueControlName(out n, c);
          // Strips the trailing slash, e.g. "panel1/groupBox1/textBox1/" becomes
          // "panel1/groupBox1/textBox1". A duplicate path makes Hashtable.Add throw.
          m_ControlNames.Add(n.Substring(0, n.Length - 1), c);
          m_ControlColors.Add(c, c.BackColor);
          GetSubControls(c);
        }
      }
    }


    /// <summary>
    /// Builds the path by recursing up the parent chain and stopping below m_Parent, then appends
    /// "name/". For textBox1 inside panel1 on the form, the result is "panel1/textBox1/". If
    /// m_Parent is not an ancestor, the walk goes up to the topmost control.
    /// </summary>
    private void GetUniqueControlName(out string name, Control control)
    {
      name = string.Empty;
      if (control.Parent != null && control.Parent != this.m_Parent)
      {
        GetUniqueControlName(out name, control.Parent);
      }
      name = name + control.Name + "/";
    }

    /// <summary>
    /// Returns WRITE or READWRITE connections whose bound control is the given control, regardless
    /// of triggers.
    /// </summary>
    private Connections GetWriteConnections(Control control)
    {
      Connections cons = new Connections();
      foreach (Connection con in m_Connections)
      {
        if (control == con.Control)
        {
          if (con.Direction == Direction.WRITE || con.Direction == Direction.READWRITE)
            cons.Add(con);
        }
      }
      return cons;
    }

    /// <summary>
    /// Returns each WRITE or READWRITE connection with at least one trigger on the given control.
    /// The Contains check keeps a connection with several such triggers from appearing twice.
    /// </summary>
    private Connections GetConnectionsForTrigger(Control control)
    {
      Connections cons = new Connections();
      foreach (Connection con in m_Connections)
      {
        foreach (Trigger trigger in con.Triggers)
        {
          if (control == trigger.Control && !cons.Contains(con))
          {
            if (con.Direction == Direction.WRITE || con.Direction == Direction.READWRITE)
              cons.Add(con);
          }
        }
      }
      return cons;
    }
  }
}
