/*
 * A WinForms user control that shows one device's system settings and status in read-only text
 * boxes, filled from OPC DA items on a server subscription it is handed. The constructor builds
 * the control layout first, then stores the server manager, subscription handle and the
 * channel.device prefix. Init then subscribes the error, enabled and simulated items directly, and
 * the remaining settings go in small groups through AddItemsIfExist, which subscribes a group only
 * when a property query on it succeeds. Each item carries its own text box as ClientHandle, tying
 * every subscribed item to the box meant to show it.
 */
using System;
using System.Windows.Forms;
using Fenvovo.ClientAce.OpcDaClientInternal;

namespace Fenvovo.ClientAce.DraleLin
{
	internal class DeviceControl : System.Windows.Forms.UserControl
	{
		/// <summary>
		/// Suffixes appended to Praefix to form full item names, e.g. channel "Channel1" and device
		/// "Device1" give "Channel1.Device1._System._Error". The suffix text is what the server
		/// sees, so m_Praefix_InterRequestDelayMS asks for "_InterRequestDelay" with no "MS".
		/// </summary>
		private const string m_Praefix_Error						= "._System._Error";
		private const string m_Praefix_Enabled						= "._System._Enabled";
		private const string m_Praefix_Simulated					= "._System._Simulated";
		private const string m_Praefix_AutoCreateTagDatabase		= "._System._AutoCreateTagDatabase";
		private const string m_Praefix_RequestTimeout				= "._System._RequestTimeout";
		private const string m_Praefix_RequestAttempts				= "._System._RequestAttempts";
		private const string m_Praefix_ConnectTimeout				= "._System._ConnectTimeout";
		private const string m_Praefix_InterRequestDelayMS			= "._System._InterRequestDelay";
		private const string m_Praefix_DeviceId						= "._System._DeviceId";
		private const string m_Praefix_EncapsulationIp				= "._System._EncapsulationIp";
		private const string m_Praefix_EncapsulationPort			= "._System._EncapsulationPort";
		private const string m_Praefix_EncapsulationProtocol		= "._System._EncapsulationProtocol";
		private const string m_Praefix_AutoDemotionEnabled			= "._System._AutoDemotionEnabled";
		private const string m_Praefix_AutoDemotionCount			= "._System._AutoDemotionFailureCount";
		private const string m_Praefix_AutoDemotionIntervalMS		= "._System._AutoDemotionIntervalMS";
		private const string m_Praefix_AutoDemotionDiscardWrites	= "._System._AutoDemotionDiscardWrites";
		private const string m_Praefix_AutoDemoted					= "._System._AutoDemoted";

		/// <summary>
		/// Every text box is ReadOnly and serves as the ClientHandle of exactly one item, so
		/// renaming or removing a box means changing its ItemIdentifier too.
		/// </summary>
		private TextBox textBoxError;
		private Label labelError;
		private TextBox textBoxSimulated;
		private Label labelSimulated;
		private TextBox textBoxEnabled;
		private Label labelEnabled;
		private TextBox textBoxAutoCreateTagDatabase;
		private Label labelAutoCreateTagDatabase;
		private TextBox textBoxRequestTimeout;
		private Label labelRequestTimeout;
		private TextBox textBoxRequestAttempts;
		private Label labelRequestAttempts;
		private TextBox textBoxAutoDemotionDiscardWrites;
		private Label labelAutoDemotionDiscardWrites;
		private TextBox textBoxAutoDemotionIntervalMS;
		private Label labelAutoDemotionIntervalMS;
		private TextBox textBoxAutoDemotionCount;
		private Label labelAutoDemotionCount;
		private TextBox textBoxAutoDemotionEnabled;
		private Label labelAutoDemotionEnabled;
		private TextBox textBoxAutoDemoted;
		private Label labelAutoDemoted;
		private TextBox textBoxConnectTimeout;
		private Label labelConnectTimeout;
		private TextBox textBoxInterRequestDelayMS;
		private Label labelInterRequestDelayMS;
		private TextBox textBoxDeviceId;
		private Label labelDeviceId;
		private TextBox textBoxEncapsulationIp;
		private Label labelEncapsulationIp;
		private TextBox textBoxEncapsulationPort;
		private Label labelEncapsulationPort;
		private TextBox textBoxEncapsulationProtocol;
		private Label labelEncapsulationProtocol;

		public string DeviceName { get { return m_DeviceName; } }
		public string ChannelName { get { return m_ChannelName; } }
		public string Praefix { get { return m_Praefix; } }

		/// <summary>
		/// The server manager and subscription handle come from the caller; this control neither
		/// creates nor disposes them.
		/// </summary>
		private Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt m_DaServerMgt		= null;
		private string													m_DeviceName				= "";
		private string													m_ChannelName				= "";
		private string													m_Praefix					= "";
		private int														m_ServerSubscription		= 0;
		/// <summary>
		/// The single property ID asked for by AddItemsIfExist; only the success of that query
		/// matters, the returned properties are discarded.
		/// </summary>
		private int[]													m_PropertyIDs				= new int[]{5};

		private System.ComponentModel.IContainer components = null;
		
		public DeviceControl(Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt daServerMgt, string channelName, string deviceName, int serverSubscription)
		{
			// This call is required by the Windows.Forms Designer.
			InitializeComponent();

			// These fields must be set before Init and the groups below, because every item name
			// and subscription call reads them.
			this.m_DaServerMgt		= daServerMgt; 
			this.m_DeviceName		= deviceName;
			this.m_ChannelName		= channelName;
			this.m_ServerSubscription = serverSubscription;
			this.m_Praefix			= channelName + "." + deviceName;
			// Init has no try/catch, so a failure subscribing the three status items escapes the
			// constructor, unlike the optional groups below.
			this.Init();

			Fenvovo.ClientAce.OpcDaClientInternal.ItemIdentifier[] items;	
	
			items = new ItemIdentifier[1];
			items[0] = new ItemIdentifier();
			items[0].ItemName = this.Praefix + m_Praefix_AutoCreateTagDatabase;
			// AutoCreateTagDatabase is requested as Boolean while every later item is requested as
			// String.
			items[0].ClientHandle = this.textBoxAutoCreateTagDatabase;		
			items[0].DataType = typeof(System.Boolean);
			AddItemsIfExist(items);

			// Each group gets one return code from AddItemsIfExist, so a group is subscribed or
			// skipped as a whole; keeping items in separate groups stops one unavailable setting
			// from hiding the others.
			items = new ItemIdentifier[2];
			items[0] = new ItemIdentifier();
			items[0].ItemName = this.Praefix + m_Praefix_RequestTimeout;
			items[0].ClientHandle = this.textBoxRequestTimeout;		
			items[0].DataType = typeof(System.String);
			items[1] = new ItemIdentifier();
			items[1].ItemName = this.Praefix + m_Praefix_RequestAttempts;
			items[1].ClientHandle = this.textBoxRequestAttempts;		
			items[1].DataType = typeof(System.String);
			this.AddItemsIfExist(items);

			items = new ItemIdentifier[1];
			items[0] = new ItemIdentifier();
			items[0].ItemName = this.Praefix + m_Praefix_ConnectTimeout;
			items[0].ClientHandle = this.textBoxConnectTimeout;		
			items[0].DataType = typeof(System.String);
			this.AddItemsIfExist(items);

			items = new ItemIdentifier[1];
			items[0] = new ItemIdentifier();
			items[0].ItemName = this.Praefix + m_Praefix_InterRequestDelayMS;
			items[0].ClientHandle = this.textBoxInterRequestDelayMS;		
			items[0].DataType = typeof(System.String);
			this.AddItemsIfExist(items);

			items = new ItemIdentifier[1];
			items[0] = new ItemIdentifier();
			items[0].ItemName = this.Praefix + m_Praefix_DeviceId;
			items[0].ClientHandle = this.textBoxDeviceId;		
			items[0].DataType = typeof(System.String);
			this.AddItemsIfExist(items);

			items = new ItemIdentifier[3];
			items[0] = new ItemIdentifier();
			items[0].ItemName = this.Praefix + m_Praefix_EncapsulationIp;
			items[0].ClientHandle = this.textBoxEncapsulationIp;		
			items[0].DataType = typeof(System.String);
			items[1] = new ItemIdentifier();
			items[1].ItemName = this.Praefix + m_Praefix_EncapsulationPort;
			items[1].ClientHandle = this.textBoxEncapsulationPort;		
			items[1].DataType = typeof(System.String);
			items[2] = new ItemIdentifier();
			items[2].ItemName = this.Praefix + m_Praefix_EncapsulationProtocol;
			items[2].ClientHandle = this.textBoxEncapsulationProtocol;		
			items[2].DataType = typeof(System.String);
			this.AddItemsIfExist(items);

			// All five auto-demotion items share one check, so they appear or stay empty together.
			items = new ItemIdentifier[5];
			items[0] = new ItemIdentifier();
			items[0].ItemName = this.Praefix + m_Praefix_AutoDemotionEnabled;
			items[0].ClientHandle = this.textBoxAutoDemotionEnabled;		
			items[0].DataType = typeof(System.String);
			items[1] = new ItemIdentifier();
			items[1].ItemName = this.Praefix + m_Praefix_AutoDemotionCount;
			items[1].ClientHandle = this.textBoxAutoDemotionCount;		
			items[1].DataType = typeof(System.String);
			items[2] = new ItemIdentifier();
			items[2].ItemName = this.Praefix + m_Praefix_AutoDemotionIntervalMS;
			items[2].ClientHandle = this.textBoxAutoDemotionIntervalMS;		
			items[2].DataType = typeof(System.String);
			items[3] = new ItemIdentifier();
			items[3].ItemName = this.Praefix + m_Praefix_AutoDemotionDiscardWrites;
			items[3].ClientHandle = this.textBoxAutoDemotionDiscardWrites;		
			items[3].DataType = typeof(System.String);
			items[4] = new ItemIdentifier();
			items[4].ItemName = this.Praefix + m_Praefix_AutoDemoted;
			items[4].ClientHandle = this.textBoxAutoDemoted;		
			items[4].DataType = typeof(System.String);
			this.AddItemsIfExist(items);
		}

		protected override void Dispose( bool disposing )
		{
			// Only an explicit Dispose call frees the designer components; the finalizer path
			// passes false and leaves managed objects alone.
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Component Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.textBoxSimulated = new System.Windows.Forms.TextBox();
			this.labelSimulated = new System.Windows.Forms.Label();
			this.textBoxEnabled = new System.Windows.Forms.TextBox();
			this.labelEnabled = new System.Windows.Forms.Label();
			this.textBoxError = new System.Windows.Forms.TextBox();
			this.labelError = new System.Windows.Forms.Label();
			this.textBoxRequestAttempts = new System.Windows.Forms.TextBox();
			this.labelRequestAttempts = new System.Windows.Forms.Label();
			this.textBoxRequestTimeout = new System.Windows.Forms.TextBox();
			this.labelRequestTimeout = new System.Windows.Forms.Label();
			this.textBoxAutoCreateTagDatabase = new System.Windows.Forms.TextBox();
			this.labelAutoCreateTagDatabase = new System.Windows.Forms.Label();
			this.textBoxAutoDemotionDiscardWrites = new System.Windows.Forms.TextBox();
			this.labelAutoDemotionDiscardWrites = new System.Windows.Forms.Label();
			this.textBoxAutoDemoted = new System.Windows.Forms.TextBox();
			this.labelAutoDemoted = new System.Windows.Forms.Label();
			this.textBoxAutoDemotionIntervalMS = new System.Windows.Forms.TextBox();
			this.labelAutoDemotionIntervalMS = new System.Windows.Forms.Label();
			this.textBoxAutoDemotionCount = new System.Windows.Forms.TextBox();
			this.labelAutoDemotionCount = new System.Windows.Forms.Label();
			this.textBoxAutoDemotionEnabled = new System.Windows.Forms.TextBox();
			this.labelAutoDemotionEnabled = new System.Windows.Forms.Label();
			this.textBoxConnectTimeout = new System.Windows.Forms.TextBox();
			this.labelConnectTimeout = new System.Windows.Forms.Label();
			this.textBoxDeviceId = new System.Windows.Forms.TextBox();
			this.labelDeviceId = new System.Windows.Forms.Label();
			this.textBoxInterRequestDelayMS = new System.Windows.Forms.TextBox();
			this.labelInterRequestDelayMS = new System.Windows.Forms.Label();
			this.textBoxEncapsulationProtocol = new System.Windows.Forms.TextBox();
			this.labelEncapsulationProtocol = new System.Windows.Forms.Label();
			this.textBoxEncapsulationPort = new System.Windows.Forms.TextBox();
			this.labelEncapsulationPort = new System.Windows.Forms.Label();
			this.textBoxEncapsulationIp = new System.Windows.Forms.TextBox();
			this.labelEncapsulationIp = new System.Windows.Forms.Label();
			this.SuspendLayout();
			// 
			// textBoxSimulated
			// 
			this.textBoxSimulated.Location = new System.Drawing.Point(128, 52);
			this.textBoxSimulated.Name = "textBoxSimulated";
			this.textBoxSimulated.ReadOnly = true;
			this.textBoxSimulated.Size = new System.Drawing.Size(104, 20);
			this.textBoxSimulated.TabIndex = 29;
			this.textBoxSimulated.Text = "";
			// 
			// labelSimulated
			// 
			this.labelSimulated.Location = new System.Drawing.Point(4, 56);
			this.labelSimulated.Name = "labelSimulated";
			this.labelSimulated.Size = new System.Drawing.Size(128, 16);
			this.labelSimulated.TabIndex = 28;
			this.labelSimulated.Text = "Simulated:";
			// 
			// textBoxEnabled
			// 
			this.textBoxEnabled.Location = new System.Drawing.Point(128, 28);
			this.textBoxEnabled.Name = "textBoxEnabled";
			this.textBoxEnabled.ReadOnly = true;
			this.textBoxEnabled.Size = new System.Drawing.Size(104, 20);
			this.textBoxEnabled.TabIndex = 27;
			this.textBoxEnabled.Text = "";
			// 
			// labelEnabled
			// 
			this.labelEnabled.Location = new System.Drawing.Point(4, 32);
			this.labelEnabled.Name = "labelEnabled";
			this.labelEnabled.Size = new System.Drawing.Size(128, 16);
			this.labelEnabled.TabIndex = 26;
			this.labelEnabled.Text = "Enabled:";
			// 
			// textBoxError
			// 
			this.textBoxError.Location = new System.Drawing.Point(128, 4);
			this.textBoxError.Name = "textBoxError";
			this.textBoxError.ReadOnly = true;
			this.textBoxError.Size = new System.Drawing.Size(104, 20);
			this.textBoxError.TabIndex = 25;
			this.textBoxError.Text = "";
			// 
			// labelError
			// 
			this.labelError.Location = new System.Drawing.Point(4, 8);
			this.labelError.Name = "labelError";
			this.labelError.Size = new System.Drawing.Size(128, 16);
			this.labelError.TabIndex = 24;
			this.labelError.Text = "Error:";
			// 
			// textBoxRequestAttempts
			// 
			this.textBoxRequestAttempts.Location = new System.Drawing.Point(128, 124);
			this.textBoxRequestAttempts.Name = "textBoxRequestAttempts";
			this.textBoxRequestAttempts.ReadOnly = true;
			this.textBoxRequestAttempts.Size = new System.Drawing.Size(104, 20);
			this.textBoxRequestAttempts.TabIndex = 35;
			this.textBoxRequestAttempts.Text = "";
			// 
			// labelRequestAttempts
			// 
			this.labelRequestAttempts.Location = new System.Drawing.Point(4, 128);
			this.labelRequestAttempts.Name = "labelRequestAttempts";
			this.labelRequestAttempts.Size = new System.Drawing.Size(128, 16);
			this.labelRequestAttempts.TabIndex = 34;
			this.labelRequestAttempts.Text = "Request Attempts:";
			// 
			// textBoxRequestTimeout
			// 
			this.textBoxRequestTimeout.Location = new System.Drawing.Point(128, 100);
			this.textBoxRequestTimeout.Name = "textBoxRequestTimeout";
			this.textBoxRequestTimeout.ReadOnly = true;
			this.textBoxRequestTimeout.Size = new System.Drawing.Size(104, 20);
			this.textBoxRequestTimeout.TabIndex = 33;
			this.textBoxRequestTimeout.Text = "";
			// 
			// labelRequestTimeout
			// 
			this.labelRequestTimeout.Location = new System.Drawing.Point(4, 104);
			this.labelRequestTimeout.Name = "labelRequestTimeout";
			this.labelRequestTimeout.Size = new System.Drawing.Size(128, 16);
			this.labelRequestTimeout.TabIndex = 32;
			this.labelRequestTimeout.Text = "Request Timeout:";
			// 
			// textBoxAutoCreateTagDatabase
			// 
			this.textBoxAutoCreateTagDatabase.Location = new System.Drawing.Point(128, 196);
			this.textBoxAutoCreateTagDatabase.Name = "textBoxAutoCreateTagDatabase";
			this.textBoxAutoCreateTagDatabase.ReadOnly = true;
			this.textBoxAutoCreateTagDatabase.Size = new System.Drawing.Size(104, 20);
			this.textBoxAutoCreateTagDatabase.TabIndex = 31;
			this.textBoxAutoCreateTagDatabase.Text = "";
			// 
			// labelAutoCreateTagDatabase
			// 
			this.labelAutoCreateTagDatabase.Location = new System.Drawing.Point(4, 200);
			this.labelAutoCreateTagDatabase.Name = "labelAutoCreateTagDatabase";
			this.labelAutoCreateTagDatabase.Size = new System.Drawing.Size(136, 16);
			this.labelAutoCreateTagDatabase.TabIndex = 30;
			this.labelAutoCreateTagDatabase.Text = "AutoCreateTagDatabase:";
			// 
			// textBoxAutoDemotionDiscardWrites
			// 
			this.textBoxAutoDemotionDiscardWrites.Location = new System.Drawing.Point(384, 76);
			this.textBoxAutoDemotionDiscardWrites.Name = "textBoxAutoDemotionDiscardWrites";
			this.textBoxAutoDemotionDiscardWrites.ReadOnly = true;
			this.textBoxAutoDemotionDiscardWrites.Size = new System.Drawing.Size(104, 20);
			this.textBoxAutoDemotionDiscardWrites.TabIndex = 55;
			this.textBoxAutoDemotionDiscardWrites.Text = "";
			// 
			// labelAutoDemotionDiscardWrites
			// 
			this.labelAutoDemotionDiscardWrites.Location = new System.Drawing.Point(236, 80);
			this.labelAutoDemotionDiscardWrites.Name = "labelAutoDemotionDiscardWrites";
			this.labelAutoDemotionDiscardWrites.Size = new System.Drawing.Size(160, 16);
			this.labelAutoDemotionDiscardWrites.TabIndex = 54;
			this.labelAutoDemotionDiscardWrites.Text = "Auto Demotion Discard Writes:";
			// 
			// textBoxAutoDemoted
			// 
			this.textBoxAutoDemoted.Location = new System.Drawing.Point(384, 100);
			this.textBoxAutoDemoted.Name = "textBoxAutoDemoted";
			this.textBoxAutoDemoted.ReadOnly = true;
			this.textBoxAutoDemoted.Size = new System.Drawing.Size(104, 20);
			this.textBoxAutoDemoted.TabIndex = 53;
			this.textBoxAutoDemoted.Text = "";
			// 
			// labelAutoDemoted
			// 
			this.labelAutoDemoted.Location = new System.Drawing.Point(236, 104);
			this.labelAutoDemoted.Name = "labelAutoDemoted";
			this.labelAutoDemoted.Size = new System.Drawing.Size(160, 16);
			this.labelAutoDemoted.TabIndex = 52;
			this.labelAutoDemoted.Text = "AutoDemoted:";
			// 
			// textBoxAutoDemotionIntervalMS
			// 
			this.textBoxAutoDemotionIntervalMS.Location = new System.Drawing.Point(384, 52);
			this.textBoxAutoDemotionIntervalMS.Name = "textBoxAutoDemotionIntervalMS";
			this.textBoxAutoDemotionIntervalMS.ReadOnly = true;
			this.textBoxAutoDemotionIntervalMS.Size = new System.Drawing.Size(104, 20);
			this.textBoxAutoDemotionIntervalMS.TabIndex = 51;
			this.textBoxAutoDemotionIntervalMS.Text = "";
			// 
			// labelAutoDemotionIntervalMS
			// 
			this.labelAutoDemotionIntervalMS.Location = new System.Drawing.Point(236, 56);
			this.labelAutoDemotionIntervalMS.Name = "labelAutoDemotionIntervalMS";
			this.labelAutoDemotionIntervalMS.Size = new System.Drawing.Size(160, 16);
			this.labelAutoDemotionIntervalMS.TabIndex = 50;
			this.labelAutoDemotionIntervalMS.Text = "Auto Demotion Interval MS:";
			// 
			// textBoxAutoDemotionCount
			// 
			this.textBoxAutoDemotionCount.Location = new System.Drawing.Point(384, 28);
			this.textBoxAutoDemotionCount.Name = "textBoxAutoDemotionCount";
			this.textBoxAutoDemotionCount.ReadOnly = true;
			this.textBoxAutoDemotionCount.Size = new System.Drawing.Size(104, 20);
			this.textBoxAutoDemotionCount.TabIndex = 49;
			this.textBoxAutoDemotionCount.Text = "";
			// 
			// labelAutoDemotionCount
			// 
			this.labelAutoDemotionCount.Location = new System.Drawing.Point(236, 32);
			this.labelAutoDemotionCount.Name = "labelAutoDemotionCount";
			this.labelAutoDemotionCount.Size = new System.Drawing.Size(160, 16);
			this.labelAutoDemotionCount.TabIndex = 48;
			this.labelAutoDemotionCount.Text = "Auto Demotion Count:";
			// 
			// textBoxAutoDemotionEnabled
			// 
			this.textBoxAutoDemotionEnabled.Location = new System.Drawing.Point(384, 4);
			this.textBoxAutoDemotionEnabled.Name = "textBoxAutoDemotionEnabled";
			this.textBoxAutoDemotionEnabled.ReadOnly = true;
			this.textBoxAutoDemotionEnabled.Size = new System.Drawing.Size(104, 20);
			this.textBoxAutoDemotionEnabled.TabIndex = 47;
			this.textBoxAutoDemotionEnabled.Text = "";
			// 
			// labelAutoDemotionEnabled
			// 
			this.labelAutoDemotionEnabled.Location = new System.Drawing.Point(236, 8);
			this.labelAutoDemotionEnabled.Name = "labelAutoDemotionEnabled";
			this.labelAutoDemotionEnabled.Size = new System.Drawing.Size(160, 16);
			this.labelAutoDemotionEnabled.TabIndex = 46;
			this.labelAutoDemotionEnabled.Text = "Auto Demotion Enabled:";
			// 
			// textBoxConnectTimeout
			// 
			this.textBoxConnectTimeout.Location = new System.Drawing.Point(128, 148);
			this.textBoxConnectTimeout.Name = "textBoxConnectTimeout";
			this.textBoxConnectTimeout.ReadOnly = true;
			this.textBoxConnectTimeout.Size = new System.Drawing.Size(104, 20);
			this.textBoxConnectTimeout.TabIndex = 50;
			this.textBoxConnectTimeout.Text = "";
			// 
			// labelConnectTimeout
			// 
			this.labelConnectTimeout.Location = new System.Drawing.Point(4, 152);
			this.labelConnectTimeout.Name = "labelConnectTimeout";
			this.labelConnectTimeout.Size = new System.Drawing.Size(128, 16);
			this.labelConnectTimeout.TabIndex = 49;
			this.labelConnectTimeout.Text = "Connect Timeout:";
			// 
			// textBoxDeviceId
			// 
			this.textBoxDeviceId.Location = new System.Drawing.Point(128, 76);
			this.textBoxDeviceId.Name = "textBoxDeviceId";
			this.textBoxDeviceId.ReadOnly = true;
			this.textBoxDeviceId.Size = new System.Drawing.Size(104, 20);
			this.textBoxDeviceId.TabIndex = 54;
			this.textBoxDeviceId.Text = "";
			// 
			// labelDeviceId
			// 
			this.labelDeviceId.Location = new System.Drawing.Point(4, 80);
			this.labelDeviceId.Name = "labelDeviceId";
			this.labelDeviceId.Size = new System.Drawing.Size(128, 16);
			this.labelDeviceId.TabIndex = 53;
			this.labelDeviceId.Text = "DeviceId:";
			// 
			// textBoxInterRequestDelayMS
			// 
			this.textBoxInterRequestDelayMS.Location = new System.Drawing.Point(128, 172);
			this.textBoxInterRequestDelayMS.Name = "textBoxInterRequestDelayMS";
			this.textBoxInterRequestDelayMS.ReadOnly = true;
			this.textBoxInterRequestDelayMS.Size = new System.Drawing.Size(104, 20);
			this.textBoxInterRequestDelayMS.TabIndex = 52;
			this.textBoxInterRequestDelayMS.Text = "";
			// 
			// labelInterRequestDelayMS
			// 
			this.labelInterRequestDelayMS.Location = new System.Drawing.Point(4, 176);
			this.labelInterRequestDelayMS.Name = "labelInterRequestDelayMS";
			this.labelInterRequestDelayMS.Size = new System.Drawing.Size(128, 16);
			this.labelInterRequestDelayMS.TabIndex = 51;
			this.labelInterRequestDelayMS.Text = "Inter Request Delay MS:";
			// 
			// textBoxEncapsulationProtocol
			// 
			this.textBoxEncapsulationProtocol.Location = new System.Drawing.Point(384, 172);
			this.textBoxEncapsulationProtocol.Name = "textBoxEncapsulationProtocol";
			this.textBoxEncapsulationProtocol.ReadOnly = true;
			this.textBoxEncapsulationProtocol.Size = new System.Drawing.Size(104, 20);
			this.textBoxEncapsulationProtocol.TabIndex = 60;
			this.textBoxEncapsulationProtocol.Text = "";
			// 
			// labelEncapsulationProtocol
			// 
			this.labelEncapsulationProtocol.Location = new System.Drawing.Point(236, 176);
			this.labelEncapsulationProtocol.Name = "labelEncapsulationProtocol";
			this.labelEncapsulationProtocol.Size = new System.Drawing.Size(124, 16);
			this.labelEncapsulationProtocol.TabIndex = 59;
			this.labelEncapsulationProtocol.Text = "Encapsulation Protocol:";
			// 
			// textBoxEncapsulationPort
			// 
			this.textBoxEncapsulationPort.Location = new System.Drawing.Point(384, 148);
			this.textBoxEncapsulationPort.Name = "textBoxEncapsulationPort";
			this.textBoxEncapsulationPort.ReadOnly = true;
			this.textBoxEncapsulationPort.Size = new System.Drawing.Size(104, 20);
			this.textBoxEncapsulationPort.TabIndex = 58;
			this.textBoxEncapsulationPort.Text = "";
			// 
			// labelEncapsulationPort
			// 
			this.labelEncapsulationPort.Location = new System.Drawing.Point(236, 152);
			this.labelEncapsulationPort.Name = "labelEncapsulationPort";
			this.labelEncapsulationPort.Size = new System.Drawing.Size(124, 16);
			this.labelEncapsulationPort.TabIndex = 57;
			this.labelEncapsulationPort.Text = "Encapsulation Port:";
			// 
			// textBoxEncapsulationIp
			// 
			this.textBoxEncapsulationIp.Location = new System.Drawing.Point(384, 124);
			this.textBoxEncapsulationIp.Name = "textBoxEncapsulationIp";
			this.textBoxEncapsulationIp.ReadOnly = true;
			this.textBoxEncapsulationIp.Size = new System.Drawing.Size(104, 20);
			this.textBoxEncapsulationIp.TabIndex = 56;
			this.textBoxEncapsulationIp.Text = "";
			// 
			// labelEncapsulationIp
			// 
			this.labelEncapsulationIp.Location = new System.Drawing.Point(236, 128);
			this.labelEncapsulationIp.Name = "labelEncapsulationIp";
			this.labelEncapsulationIp.Size = new System.Drawing.Size(124, 16);
			this.labelEncapsulationIp.TabIndex = 55;
			this.labelEncapsulationIp.Text = "Encapsulation Ip:";
			// 
			// DeviceControl
			// 
			this.Controls.Add(this.textBoxDeviceId);
			this.Controls.Add(this.labelDeviceId);
			this.Controls.Add(this.textBoxInterRequestDelayMS);
			this.Controls.Add(this.labelInterRequestDelayMS);
			this.Controls.Add(this.textBoxConnectTimeout);
			this.Controls.Add(this.labelConnectTimeout);
			this.Controls.Add(this.textBoxRequestAttempts);
			this.Controls.Add(this.labelRequestAttempts);
			this.Controls.Add(this.textBoxRequestTimeout);
			this.Controls.Add(this.labelRequestTimeout);
			this.Controls.Add(this.textBoxAutoCreateTagDatabase);
			this.Controls.Add(this.labelAutoCreateTagDatabase);
			this.Controls.Add(this.textBoxSimulated);
			this.Controls.Add(this.labelSimulated);
			this.Controls.Add(this.textBoxEnabled);
			this.Controls.Add(this.labelEnabled);
			this.Controls.Add(this.textBoxError);
			this.Controls.Add(this.labelError);
			this.Controls.Add(this.textBoxEncapsulationProtocol);
			this.Controls.Add(this.labelEncapsulationProtocol);
			this.Controls.Add(this.textBoxEncapsulationPort);
			this.Controls.Add(this.labelEncapsulationPort);
			this.Controls.Add(this.textBoxEncapsulationIp);
			this.Controls.Add(this.labelEncapsulationIp);
			this.Controls.Add(this.textBoxAutoDemotionEnabled);
			this.Controls.Add(this.labelAutoDemotionEnabled);
			this.Controls.Add(this.textBoxAutoDemotionDiscardWrites);
			this.Controls.Add(this.labelAutoDemotionDiscardWrites);
			this.Controls.Add(this.textBoxAutoDemoted);
			this.Controls.Add(this.labelAutoDemoted);
			this.Controls.Add(this.textBoxAutoDemotionIntervalMS);
			this.Controls.Add(this.labelAutoDemotionIntervalMS);
			this.Controls.Add(this.textBoxAutoDemotionCount);
			this.Controls.Add(this.labelAutoDemotionCount);
			this.Name = "DeviceControl";
			this.Size = new System.Drawing.Size(492, 220);
			this.ResumeLayout(false);

		}
		#endregion

		/// <summary>
		/// Subscribes the three status items without first checking that they exist, and must run
		/// after InitializeComponent so the text boxes used as ClientHandle are not null.
		/// </summary>
		private void Init()
		{
			Fenvovo.ClientAce.OpcDaClientInternal.ItemIdentifier[] items;	

			items = new ItemIdentifier[3];
			items[0] = new ItemIdentifier();
			items[0].ItemName = this.Praefix + m_Praefix_Error;
			items[0].ClientHandle = this.textBoxError;		
			items[0].DataType = typeof(System.Boolean);
			items[1] = new ItemIdentifier();
			items[1].ItemName = this.Praefix + m_Praefix_Enabled;
			items[1].ClientHandle = this.textBoxEnabled;		
			items[1].DataType = typeof(System.Boolean);
			items[2] = new ItemIdentifier();
			items[2].ItemName = this.Praefix + m_Praefix_Simulated;
			items[2].ClientHandle = this.textBoxSimulated;		
			items[2].DataType = typeof(System.Boolean);
			// The array goes by ref, so the manager may update the identifiers in place; the
			// return code is not inspected.
			this.m_DaServerMgt.SubscriptionAddItems(this.m_ServerSubscription, ref items);
		}

		/// <summary>
		/// Subscribes a group of items only if the server answers a property query for them with
		/// ReturnCode.Succeeded.
		/// </summary>
		private void AddItemsIfExist(Fenvovo.ClientAce.OpcDaClientInternal.ItemIdentifier[] items)
		{
			Fenvovo.ClientAce.OpcDaClientInternal.ReturnCode returnCode = new Fenvovo.ClientAce.OpcDaClientInternal.ReturnCode();
			// Any exception from either call is caught and dropped, so the constructor carries on
			// with the next group and the boxes of this group stay blank.
			try
			{
				Fenvovo.ClientAce.OpcDaClientInternal.ItemProperties[] itemProperties;
				// The same items array goes by ref into both calls, so anything GetProperties
				// writes back to the identifiers is what SubscriptionAddItems receives.
				returnCode = this.m_DaServerMgt.GetProperties(ref items, this.m_PropertyIDs, false, false, out itemProperties);
				// Any return code other than Succeeded leaves the whole group unsubscribed, with
				// no message.
				if( returnCode == ReturnCode.Succeeded )
					returnCode = this.m_DaServerMgt.SubscriptionAddItems(this.m_ServerSubscription, ref items);
			}
			catch(Exception)
			{
			}
		}
	}
}
