using System;

using System.Drawing;
using System.Collections;
using System.ComponentModel;
using System.Windows.Forms;
using Fenvovo.ClientAce.OpcDaClientInternal;
using System.Collections.Specialized;

/*******************************************************************************************//**
Namespace for controls of OPC Server FenvoVo.RalneFen.V4.
***********************************************************************************************/
namespace Fenvovo.ClientAce.DraleLin
{
	/*******************************************************************************************//***
	Class for the user control <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings">
	ClientAceRalneFenChannelSettings</see> for the removable toolbox. 
	***********************************************************************************************/
	[ToolboxBitmap(typeof(ClientAceRalneFenServerState), "ClientAceToolBox.bmp")]
	public class ClientAceRalneFenChannelSettings : System.Windows.Forms.UserControl, ISupportInitialize
	{
		///<summary>Protocol name</summary>
		private const string					Praefix = "opcda://";

		///<summary>ProgID of OPC Server Fenvovo.RalneFen.V4.</summary>
		private const string					ProgID_const = "FenvoVo.RalneFen.V4";

		/***************************************************************************************//***
		ProgID of OPC Server FenvoVo.RalneFen includes CLSID.
		*******************************************************************************************/
		private const string					ProgID_CLSID = "FenvoVo.RalneFen.V4/{6e6170f0-ff2d-11d2-8087-00105aa8f840}";

		///<summary>OPC Server update rate</summary>
		private const int										UpdateRate				= 250;

		/***************************************************************************************//***
		Enable Diagnostics.
		*******************************************************************************************/
		private const string				EnableDiagnostics			= "._System._EnableDiagnostics";

		/***************************************************************************************//***
		Duty Cycle.
		*******************************************************************************************/
		private const string				DutyCycle							= "._System._WriteOptimizationDutyCycle";

		/***************************************************************************************//***
		Successful Reads.
		*******************************************************************************************/
		private const string				ReadsSuccessful				= "._Statistics._SuccessfulReads";

		/***************************************************************************************//***
		Failed Reads.
		*******************************************************************************************/
		private const string				ReadsFailed						= "._Statistics._FailedReads";

		/***************************************************************************************//***
		Successful Writes.
		*******************************************************************************************/
		private const string				WritesSuccessful			= "._Statistics._SuccessfulWrites";

		/***************************************************************************************//***
		Failed Writes.
		*******************************************************************************************/
		private const string				WritesFailed					= "._Statistics._FailedWrites";

		/***************************************************************************************//***
		Received Bytes.
		*******************************************************************************************/
		private const string				BytesRX								= "._Statistics._RxBytes";

		/***************************************************************************************//***
		Transmitted Bytes.
		*******************************************************************************************/
		private const string				BytesTX								= "._Statistics._TxBytes";

		/***************************************************************************************//***
		Reset diagnostic values.
		*******************************************************************************************/
		private const string				Reset									= "._Statistics._Reset";

		/***************************************************************************************//***
		Network Adapter.
		*******************************************************************************************/
		private const string				NetworkAdapter				= "._System._NetworkAdapter";

		/***************************************************************************************//***
		List of available Network Adapters.
		*******************************************************************************************/
		private const string				AvailableNetworkAdapters		= "._System._AvailableNetworkAdapters";

		/***************************************************************************************//***
		Com Id.
		*******************************************************************************************/
		private const string				ComId									= "._System._ComId";

		/***************************************************************************************//***
		Baud Rate.
		*******************************************************************************************/
		private const string				BaudRate							= "._System._BaudRate";

		/***************************************************************************************//***
		Data Bits.
		*******************************************************************************************/
		private const string				DataBits							= "._System._DataBits";

		/***************************************************************************************//***
		Parity.
		*******************************************************************************************/
		private const string				Parity								= "._System._Parity";

		/***************************************************************************************//***
		Stop Bits.
		*******************************************************************************************/
		private const string				StopBits							= "._System._StopBits";

		/***************************************************************************************//***
		Flow Control.
		*******************************************************************************************/
		private const string				FlowControl						= "._System._FlowControl";

		/***************************************************************************************//***
		Report Com. Errors.
		*******************************************************************************************/
		private const string				ReportComErrors				= "._System._ReportComErrors";

		/***************************************************************************************//***
		Rts Line Raise.
		*******************************************************************************************/
		private const string				RtsLineRaise					= "._System._RtsLineRaise";

		/***************************************************************************************//***
		Rts Line Drop.
		*******************************************************************************************/
		private const string				RtsLineDrop						= "._System._RtsLineDrop";

		/***************************************************************************************//***
		Rts Line Poll Delay.
		*******************************************************************************************/
		private const string				RtsLinePollDelay			= "._System._RtsLinePollDelay";

		/***************************************************************************************//***
		Unsolicited Encapsulation Port.
		*******************************************************************************************/
		private const string				UnsolicitedEncapsulationPort = "._System._UnsolicitedEncapsulationPort";

		/***************************************************************************************//***
		Unsolicited Encapsulation Protocol
		*******************************************************************************************/
		private const string				UnsolicitedEncapsulationProtocol = "._System._UnsolicitedEncapsulationProtocol";

		/***************************************************************************************//***
		Headline in error box.
		*******************************************************************************************/
		private const string				m_NoChannelNameHeadline	= "Configuration Error ";

		/***************************************************************************************//***
		Text in error box.
		*******************************************************************************************/
		private const string				m_NoChannelNameText			= "The property ChannelName of {0} is not configured.";

		/***************************************************************************************//***
		Text in error box.
		*******************************************************************************************/
		private const string				m_WrongChannelNameText		= "The property ChannelName of {0} is not set to a valid channel name.";

		/***************************************************************************************//***
		Headline in RuntimeDevice error box.
		*******************************************************************************************/
		private const string				m_RuntimeErrorHeadline	= "Runtime Error ";

		/***************************************************************************************//***
		Control to select the communication settings.
		*******************************************************************************************/
		private System.Windows.Forms.TabControl		tabControl;

		/***************************************************************************************//***
		TabPage inside <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.tabControl">
		tabControl</see> to provide controls for the communication settings.
		*******************************************************************************************/
		private System.Windows.Forms.TabPage			tabPageChannelSettings;

		/***************************************************************************************//***
		TabPage inside <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.tabControl">
		tabControl</see> to provide controls for the diagnostics settings.
		*******************************************************************************************/
		private System.Windows.Forms.TabPage			tabPageChannelDiagnostics;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxChannelName">
		text box</see> to show name of the channel.
		*******************************************************************************************/
		private System.Windows.Forms.Label				labelChannelName;

		/***************************************************************************************//***
		Control to select a network adapter.
		*******************************************************************************************/
		private System.Windows.Forms.ComboBox			comboBoxNetworkAdapter;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.buttonDutyCycle">
		button</see> to save the Duty Cycle.
		*******************************************************************************************/
		private System.Windows.Forms.Label				labelDutyCycle;

		/***************************************************************************************//***
		Button to save the Duty Cycle.
		*******************************************************************************************/
		private System.Windows.Forms.Button				buttonDutyCycle;

		/***************************************************************************************//***
		Disables\Enables the module building diagnostic tags in Fenvovo.RalneFen.V4 server.
		*******************************************************************************************/
		private System.Windows.Forms.CheckBox			checkBoxEnableDiagnostics;

		/***************************************************************************************//***
		Text box to show the number of successful reads.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox			textBoxReadSuccess;

		/***************************************************************************************//***
		Text box to show the number of failed reads.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox			textBoxReadFailed;

		/***************************************************************************************//***
		Text box to show the number of failed writes.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox			textBoxWriteFailed;

		/***************************************************************************************//***
		Text box to show the number of successful writes.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox			textBoxWriteSuccess;

		/***************************************************************************************//***
		Text box to show the number of received bytes.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox			textBoxBytesRX;

		/***************************************************************************************//***
		Text box to show the number of transmitted bytes.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox			textBoxBytesTX;

		/***************************************************************************************//***
		Button to reset all diagnostics values.
		*******************************************************************************************/
		private System.Windows.Forms.Button				buttonReset;

		/***************************************************************************************//***
		Text box to select name of the channel.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox			textBoxChannelName;

		/***************************************************************************************//***
		Text box to show the current flow control setting.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox			textBoxFlowControl;

		/***************************************************************************************//***
		Text box to show the current stop bits setting.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox			textBoxStopBits;

		/***************************************************************************************//***
		Text box to show the current parity setting.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox			textBoxParity;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxFlowControl">
		text box</see> to show the current flow control setting.
		*******************************************************************************************/
		private System.Windows.Forms.Label				labelFlowControl;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxStopBits">
		text box</see> to show the current stop bits setting.
		*******************************************************************************************/
		private System.Windows.Forms.Label				labelStopBits;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxParity">
		text box</see> to show the current parity setting.
		*******************************************************************************************/
		private System.Windows.Forms.Label				labelParity;

		/***************************************************************************************//***
		Text box to show the current data bits setting.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox			textBoxDataBits;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxDataBits">
		text box</see> to show the current data bits setting.
		*******************************************************************************************/
		private System.Windows.Forms.Label				labelDataBits;

		/***************************************************************************************//***
		Text box to show the current baud rate setting.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox			textBoxBaudRate;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxBaudRate">
		text box</see> to show the current baud rate setting.
		*******************************************************************************************/
		private System.Windows.Forms.Label				labelBaudRate;

		/***************************************************************************************//***
		Text box to show the current com id.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox			textBoxComID;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxComID">
		text box</see> to show the current com id.
		*******************************************************************************************/
		private System.Windows.Forms.Label				labelComID;

		/***************************************************************************************//***
		Text box to show the current com errors setting.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox			textBoxReportComErrors;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxReportComErrors">
		text box</see> to show the current com errors setting.
		*******************************************************************************************/
		private System.Windows.Forms.Label				labelReportComErrors;

		/***************************************************************************************//***
		TabPage inside <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.tabControl">
		tabControl</see> to provide controls for the serial based settings.
		*******************************************************************************************/
		private System.Windows.Forms.TabPage			tabPageSerialBased;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.comboBoxNetworkAdapter">
		combo box</see> to select a network adapter.
		*******************************************************************************************/
		private System.Windows.Forms.Label				labelNetworkAdapter;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxBytesRX">
		text box</see> to show the number of received bytes.
		*******************************************************************************************/
		private System.Windows.Forms.Label				labelRXBytes;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxBytesTX">
		text box</see> to show the number of transmitted bytes.
		*******************************************************************************************/
		private System.Windows.Forms.Label				labelTXBytes;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxWriteFailed">
		text box</see> to show the number of failed writes.
		*******************************************************************************************/
		private System.Windows.Forms.Label				labelFailedWrites;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxWriteSuccess">
		text box</see> to show the number of successful writes.
		*******************************************************************************************/
		private System.Windows.Forms.Label				labelSuccessfulWrites;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxReadFailed">
		text box</see> to show the number of failed reads.
		*******************************************************************************************/
		private System.Windows.Forms.Label				labelFailedReads;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxReadSuccess">
		text box</see> to show the number of successful reads.
		*******************************************************************************************/
		private System.Windows.Forms.Label				labelSuccessfulReads;

		/***************************************************************************************//***
		TabPage inside <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.tabControl">
		tabControl</see> to provide controls for the manual RTS settings.
		*******************************************************************************************/
		private System.Windows.Forms.TabPage tabPageRTSManual;

		/***************************************************************************************//***
		Text box to show the Rts Line Drop setting.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox textBoxRTSLineDrop;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxRTSLineDrop">
		text box</see> to show the Rts Line Drop setting.
		*******************************************************************************************/
		private System.Windows.Forms.Label labelRTSLineDrop;

		/***************************************************************************************//***
		Text box to show the Rts Line Raise setting.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox textBoxRTSLineRaise;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxRTSLineRaise">
		text box</see> to show the Rts Line Raise setting.
		*******************************************************************************************/
		private System.Windows.Forms.Label labelRTSLineRaise;

		/***************************************************************************************//***
		Text box to show the Rts Line Poll Delay setting.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox textBoxRTSLinePollDelay;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxRTSLinePollDelay">
		text box</see> to show the Rts Line Poll Delay setting.
		*******************************************************************************************/
		private System.Windows.Forms.Label labelRTSLinePollDelay;

		/***************************************************************************************//***
		Text box to show the Unsolicited Encapsulation Port setting.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox textBoxUnsolicitedEncapsulationPort;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxUnsolicitedEncapsulationPort">
		text box</see> to show the Unsolicited Encapsulation Port setting.
		*******************************************************************************************/
		private System.Windows.Forms.Label labelUnsolicitedEncapsulationPort;

		/***************************************************************************************//***
		Text box to show the Unsolicited Encapsulation Protocol setting.
		*******************************************************************************************/
		private System.Windows.Forms.TextBox textBoxUnsolicitedEncapsulationProtocol;

		/***************************************************************************************//***
		Label for <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.textBoxUnsolicitedEncapsulationProtocol">
		text box</see> to show the Unsolicited Encapsulation Protocol setting.
		*******************************************************************************************/
		private System.Windows.Forms.Label labelUnsolicitedEncapsulationProtocol;

		/***************************************************************************************//***
		TabPage inside <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.tabControl">
		tabControl</see> to provide controls for the Unsolicited Encapsulation Settings.
		*******************************************************************************************/
		private System.Windows.Forms.TabPage tabPageUnsolicitedEncapsulation;

		/***************************************************************************************//***
		Control to select a Duty Cycle value between 1 and 10.
		*******************************************************************************************/
		private System.Windows.Forms.NumericUpDown numUpDownDutyCyle;

		/***************************************************************************************//***
		Instance of OPC server.
		*******************************************************************************************/
		private DaServerMgt								m_ServerMgt					= null;

		/***************************************************************************************//***
		Handle to OPC subscription.
		*******************************************************************************************/
		private int												m_ServerSubscription	= 0;

		/***************************************************************************************//***
		OPC server network node name.
		*******************************************************************************************/
		private string										m_NodeName					= "localhost";

		/***************************************************************************************//***
		OPC server ProgID.
		*******************************************************************************************/
		private string										m_ProgID						= ProgID_const;

		/***************************************************************************************//***
		Name of the Fenvovo.RalneFen.V4 channel.
		*******************************************************************************************/
		private string										m_ChannelName				= "";

		/***************************************************************************************//***
		Tags used for Diagnostics.
		*******************************************************************************************/
		private ItemIdentifier[]					m_DiagnosticsItems	= null;

		/***************************************************************************************//***
		Tags used for Serial Based Settings.
		*******************************************************************************************/
		private ItemIdentifier[]					m_SerialItems				= null;

		/***************************************************************************************//***
		Tags used for Serial manual RTS Settings.
		*******************************************************************************************/
		private ItemIdentifier[]					m_RTSManualItems		= null;

		/***************************************************************************************//***
		Tags used for Unsolicited Encapsulation Settings.
		*******************************************************************************************/
		private ItemIdentifier[]					m_UnsolicitedEncapsulationItems	= null;

		/***************************************************************************************//***
		OPC server property IDs used to check the existence of the corresponding channel items.
		*******************************************************************************************/
		private int[]											m_PropertyIDs				= new int[] {5};

		/***************************************************************************************//***
		Delegate to link to the callback methods.
		*******************************************************************************************/
		private CallbackDelegate					m_CallbackDelegate	= null;

		/***************************************************************************************//***
		List of ongoing asynchronous calls.
		*******************************************************************************************/
		private ArrayList									m_AsyncCallbacks		= new ArrayList(5);

		/***************************************************************************************//***
		Last network adapter the server sent, selected again once the adapter list holds it.
		*******************************************************************************************/
		private object										m_NetworkAdapter		= null;

		/***************************************************************************************//***
		Required designer variable.
		*******************************************************************************************/
		private System.ComponentModel.Container components = null;

		/***************************************************************************************//***
		Delegate to create an callback method. 
		*******************************************************************************************/
		private delegate void CallbackDelegate(int clientSubscription, bool allQualitiesGood, bool noErrors, ItemValueCallback[] items);

		/***************************************************************************************//***
		OPC server ProgID located in ClientAceRalneFenChannelSettings - [read/write].
		
		OPC server ProgID.
		*******************************************************************************************/
		[Category("OPC Server Settings")]
		[Browsable(true)]
		[Description("The ProgID of the OPC Server.")]
		public string ProgID
		{
			get	{														return m_ProgID;		}
			set	{	m_ProgID	= value;						}
		}	

		/***************************************************************************************//***
		OPC server network node name located in ClientAceRalneFenChannelSettings - [read/write].
		
		Name or IP address of the node where the OPC Server is running.
		*******************************************************************************************/
		[Description("Name or IP address of the node where the OPC Server is running.")]
		[Category("OPC Server Settings"), Browsable(true)]
		public string NodeName
		{
			get																				{ return m_NodeName;	}
			set																				{ m_NodeName = value; }
		}

		/***************************************************************************************//***
		Name of the Fenvovo.RalneFen.V4 channel located in ClientAceRalneFenChannelSettings -
		[read/write].
		
		Name of the node channel.
		*******************************************************************************************/
		[Category("OPC Server Settings"), Browsable(true)]
		[Description("Name of the node channel.")]
		public string ChannelName
		{
			get	{														return m_ChannelName;	}
			set	{	m_ChannelName	= value;						}
		}

		/***************************************************************************************//***
		Standard class constructor.
		*******************************************************************************************/
		public ClientAceRalneFenChannelSettings()
		{
			InitializeComponent();

			// Remove not initialized tab pages
			tabControl.TabPages.Remove(tabPageChannelDiagnostics);

			m_CallbackDelegate = new CallbackDelegate(CallbackMethod);
			// The subscription is created inactive in EndInit and switched on in HandleCreated, so
			// callbacks only arrive once BeginInvoke has a handle to post to.
			this.HandleCreated += new System.EventHandler(this.ClientAceRalneFenChannelSettings_HandleCreated);
			tabControl.SelectedTab = tabPageChannelSettings;
		}

		#region Component Designer generated code
		/***************************************************************************************//***
		Clean up any resources being used.
		
		<param name="disposing"> Bool. of true for Dispose is called by the user. Bool. of false
		  for Dispose is called by the finalizer. </param>
		*******************************************************************************************/
		protected override void Dispose(bool disposing)
		{
			if(disposing)
			{
				// The subscription is cancelled before disconnecting. Failures are shown in the
				// channel name box, because the control is being disposed and a dialog would not
				// be wanted.
				if(m_ServerMgt != null && m_ServerMgt.IsConnected)
				{
					try 
					{
						m_ServerMgt.SubscriptionCancel(m_ServerSubscription);
						m_ServerMgt.Disconnect();
					}
					catch(Exception ex)
					{
						textBoxChannelName.Text = ex.Message;
					}
				}

				if(components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}
		
		/***************************************************************************************//***
		Required method for Designer support.
		
		Creates the controls and initializies the parameter.
		*******************************************************************************************/
		private void InitializeComponent()
		{
			this.tabControl = new System.Windows.Forms.TabControl();
			this.tabPageChannelSettings = new System.Windows.Forms.TabPage();
			this.numUpDownDutyCyle = new System.Windows.Forms.NumericUpDown();
			this.checkBoxEnableDiagnostics = new System.Windows.Forms.CheckBox();
			this.buttonDutyCycle = new System.Windows.Forms.Button();
			this.labelDutyCycle = new System.Windows.Forms.Label();
			this.comboBoxNetworkAdapter = new System.Windows.Forms.ComboBox();
			this.labelNetworkAdapter = new System.Windows.Forms.Label();
			this.textBoxChannelName = new System.Windows.Forms.TextBox();
			this.labelChannelName = new System.Windows.Forms.Label();
			this.tabPageUnsolicitedEncapsulation = new System.Windows.Forms.TabPage();
			this.textBoxUnsolicitedEncapsulationProtocol = new System.Windows.Forms.TextBox();
			this.labelUnsolicitedEncapsulationProtocol = new System.Windows.Forms.Label();
			this.textBoxUnsolicitedEncapsulationPort = new System.Windows.Forms.TextBox();
			this.labelUnsolicitedEncapsulationPort = new System.Windows.Forms.Label();
			this.tabPageSerialBased = new System.Windows.Forms.TabPage();
			this.textBoxReportComErrors = new System.Windows.Forms.TextBox();
			this.labelReportComErrors = new System.Windows.Forms.Label();
			this.textBoxFlowControl = new System.Windows.Forms.TextBox();
			this.labelFlowControl = new System.Windows.Forms.Label();
			this.textBoxStopBits = new System.Windows.Forms.TextBox();
			this.labelStopBits = new System.Windows.Forms.Label();
			this.textBoxParity = new System.Windows.Forms.TextBox();
			this.labelParity = new System.Windows.Forms.Label();
			this.textBoxDataBits = new System.Windows.Forms.TextBox();
			this.labelDataBits = new System.Windows.Forms.Label();
			this.textBoxBaudRate = new System.Windows.Forms.TextBox();
			this.labelBaudRate = new System.Windows.Forms.Label();
			this.textBoxComID = new System.Windows.Forms.TextBox();
			this.labelComID = new System.Windows.Forms.Label();
			this.tabPageChannelDiagnostics = new System.Windows.Forms.TabPage();
			this.buttonReset = new System.Windows.Forms.Button();
			this.textBoxBytesRX = new System.Windows.Forms.TextBox();
			this.labelRXBytes = new System.Windows.Forms.Label();
			this.textBoxBytesTX = new System.Windows.Forms.TextBox();
			this.labelTXBytes = new System.Windows.Forms.Label();
			this.textBoxWriteFailed = new System.Windows.Forms.TextBox();
			this.labelFailedWrites = new System.Windows.Forms.Label();
			this.textBoxWriteSuccess = new System.Windows.Forms.TextBox();
			this.labelSuccessfulWrites = new System.Windows.Forms.Label();
			this.textBoxReadFailed = new System.Windows.Forms.TextBox();
			this.labelFailedReads = new System.Windows.Forms.Label();
			this.textBoxReadSuccess = new System.Windows.Forms.TextBox();
			this.labelSuccessfulReads = new System.Windows.Forms.Label();
			this.tabPageRTSManual = new System.Windows.Forms.TabPage();
			this.textBoxRTSLinePollDelay = new System.Windows.Forms.TextBox();
			this.labelRTSLinePollDelay = new System.Windows.Forms.Label();
			this.textBoxRTSLineDrop = new System.Windows.Forms.TextBox();
			this.labelRTSLineDrop = new System.Windows.Forms.Label();
			this.textBoxRTSLineRaise = new System.Windows.Forms.TextBox();
			this.labelRTSLineRaise = new System.Windows.Forms.Label();
			this.tabControl.SuspendLayout();
			this.tabPageChannelSettings.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.numUpDownDutyCyle)).BeginInit();
			this.tabPageUnsolicitedEncapsulation.SuspendLayout();
			this.tabPageSerialBased.SuspendLayout();
			this.tabPageChannelDiagnostics.SuspendLayout();
			this.tabPageRTSManual.SuspendLayout();
			this.SuspendLayout();
			// 
			// tabControl
			// 
			this.tabControl.Controls.Add(this.tabPageChannelSettings);
			this.tabControl.Controls.Add(this.tabPageUnsolicitedEncapsulation);
			this.tabControl.Controls.Add(this.tabPageSerialBased);
			this.tabControl.Controls.Add(this.tabPageChannelDiagnostics);
			this.tabControl.Controls.Add(this.tabPageRTSManual);
			this.tabControl.Dock = System.Windows.Forms.DockStyle.Fill;
			this.tabControl.Location = new System.Drawing.Point(0, 0);
			this.tabControl.Name = "tabControl";
			this.tabControl.SelectedIndex = 0;
			this.tabControl.Size = new System.Drawing.Size(496, 256);
			this.tabControl.TabIndex = 0;
			// 
			// tabPageChannelSettings
			// 
			this.tabPageChannelSettings.Controls.Add(this.numUpDownDutyCyle);
			this.tabPageChannelSettings.Controls.Add(this.checkBoxEnableDiagnostics);
			this.tabPageChannelSettings.Controls.Add(this.buttonDutyCycle);
			this.tabPageChannelSettings.Controls.Add(this.labelDutyCycle);
			this.tabPageChannelSettings.Controls.Add(this.comboBoxNetworkAdapter);
			this.tabPageChannelSettings.Controls.Add(this.labelNetworkAdapter);
			this.tabPageChannelSettings.Controls.Add(this.textBoxChannelName);
			this.tabPageChannelSettings.Controls.Add(this.labelChannelName);
			this.tabPageChannelSettings.Location = new System.Drawing.Point(4, 22);
			this.tabPageChannelSettings.Name = "tabPageChannelSettings";
			this.tabPageChannelSettings.Size = new System.Drawing.Size(488, 230);
			this.tabPageChannelSettings.TabIndex = 0;
			this.tabPageChannelSettings.Text = "Channel Settings";
			// 
			// numUpDownDutyCyle
			// 
			this.numUpDownDutyCyle.Location = new System.Drawing.Point(108, 68);
			this.numUpDownDutyCyle.Maximum = new decimal(new int[] {
				10,
				0,
				0,
				0});
			this.numUpDownDutyCyle.Minimum = new decimal(new int[] {
				1,
				0,
				0,
				0});
			this.numUpDownDutyCyle.Name = "numUpDownDutyCyle";
			this.numUpDownDutyCyle.Size = new System.Drawing.Size(352, 20);
			this.numUpDownDutyCyle.TabIndex = 10;
			this.numUpDownDutyCyle.Value = new decimal(new int[] {
				10,
				0,
				0,
				0});
			// 
			// checkBoxEnableDiagnostics
			// 
			this.checkBoxEnableDiagnostics.Location = new System.Drawing.Point(0, 100);
			this.checkBoxEnableDiagnostics.Name = "checkBoxEnableDiagnostics";
			this.checkBoxEnableDiagnostics.RightToLeft = System.Windows.Forms.RightToLeft.Yes;
			this.checkBoxEnableDiagnostics.Size = new System.Drawing.Size(120, 24);
			this.checkBoxEnableDiagnostics.TabIndex = 9;
			this.checkBoxEnableDiagnostics.Text = "Enable Diagnostics";
			this.checkBoxEnableDiagnostics.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			this.checkBoxEnableDiagnostics.CheckedChanged += new System.EventHandler(this.checkBoxEnableDiagnostics_CheckedChanged);
			// 
			// buttonDutyCycle
			// 
			this.buttonDutyCycle.Location = new System.Drawing.Point(464, 68);
			this.buttonDutyCycle.Name = "buttonDutyCycle";
			this.buttonDutyCycle.Size = new System.Drawing.Size(20, 20);
			this.buttonDutyCycle.TabIndex = 8;
			this.buttonDutyCycle.Text = "X";
			this.buttonDutyCycle.Click += new System.EventHandler(this.buttonDutyCycle_Click);
			// 
			// labelDutyCycle
			// 
			this.labelDutyCycle.Location = new System.Drawing.Point(8, 72);
			this.labelDutyCycle.Name = "labelDutyCycle";
			this.labelDutyCycle.Size = new System.Drawing.Size(96, 16);
			this.labelDutyCycle.TabIndex = 6;
			this.labelDutyCycle.Text = "W/R Duty Cycle:";
			// 
			// comboBoxNetworkAdapter
			// 
			this.comboBoxNetworkAdapter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.comboBoxNetworkAdapter.Location = new System.Drawing.Point(108, 36);
			this.comboBoxNetworkAdapter.Name = "comboBoxNetworkAdapter";
			this.comboBoxNetworkAdapter.Size = new System.Drawing.Size(376, 21);
			this.comboBoxNetworkAdapter.TabIndex = 5;
			this.comboBoxNetworkAdapter.SelectedIndexChanged += new System.EventHandler(this.comboBoxNetworkAdapter_SelectedIndexChanged);
			// 
			// labelNetworkAdapter
			// 
			this.labelNetworkAdapter.Location = new System.Drawing.Point(8, 40);
			this.labelNetworkAdapter.Name = "labelNetworkAdapter";
			this.labelNetworkAdapter.Size = new System.Drawing.Size(96, 16);
			this.labelNetworkAdapter.TabIndex = 4;
			this.labelNetworkAdapter.Text = "Network Adapter:";
			// 
			// textBoxChannelName
			// 
			this.textBoxChannelName.Location = new System.Drawing.Point(108, 8);
			this.textBoxChannelName.Name = "textBoxChannelName";
			this.textBoxChannelName.ReadOnly = true;
			this.textBoxChannelName.Size = new System.Drawing.Size(376, 20);
			this.textBoxChannelName.TabIndex = 3;
			this.textBoxChannelName.Text = "";
			// 
			// labelChannelName
			// 
			this.labelChannelName.Location = new System.Drawing.Point(8, 12);
			this.labelChannelName.Name = "labelChannelName";
			this.labelChannelName.Size = new System.Drawing.Size(96, 16);
			this.labelChannelName.TabIndex = 2;
			this.labelChannelName.Text = "Channel Name:";
			// 
			// tabPageUnsolicitedEncapsulation
			// 
			this.tabPageUnsolicitedEncapsulation.Controls.Add(this.textBoxUnsolicitedEncapsulationProtocol);
			this.tabPageUnsolicitedEncapsulation.Controls.Add(this.labelUnsolicitedEncapsulationProtocol);
			this.tabPageUnsolicitedEncapsulation.Controls.Add(this.textBoxUnsolicitedEncapsulationPort);
			this.tabPageUnsolicitedEncapsulation.Controls.Add(this.labelUnsolicitedEncapsulationPort);
			this.tabPageUnsolicitedEncapsulation.Location = new System.Drawing.Point(4, 22);
			this.tabPageUnsolicitedEncapsulation.Name = "tabPageUnsolicitedEncapsulation";
			this.tabPageUnsolicitedEncapsulation.Size = new System.Drawing.Size(488, 230);
			this.tabPageUnsolicitedEncapsulation.TabIndex = 4;
			this.tabPageUnsolicitedEncapsulation.Text = "Unsolicited Encapsulation";
			// 
			// textBoxUnsolicitedEncapsulationProtocol
			// 
			this.textBoxUnsolicitedEncapsulationProtocol.Location = new System.Drawing.Point(196, 36);
			this.textBoxUnsolicitedEncapsulationProtocol.Name = "textBoxUnsolicitedEncapsulationProtocol";
			this.textBoxUnsolicitedEncapsulationProtocol.ReadOnly = true;
			this.textBoxUnsolicitedEncapsulationProtocol.Size = new System.Drawing.Size(288, 20);
			this.textBoxUnsolicitedEncapsulationProtocol.TabIndex = 27;
			this.textBoxUnsolicitedEncapsulationProtocol.Text = "";
			// 
			// labelUnsolicitedEncapsulationProtocol
			// 
			this.labelUnsolicitedEncapsulationProtocol.Location = new System.Drawing.Point(8, 40);
			this.labelUnsolicitedEncapsulationProtocol.Name = "labelUnsolicitedEncapsulationProtocol";
			this.labelUnsolicitedEncapsulationProtocol.Size = new System.Drawing.Size(184, 16);
			this.labelUnsolicitedEncapsulationProtocol.TabIndex = 26;
			this.labelUnsolicitedEncapsulationProtocol.Text = "Unsolicited Encapsulation Protocol:";
			// 
			// textBoxUnsolicitedEncapsulationPort
			// 
			this.textBoxUnsolicitedEncapsulationPort.Location = new System.Drawing.Point(196, 8);
			this.textBoxUnsolicitedEncapsulationPort.Name = "textBoxUnsolicitedEncapsulationPort";
			this.textBoxUnsolicitedEncapsulationPort.ReadOnly = true;
			this.textBoxUnsolicitedEncapsulationPort.Size = new System.Drawing.Size(288, 20);
			this.textBoxUnsolicitedEncapsulationPort.TabIndex = 25;
			this.textBoxUnsolicitedEncapsulationPort.Text = "";
			// 
			// labelUnsolicitedEncapsulationPort
			// 
			this.labelUnsolicitedEncapsulationPort.Location = new System.Drawing.Point(8, 12);
			this.labelUnsolicitedEncapsulationPort.Name = "labelUnsolicitedEncapsulationPort";
			this.labelUnsolicitedEncapsulationPort.Size = new System.Drawing.Size(184, 16);
			this.labelUnsolicitedEncapsulationPort.TabIndex = 24;
			this.labelUnsolicitedEncapsulationPort.Text = "Unsolicited Encapsulation Port:";
			// 
			// tabPageSerialBased
			// 
			this.tabPageSerialBased.Controls.Add(this.textBoxReportComErrors);
			this.tabPageSerialBased.Controls.Add(this.labelReportComErrors);
			this.tabPageSerialBased.Controls.Add(this.textBoxFlowControl);
			this.tabPageSerialBased.Controls.Add(this.labelFlowControl);
			this.tabPageSerialBased.Controls.Add(this.textBoxStopBits);
			this.tabPageSerialBased.Controls.Add(this.labelStopBits);
			this.tabPageSerialBased.Controls.Add(this.textBoxParity);
			this.tabPageSerialBased.Controls.Add(this.labelParity);
			this.tabPageSerialBased.Controls.Add(this.textBoxDataBits);
			this.tabPageSerialBased.Controls.Add(this.labelDataBits);
			this.tabPageSerialBased.Controls.Add(this.textBoxBaudRate);
			this.tabPageSerialBased.Controls.Add(this.labelBaudRate);
			this.tabPageSerialBased.Controls.Add(this.textBoxComID);
			this.tabPageSerialBased.Controls.Add(this.labelComID);
			this.tabPageSerialBased.Location = new System.Drawing.Point(4, 22);
			this.tabPageSerialBased.Name = "tabPageSerialBased";
			this.tabPageSerialBased.Size = new System.Drawing.Size(488, 230);
			this.tabPageSerialBased.TabIndex = 2;
			this.tabPageSerialBased.Text = "Serial";
			// 
			// textBoxReportComErrors
			// 
			this.textBoxReportComErrors.Location = new System.Drawing.Point(128, 176);
			this.textBoxReportComErrors.Name = "textBoxReportComErrors";
			this.textBoxReportComErrors.ReadOnly = true;
			this.textBoxReportComErrors.Size = new System.Drawing.Size(356, 20);
			this.textBoxReportComErrors.TabIndex = 25;
			this.textBoxReportComErrors.Text = "";
			// 
			// labelReportComErrors
			// 
			this.labelReportComErrors.Location = new System.Drawing.Point(8, 180);
			this.labelReportComErrors.Name = "labelReportComErrors";
			this.labelReportComErrors.Size = new System.Drawing.Size(100, 16);
			this.labelReportComErrors.TabIndex = 24;
			this.labelReportComErrors.Text = "ReportComErrors";
			// 
			// textBoxFlowControl
			// 
			this.textBoxFlowControl.Location = new System.Drawing.Point(128, 148);
			this.textBoxFlowControl.Name = "textBoxFlowControl";
			this.textBoxFlowControl.ReadOnly = true;
			this.textBoxFlowControl.Size = new System.Drawing.Size(356, 20);
			this.textBoxFlowControl.TabIndex = 23;
			this.textBoxFlowControl.Text = "";
			// 
			// labelFlowControl
			// 
			this.labelFlowControl.Location = new System.Drawing.Point(8, 152);
			this.labelFlowControl.Name = "labelFlowControl";
			this.labelFlowControl.Size = new System.Drawing.Size(100, 16);
			this.labelFlowControl.TabIndex = 22;
			this.labelFlowControl.Text = "FlowControl";
			// 
			// textBoxStopBits
			// 
			this.textBoxStopBits.Location = new System.Drawing.Point(128, 120);
			this.textBoxStopBits.Name = "textBoxStopBits";
			this.textBoxStopBits.ReadOnly = true;
			this.textBoxStopBits.Size = new System.Drawing.Size(356, 20);
			this.textBoxStopBits.TabIndex = 21;
			this.textBoxStopBits.Text = "";
			// 
			// labelStopBits
			// 
			this.labelStopBits.Location = new System.Drawing.Point(8, 124);
			this.labelStopBits.Name = "labelStopBits";
			this.labelStopBits.Size = new System.Drawing.Size(100, 16);
			this.labelStopBits.TabIndex = 20;
			this.labelStopBits.Text = "Stop Bits:";
			// 
			// textBoxParity
			// 
			this.textBoxParity.Location = new System.Drawing.Point(128, 92);
			this.textBoxParity.Name = "textBoxParity";
			this.textBoxParity.ReadOnly = true;
			this.textBoxParity.Size = new System.Drawing.Size(356, 20);
			this.textBoxParity.TabIndex = 19;
			this.textBoxParity.Text = "";
			// 
			// labelParity
			// 
			this.labelParity.Location = new System.Drawing.Point(8, 96);
			this.labelParity.Name = "labelParity";
			this.labelParity.Size = new System.Drawing.Size(100, 16);
			this.labelParity.TabIndex = 18;
			this.labelParity.Text = "Parity:";
			// 
			// textBoxDataBits
			// 
			this.textBoxDataBits.Location = new System.Drawing.Point(128, 64);
			this.textBoxDataBits.Name = "textBoxDataBits";
			this.textBoxDataBits.ReadOnly = true;
			this.textBoxDataBits.Size = new System.Drawing.Size(356, 20);
			this.textBoxDataBits.TabIndex = 17;
			this.textBoxDataBits.Text = "";
			// 
			// labelDataBits
			// 
			this.labelDataBits.Location = new System.Drawing.Point(8, 68);
			this.labelDataBits.Name = "labelDataBits";
			this.labelDataBits.Size = new System.Drawing.Size(100, 16);
			this.labelDataBits.TabIndex = 16;
			this.labelDataBits.Text = "Data Bits:";
			// 
			// textBoxBaudRate
			// 
			this.textBoxBaudRate.Location = new System.Drawing.Point(128, 36);
			this.textBoxBaudRate.Name = "textBoxBaudRate";
			this.textBoxBaudRate.ReadOnly = true;
			this.textBoxBaudRate.Size = new System.Drawing.Size(356, 20);
			this.textBoxBaudRate.TabIndex = 15;
			this.textBoxBaudRate.Text = "";
			// 
			// labelBaudRate
			// 
			this.labelBaudRate.Location = new System.Drawing.Point(8, 40);
			this.labelBaudRate.Name = "labelBaudRate";
			this.labelBaudRate.Size = new System.Drawing.Size(100, 16);
			this.labelBaudRate.TabIndex = 14;
			this.labelBaudRate.Text = "Baud Rate:";
			// 
			// textBoxComID
			// 
			this.textBoxComID.Location = new System.Drawing.Point(128, 8);
			this.textBoxComID.Name = "textBoxComID";
			this.textBoxComID.ReadOnly = true;
			this.textBoxComID.Size = new System.Drawing.Size(356, 20);
			this.textBoxComID.TabIndex = 13;
			this.textBoxComID.Text = "";
			// 
			// labelComID
			// 
			this.labelComID.Location = new System.Drawing.Point(8, 12);
			this.labelComID.Name = "labelComID";
			this.labelComID.Size = new System.Drawing.Size(100, 16);
			this.labelComID.TabIndex = 12;
			this.labelComID.Text = "Com ID:";
			// 
			// tabPageChannelDiagnostics
			// 
			this.tabPageChannelDiagnostics.Controls.Add(this.buttonReset);
			this.tabPageChannelDiagnostics.Controls.Add(this.textBoxBytesRX);
			this.tabPageChannelDiagnostics.Controls.Add(this.labelRXBytes);
			this.tabPageChannelDiagnostics.Controls.Add(this.textBoxBytesTX);
			this.tabPageChannelDiagnostics.Controls.Add(this.labelTXBytes);
			this.tabPageChannelDiagnostics.Controls.Add(this.textBoxWriteFailed);
			this.tabPageChannelDiagnostics.Controls.Add(this.labelFailedWrites);
			this.tabPageChannelDiagnostics.Controls.Add(this.textBoxWriteSuccess);
			this.tabPageChannelDiagnostics.Controls.Add(this.labelSuccessfulWrites);
			this.tabPageChannelDiagnostics.Controls.Add(this.textBoxReadFailed);
			this.tabPageChannelDiagnostics.Controls.Add(this.labelFailedReads);
			this.tabPageChannelDiagnostics.Controls.Add(this.textBoxReadSuccess);
			this.tabPageChannelDiagnostics.Controls.Add(this.labelSuccessfulReads);
			this.tabPageChannelDiagnostics.Location = new System.Drawing.Point(4, 22);
			this.tabPageChannelDiagnostics.Name = "tabPageChannelDiagnostics";
			this.tabPageChannelDiagnostics.Size = new System.Drawing.Size(488, 230);
			this.tabPageChannelDiagnostics.TabIndex = 1;
			this.tabPageChannelDiagnostics.Text = "Diagnostics";
			// 
			// buttonReset
			// 
			this.buttonReset.Location = new System.Drawing.Point(412, 180);
			this.buttonReset.Name = "buttonReset";
			this.buttonReset.Size = new System.Drawing.Size(68, 23);
			this.buttonReset.TabIndex = 12;
			this.buttonReset.Text = "Reset";
			this.buttonReset.Click += new System.EventHandler(this.buttonReset_Click);
			// 
			// textBoxBytesRX
			// 
			this.textBoxBytesRX.Location = new System.Drawing.Point(128, 148);
			this.textBoxBytesRX.Name = "textBoxBytesRX";
			this.textBoxBytesRX.ReadOnly = true;
			this.textBoxBytesRX.Size = new System.Drawing.Size(356, 20);
			this.textBoxBytesRX.TabIndex = 11;
			this.textBoxBytesRX.Text = "";
			// 
			// labelRXBytes
			// 
			this.labelRXBytes.Location = new System.Drawing.Point(8, 152);
			this.labelRXBytes.Name = "labelRXBytes";
			this.labelRXBytes.Size = new System.Drawing.Size(100, 16);
			this.labelRXBytes.TabIndex = 10;
			this.labelRXBytes.Text = "RX Bytes";
			// 
			// textBoxBytesTX
			// 
			this.textBoxBytesTX.Location = new System.Drawing.Point(128, 120);
			this.textBoxBytesTX.Name = "textBoxBytesTX";
			this.textBoxBytesTX.ReadOnly = true;
			this.textBoxBytesTX.Size = new System.Drawing.Size(356, 20);
			this.textBoxBytesTX.TabIndex = 9;
			this.textBoxBytesTX.Text = "";
			// 
			// labelTXBytes
			// 
			this.labelTXBytes.Location = new System.Drawing.Point(8, 124);
			this.labelTXBytes.Name = "labelTXBytes";
			this.labelTXBytes.Size = new System.Drawing.Size(100, 16);
			this.labelTXBytes.TabIndex = 8;
			this.labelTXBytes.Text = "TX Bytes";
			// 
			// textBoxWriteFailed
			// 
			this.textBoxWriteFailed.Location = new System.Drawing.Point(128, 92);
			this.textBoxWriteFailed.Name = "textBoxWriteFailed";
			this.textBoxWriteFailed.ReadOnly = true;
			this.textBoxWriteFailed.Size = new System.Drawing.Size(356, 20);
			this.textBoxWriteFailed.TabIndex = 7;
			this.textBoxWriteFailed.Text = "";
			// 
			// labelFailedWrites
			// 
			this.labelFailedWrites.Location = new System.Drawing.Point(8, 96);
			this.labelFailedWrites.Name = "labelFailedWrites";
			this.labelFailedWrites.Size = new System.Drawing.Size(100, 16);
			this.labelFailedWrites.TabIndex = 6;
			this.labelFailedWrites.Text = "Failed Writes:";
			// 
			// textBoxWriteSuccess
			// 
			this.textBoxWriteSuccess.Location = new System.Drawing.Point(128, 64);
			this.textBoxWriteSuccess.Name = "textBoxWriteSuccess";
			this.textBoxWriteSuccess.ReadOnly = true;
			this.textBoxWriteSuccess.Size = new System.Drawing.Size(356, 20);
			this.textBoxWriteSuccess.TabIndex = 5;
			this.textBoxWriteSuccess.Text = "";
			// 
			// labelSuccessfulWrites
			// 
			this.labelSuccessfulWrites.Location = new System.Drawing.Point(8, 68);
			this.labelSuccessfulWrites.Name = "labelSuccessfulWrites";
			this.labelSuccessfulWrites.Size = new System.Drawing.Size(100, 16);
			this.labelSuccessfulWrites.TabIndex = 4;
			this.labelSuccessfulWrites.Text = "Successful Writes:";
			// 
			// textBoxReadFailed
			// 
			this.textBoxReadFailed.Location = new System.Drawing.Point(128, 36);
			this.textBoxReadFailed.Name = "textBoxReadFailed";
			this.textBoxReadFailed.ReadOnly = true;
			this.textBoxReadFailed.Size = new System.Drawing.Size(356, 20);
			this.textBoxReadFailed.TabIndex = 3;
			this.textBoxReadFailed.Text = "";
			// 
			// labelFailedReads
			// 
			this.labelFailedReads.Location = new System.Drawing.Point(8, 40);
			this.labelFailedReads.Name = "labelFailedReads";
			this.labelFailedReads.Size = new System.Drawing.Size(100, 16);
			this.labelFailedReads.TabIndex = 2;
			this.labelFailedReads.Text = "Failed Reads:";
			// 
			// textBoxReadSuccess
			// 
			this.textBoxReadSuccess.Location = new System.Drawing.Point(128, 8);
			this.textBoxReadSuccess.Name = "textBoxReadSuccess";
			this.textBoxReadSuccess.ReadOnly = true;
			this.textBoxReadSuccess.Size = new System.Drawing.Size(356, 20);
			this.textBoxReadSuccess.TabIndex = 1;
			this.textBoxReadSuccess.Text = "";
			// 
			// labelSuccessfulReads
			// 
			this.labelSuccessfulReads.Location = new System.Drawing.Point(8, 12);
			this.labelSuccessfulReads.Name = "labelSuccessfulReads";
			this.labelSuccessfulReads.Size = new System.Drawing.Size(100, 16);
			this.labelSuccessfulReads.TabIndex = 0;
			this.labelSuccessfulReads.Text = "Successful Reads:";
			// 
			// tabPageRTSManual
			// 
			this.tabPageRTSManual.Controls.Add(this.textBoxRTSLinePollDelay);
			this.tabPageRTSManual.Controls.Add(this.labelRTSLinePollDelay);
			this.tabPageRTSManual.Controls.Add(this.textBoxRTSLineDrop);
			this.tabPageRTSManual.Controls.Add(this.labelRTSLineDrop);
			this.tabPageRTSManual.Controls.Add(this.textBoxRTSLineRaise);
			this.tabPageRTSManual.Controls.Add(this.labelRTSLineRaise);
			this.tabPageRTSManual.Location = new System.Drawing.Point(4, 22);
			this.tabPageRTSManual.Name = "tabPageRTSManual";
			this.tabPageRTSManual.Size = new System.Drawing.Size(488, 230);
			this.tabPageRTSManual.TabIndex = 3;
			this.tabPageRTSManual.Text = "RTS Manual";
			// 
			// textBoxRTSLinePollDelay
			// 
			this.textBoxRTSLinePollDelay.Location = new System.Drawing.Point(128, 64);
			this.textBoxRTSLinePollDelay.Name = "textBoxRTSLinePollDelay";
			this.textBoxRTSLinePollDelay.ReadOnly = true;
			this.textBoxRTSLinePollDelay.Size = new System.Drawing.Size(356, 20);
			this.textBoxRTSLinePollDelay.TabIndex = 23;
			this.textBoxRTSLinePollDelay.Text = "";
			// 
			// labelRTSLinePollDelay
			// 
			this.labelRTSLinePollDelay.Location = new System.Drawing.Point(8, 68);
			this.labelRTSLinePollDelay.Name = "labelRTSLinePollDelay";
			this.labelRTSLinePollDelay.Size = new System.Drawing.Size(104, 16);
			this.labelRTSLinePollDelay.TabIndex = 22;
			this.labelRTSLinePollDelay.Text = "Rts Line Poll Delay:";
			// 
			// textBoxRTSLineDrop
			// 
			this.textBoxRTSLineDrop.Location = new System.Drawing.Point(128, 36);
			this.textBoxRTSLineDrop.Name = "textBoxRTSLineDrop";
			this.textBoxRTSLineDrop.ReadOnly = true;
			this.textBoxRTSLineDrop.Size = new System.Drawing.Size(356, 20);
			this.textBoxRTSLineDrop.TabIndex = 21;
			this.textBoxRTSLineDrop.Text = "";
			// 
			// labelRTSLineDrop
			// 
			this.labelRTSLineDrop.Location = new System.Drawing.Point(8, 40);
			this.labelRTSLineDrop.Name = "labelRTSLineDrop";
			this.labelRTSLineDrop.Size = new System.Drawing.Size(100, 16);
			this.labelRTSLineDrop.TabIndex = 20;
			this.labelRTSLineDrop.Text = "RTS Line Drop:";
			// 
			// textBoxRTSLineRaise
			// 
			this.textBoxRTSLineRaise.Location = new System.Drawing.Point(128, 8);
			this.textBoxRTSLineRaise.Name = "textBoxRTSLineRaise";
			this.textBoxRTSLineRaise.ReadOnly = true;
			this.textBoxRTSLineRaise.Size = new System.Drawing.Size(356, 20);
			this.textBoxRTSLineRaise.TabIndex = 19;
			this.textBoxRTSLineRaise.Text = "";
			// 
			// labelRTSLineRaise
			// 
			this.labelRTSLineRaise.Location = new System.Drawing.Point(8, 12);
			this.labelRTSLineRaise.Name = "labelRTSLineRaise";
			this.labelRTSLineRaise.Size = new System.Drawing.Size(100, 16);
			this.labelRTSLineRaise.TabIndex = 18;
			this.labelRTSLineRaise.Text = "RTS Line Raise:";
			// 
			// ClientAceRalneFenChannelSettings
			// 
			this.Controls.Add(this.tabControl);
			this.Name = "ClientAceRalneFenChannelSettings";
			this.Size = new System.Drawing.Size(496, 256);
			this.tabControl.ResumeLayout(false);
			this.tabPageChannelSettings.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.numUpDownDutyCyle)).EndInit();
			this.tabPageUnsolicitedEncapsulation.ResumeLayout(false);
			this.tabPageSerialBased.ResumeLayout(false);
			this.tabPageChannelDiagnostics.ResumeLayout(false);
			this.tabPageRTSManual.ResumeLayout(false);
			this.ResumeLayout(false);

		}
		#endregion

		#region Interface methods

		/***************************************************************************************//***
		Implementation of Interface ISupportInitialize. Signals the object that initialization is
		starting.
		*******************************************************************************************/
		public void BeginInit()
		{
		}

		/***************************************************************************************//***
		<para /> Implementation of Interface ISupportInitialize.
		<para /> Signals the object that initialization is complete.
		
		Performs of all required steps to connects the OPC server.
		*******************************************************************************************/
		public void EndInit()
		{
			// Don't connect in design-time
			if(DesignMode) 
			{
				return;
			}

			// Without a channel name no tag names can be formed, so the control does not connect
			// at all and only shows a warning.
			if(ChannelName==null || ChannelName.Length==0)
			{
				string text = Name;
				if(text==null || text.Length==0)
				{
					text = "ClientAceRalneFenChannelSettings";
				}

				string headline	= m_NoChannelNameHeadline + text;
				string msg			= string.Format(m_NoChannelNameText, text);
				MessageBox.Show(msg, headline, MessageBoxButtons.OK, MessageBoxIcon.Warning);
			}
			else
			{
				try
				{
					// Connecting needs a parent container, so a control with no parent stays
					// offline without any message. The DesignMode check repeats the early return
					// above.
					if(Parent != null && !DesignMode)
					{
						m_ServerMgt = new Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt();
						
						textBoxChannelName.Text = ChannelName;
						bool differentVersion	= false;

						string prgID	= ProgID;
						// The plain default ProgID gets the CLSID appended to it. A custom ProgID
						// is used exactly as given.
						if(prgID==ProgID_const)
						{
							prgID			= ProgID_CLSID;
						}

						string url	= Praefix + m_NodeName + "/" + prgID;
						ConnectInfo connectInfo	= new ConnectInfo("en-US", true, true, 0);
						m_ServerMgt.Connect(url, 0, ref connectInfo, out differentVersion);

						// Register the Callback method
						m_ServerMgt.DataChanged += new Fenvovo.ClientAce.OpcDaClientInternal.DaServerMgt.DataChangedEventHandler(this.server_DataChanged);
					
						// The channel counts as valid if at least one of its four settings tags
						// exists on the server. If none do, the name is treated as wrong and the
						// server connection is closed.
						if(!InitChannelSettingsSubscription())
						{
							m_ServerMgt.Disconnect();

							string text = Name;
							if(text==null || text.Length==0)
							{
								text = "ClientAceRalneFenChannelSettings";
							}

							string headline	= m_NoChannelNameHeadline + text;
							string msg			= string.Format(m_WrongChannelNameText, text);
							MessageBox.Show(msg, headline, MessageBoxButtons.OK, MessageBoxIcon.Warning);
						}
						else
						{
							// The diagnostic items are only built here. They are added to the
							// subscription only when diagnostics get enabled.
							CreateDiagnosticItems();
							
							CreateSerialItems();
							AddSerialItems();

							CreateRTSManualItems();
							AddRTSManualItems();

							CreateUnsolicitedEncapsulationItems();
							AddUnsolicitedEncapsulationItems();

							// Each device gets its own tab that shares the same server and
							// subscription handle. The tab pages are appended after the optional
							// pages added above.
							StringCollection devices = GetAllDevices();

							foreach(string device in devices)
							{
                DeviceControl deviceControl = new DeviceControl(m_ServerMgt, ChannelName, device, m_ServerSubscription);
							  deviceControl.Dock	= System.Windows.Forms.DockStyle.Fill;
								deviceControl.Location = new System.Drawing.Point(0, 0);

								TabPage tabPage		= new TabPage(device);
								tabPage.Location	= new System.Drawing.Point(4, 22);
								tabPage.Name			= "tabPage" + device;
								tabPage.Size			= new System.Drawing.Size(344, 198);
								tabPage.TabIndex	= tabControl.TabPages.Count;

								tabControl.Controls.Add(tabPage);

								tabPage.Controls.Add(deviceControl); 
							}
						}
					}
				}
				catch(Exception ex)
				{
					// Connection errors are shown in the read-only channel name box instead of a
					// dialog.
					textBoxChannelName.Text = ex.Message;
				}
				finally
				{
					// This runs even on failure, so Channel Settings is always the page shown at
					// the end.
					tabControl.SelectedTab = tabPageChannelSettings;
				}
			}
		}

		#endregion

		#region private methods

		/***************************************************************************************//***
		<para /> Tries to initiate the server subscription with the Tags for: 
		<list type="bullet">

		<item> <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.comboBoxNetworkAdapter">
		NetworkAdapter</see>, </item>
		
		<item> <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.AvailableNetworkAdapters">
		AvailableNetworkAdapters</see>, </item>

		<item><see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.numUpDownDutyCyle">
		DutyCycle</see> </item>

		<item> and <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.checkBoxEnableDiagnostics">
		EnableDiagnostics</see>. </item>

		</list>

		<returns> True if at least one of the items was subscribed successfully. </returns>
		*******************************************************************************************/
		private bool InitChannelSettingsSubscription()
		{
			bool retVal = false;
			int revisedPublishingRate;
			int subscriptionHandle				= 0;

			// Initialize items
			ItemIdentifier[] items = new ItemIdentifier[4];
			
			items[1] = new ItemIdentifier();
			items[1].ItemName	= ChannelName + NetworkAdapter;
			// The ClientHandle holds the target control itself, so CallbackMethod can route each
			// value by the type of that handle.
			items[1].ClientHandle = comboBoxNetworkAdapter;
			items[1].DataType = typeof(string);

			// The adapter list comes first, so the adapter that follows it can be selected.
			items[0] = new ItemIdentifier();
			items[0].ItemName	= ChannelName + AvailableNetworkAdapters;
			// A string handle marks the adapter list, because it has no control of its own and has
			// to be parsed before it is shown.
			items[0].ClientHandle = AvailableNetworkAdapters;
			items[0].DataType = typeof(string[]);

			items[2] = new ItemIdentifier();
			items[2].ItemName	= ChannelName + DutyCycle;
			items[2].ClientHandle = numUpDownDutyCyle;
			items[2].DataType = typeof(int);

			items[3] = new ItemIdentifier();
			items[3].ItemName	= ChannelName + EnableDiagnostics;
			items[3].ClientHandle = checkBoxEnableDiagnostics;
			items[3].DataType = typeof(bool);

			// Create the subscription
			m_ServerMgt.Subscribe(0, false, UpdateRate, out revisedPublishingRate, 0.0f, ref items, out subscriptionHandle);
			m_ServerSubscription = subscriptionHandle;

			// Evaluate if the subscription is successful created
			foreach (ItemIdentifier item in items)
			{
				// Only the result of each item is checked, not the return code of Subscribe.
				if (item.ResultID.Succeeded)
				{
					retVal = true;
				}
			}

			// Return result (false if subscription cannot be created)
			return retVal;
		}

		/***************************************************************************************//***
		Requests all tags dedicated for diagnostics and adds them to
		<see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.m_DiagnosticsItems">
		m_DiagnosticsItems</see>.
		*******************************************************************************************/
		private void CreateDiagnosticItems()
		{
			m_DiagnosticsItems = new ItemIdentifier[6];
			
			m_DiagnosticsItems[0]	= new ItemIdentifier();
			m_DiagnosticsItems[0].ItemName		= ChannelName + ReadsSuccessful;
			m_DiagnosticsItems[0].ClientHandle	= textBoxReadSuccess;
			m_DiagnosticsItems[0].DataType		= typeof(string);

			m_DiagnosticsItems[1]	= new ItemIdentifier();
			m_DiagnosticsItems[1].ItemName		= ChannelName + ReadsFailed;
			m_DiagnosticsItems[1].ClientHandle	= textBoxReadFailed;
			m_DiagnosticsItems[1].DataType		= typeof(string);

			m_DiagnosticsItems[2]	= new ItemIdentifier();
			m_DiagnosticsItems[2].ItemName		= ChannelName + WritesSuccessful;
			m_DiagnosticsItems[2].ClientHandle	= textBoxWriteSuccess;
			m_DiagnosticsItems[2].DataType		= typeof(string);

			m_DiagnosticsItems[3]	= new ItemIdentifier();
			m_DiagnosticsItems[3].ItemName		= ChannelName + WritesFailed;
			m_DiagnosticsItems[3].ClientHandle	= textBoxWriteFailed;
			m_DiagnosticsItems[3].DataType		= typeof(string);

			m_DiagnosticsItems[4]	= new ItemIdentifier();
			m_DiagnosticsItems[4].ItemName		= ChannelName + BytesRX;
			m_DiagnosticsItems[4].ClientHandle	= textBoxBytesRX;
			m_DiagnosticsItems[4].DataType		= typeof(string);

			m_DiagnosticsItems[5]	= new ItemIdentifier();
			m_DiagnosticsItems[5].ItemName		= ChannelName + BytesTX;
			m_DiagnosticsItems[5].ClientHandle	= textBoxBytesTX;
			m_DiagnosticsItems[5].DataType		= typeof(string);
		}

		/***************************************************************************************//***
		Adds or Removes all items belongs to <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.m_DiagnosticsItems">
		m_DiagnosticsItems</see> to the <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.m_ServerSubscription">
		server subscription</see>.

		<param name="addItems"> True to add the items false to remove the items. </param>
		*******************************************************************************************/
		private void AddDiagnosticItems(bool addItems)
		{
			try
			{
				// add items
				if (addItems)
				{
					m_ServerMgt.SubscriptionAddItems(m_ServerSubscription, ref m_DiagnosticsItems);
				}
				// remove items			
				else
				{
					m_ServerMgt.SubscriptionRemoveItems(m_ServerSubscription, ref m_DiagnosticsItems);
				}
			}
			catch (Exception ex)
			{
				OpenErrorMessageBox("Error at changing diagnostic settings:" + ex.Message);
			}
		}

		/***************************************************************************************//***
		Requests all tags dedicated for the serial communication and adds them to
		<see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.m_SerialItems">
		m_SerialItems</see>.
		*******************************************************************************************/
		private void CreateSerialItems()
		{
			m_SerialItems = new ItemIdentifier[7];
			
			m_SerialItems[0]	= new ItemIdentifier();
			m_SerialItems[0].ItemName		= ChannelName + ComId;
			m_SerialItems[0].ClientHandle	= textBoxComID;
			m_SerialItems[0].DataType		= typeof(string);

			m_SerialItems[1]	= new ItemIdentifier();
			m_SerialItems[1].ItemName		= ChannelName + BaudRate;
			m_SerialItems[1].ClientHandle	= textBoxBaudRate;
			m_SerialItems[1].DataType		= typeof(string);

			m_SerialItems[2]	= new ItemIdentifier();
			m_SerialItems[2].ItemName		= ChannelName + DataBits;
			m_SerialItems[2].ClientHandle	= textBoxDataBits;
			m_SerialItems[2].DataType		= typeof(string);

			m_SerialItems[3]	= new ItemIdentifier();
			m_SerialItems[3].ItemName		= ChannelName + Parity;
			m_SerialItems[3].ClientHandle	= textBoxParity;
			m_SerialItems[3].DataType		= typeof(string);

			m_SerialItems[4]	= new ItemIdentifier();
			m_SerialItems[4].ItemName		= ChannelName + StopBits;
			m_SerialItems[4].ClientHandle	= textBoxStopBits;
			m_SerialItems[4].DataType		= typeof(string);

			m_SerialItems[5]	= new ItemIdentifier();
			m_SerialItems[5].ItemName		= ChannelName + FlowControl;
			m_SerialItems[5].ClientHandle	= textBoxFlowControl;
			m_SerialItems[5].DataType		= typeof(string);

			m_SerialItems[6]	= new ItemIdentifier();
			m_SerialItems[6].ItemName		= ChannelName + ReportComErrors;
			m_SerialItems[6].ClientHandle	= textBoxReportComErrors;
			m_SerialItems[6].DataType		= typeof(bool);
		}

		/***************************************************************************************//***
		<para /> Gets the serial items from the OPC server. Checks if they exist and adds them to the
		server subscription. Adds <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.tabPageSerialBased">
		tabPageSerialBased</see> to <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.tabControl">
		tabControl</see> if serial items exist else removes it from the tab host.
		*******************************************************************************************/
		private void AddSerialItems()
		{
			ReturnCode retCode = ReturnCode.Succeeded;
			try
			{
				ItemProperties[] itemProps;
				// Property 5 is requested only to find out whether the tags exist for this
				// channel. The returned properties are not used, and a failure hides the tab page.
				retCode = m_ServerMgt.GetProperties(ref m_SerialItems, m_PropertyIDs, false, false, out itemProps);

				if (retCode == ReturnCode.Succeeded)
				{
					// Try to add serial items to subscription.
					retCode = m_ServerMgt.SubscriptionAddItems(m_ServerSubscription, ref m_SerialItems);
				}
			}
			catch (Exception ex)
			{
				string msg = ex.Message;
				// Any exception is treated as meaning the channel has no serial settings, so the
				// tab page is removed without telling the user.
				retCode = ReturnCode.Failure;
			}
			finally
			{
				if (retCode == ReturnCode.Succeeded)
				{
					if (!tabControl.TabPages.Contains(this.tabPageSerialBased))
					{
						tabControl.TabPages.Add(this.tabPageSerialBased);
					}
				}
				else
				{
					// Remove does nothing if the page is not in the collection.
					tabControl.TabPages.Remove(this.tabPageSerialBased);
				}
			}
		}

		/***************************************************************************************//***
		Requests all tags dedicated for serial RTS manual mode and adds them to
		<see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.m_RTSManualItems">
		m_RTSManualItems</see>.
		*******************************************************************************************/
		private void CreateRTSManualItems()
		{
			m_RTSManualItems = new ItemIdentifier[3];
			
			m_RTSManualItems[0]	= new ItemIdentifier();
			m_RTSManualItems[0].ItemName		= ChannelName + RtsLineRaise;
			m_RTSManualItems[0].ClientHandle	= textBoxRTSLineRaise;
			m_RTSManualItems[0].DataType		= typeof(string);

			m_RTSManualItems[1]	= new ItemIdentifier();
			m_RTSManualItems[1].ItemName		= ChannelName + RtsLineDrop;
			m_RTSManualItems[1].ClientHandle	= textBoxRTSLineDrop;
			m_RTSManualItems[1].DataType		= typeof(string);

			m_RTSManualItems[2]	= new ItemIdentifier();
			m_RTSManualItems[2].ItemName		= ChannelName + RtsLinePollDelay;
			m_RTSManualItems[2].ClientHandle	= textBoxRTSLinePollDelay;
			m_RTSManualItems[2].DataType		= typeof(string);
		}

		/***************************************************************************************//***
		<para /> Gets the serial RTS manual items from the OPC server. Checks if they exist and adds
		them to the server subscription. Adds <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.tabPageRTSManual">
		tabPageRTSManual</see> to <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.tabControl">
		tabControl</see> if serial RTS manual items exist else removes it from the tab host.
		*******************************************************************************************/
		private void AddRTSManualItems()
		{
			ReturnCode retCode = ReturnCode.Succeeded;
			try
			{
				ItemProperties[] itemProps;
				// The same existence check as for the serial items. It decides whether the RTS
				// Manual page is shown.
				retCode = m_ServerMgt.GetProperties(ref m_RTSManualItems, m_PropertyIDs, false, false, out itemProps);

				if (retCode == ReturnCode.Succeeded)
				{
					// Try to add RTS manual items to subscription.
					retCode = m_ServerMgt.SubscriptionAddItems(m_ServerSubscription, ref m_RTSManualItems);
				}
			}
			catch (Exception ex)
			{
				string msg = ex.Message;
				retCode = ReturnCode.Failure;
			}
			finally
			{
				if (retCode == ReturnCode.Succeeded)
				{
					if (!tabControl.TabPages.Contains(this.tabPageRTSManual))
					{
						tabControl.TabPages.Add(this.tabPageRTSManual);
					}
				}
				else
				{
					tabControl.TabPages.Remove(this.tabPageRTSManual);
				}
			}
		}
		/***************************************************************************************//***
		Requests all tags dedicated for Unsolicited Encapsulation Settings and adds them to
		<see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.m_UnsolicitedEncapsulationItems">
		m_UnsolicitedEncapsulationItems</see>.
		*******************************************************************************************/
		private void CreateUnsolicitedEncapsulationItems()
		{
			m_UnsolicitedEncapsulationItems = new ItemIdentifier[2];
			
			m_UnsolicitedEncapsulationItems[0]	= new ItemIdentifier();
			m_UnsolicitedEncapsulationItems[0].ItemName		= ChannelName + UnsolicitedEncapsulationPort;
			m_UnsolicitedEncapsulationItems[0].ClientHandle	= textBoxUnsolicitedEncapsulationPort;
			m_UnsolicitedEncapsulationItems[0].DataType		= typeof(string);

			m_UnsolicitedEncapsulationItems[1]	= new ItemIdentifier();
			m_UnsolicitedEncapsulationItems[1].ItemName		= ChannelName + UnsolicitedEncapsulationProtocol;
			m_UnsolicitedEncapsulationItems[1].ClientHandle	= textBoxUnsolicitedEncapsulationProtocol;
			m_UnsolicitedEncapsulationItems[1].DataType		= typeof(string);
		}

		/***************************************************************************************//***
		<para /> Gets the unsolicited encapsulation items from the OPC server. Checks if they exist
		and adds them to the server subscription. Adds <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.tabPageUnsolicitedEncapsulation">
		tabPageUnsolicitedEncapsulation</see> to <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.tabControl">
		tabControl</see> if the items exist else removes it from the tab host.
		*******************************************************************************************/
		private void AddUnsolicitedEncapsulationItems()
		{
			ReturnCode retCode = ReturnCode.Succeeded;
			try
			{
				ItemProperties[] itemProps;
				// The same existence check. It decides whether the Unsolicited Encapsulation page
				// is shown.
				retCode = m_ServerMgt.GetProperties(ref m_UnsolicitedEncapsulationItems, m_PropertyIDs, false, false, out itemProps);

				if (retCode == ReturnCode.Succeeded)
				{
					// Try to add unsolicited encapsulation items to subscription.
					retCode = m_ServerMgt.SubscriptionAddItems(m_ServerSubscription, ref m_UnsolicitedEncapsulationItems);
				}
			}
			catch (Exception ex)
			{
				string msg = ex.Message;
				retCode = ReturnCode.Failure;
			}
			finally
			{
				if (retCode == ReturnCode.Succeeded)
				{
					if (!tabControl.TabPages.Contains(this.tabPageUnsolicitedEncapsulation))
					{
						tabControl.TabPages.Add(this.tabPageUnsolicitedEncapsulation);
					}
				}
				else
				{
					tabControl.TabPages.Remove(this.tabPageUnsolicitedEncapsulation);
				}
			}
		}
		/***************************************************************************************//***
		Requests all devices which belongs to the Fenvovo.RalneFen.V4 channel.
		
		<returns> Collection Of device names. </returns>
		*******************************************************************************************/
		private StringCollection GetAllDevices()
		{
			StringCollection devices = new StringCollection();
			BrowseElement[]	foundElements = null;
			string cont = string.Empty;
			try
			{
				// Get all branches of the requested Node
				do 
				{
					bool isFlat = false;
					// Browsing is continued until the server returns an empty continuation point,
					// so results are collected across all pages.
					m_ServerMgt.Browse(ChannelName, string.Empty, ref cont, 0, BrowseFilter.Branch, null, false, false, out foundElements, out isFlat);

					foreach (BrowseElement foundElement in foundElements)
					{
						// We are not interested in these special branches
						if (foundElement.Name != "_System" && foundElement.Name != "_Statistics")
						{
							// _System and _Statistics are channel-level tag groups rather than
							// devices, so they get no device tab.
							devices.Add(foundElement.Name);
						}
					}
				} 
				while (cont != string.Empty);
			}
			catch (Exception ex)
			{
				// On an error the devices found so far are still returned.
				OpenErrorMessageBox("Error getting devices:" + ex.Message);
			}

			return devices;
		}

		/***************************************************************************************//***
		<para /> Handler to server callback.
		
		Marshals the data change to the UI thread. Exceptions are ignored.
		*******************************************************************************************/
		private void server_DataChanged(int clientSubscription, bool allQualitiesGood, bool noErrors, ItemValueCallback[] items)
		{
			try
			{
				lock (m_AsyncCallbacks.SyncRoot)
				{
					// The server raises DataChanged on its own thread, so the update is marshalled
					// to the UI thread with BeginInvoke. Each IAsyncResult is queued under the
					// lock so CallbackMethod can later complete it with EndInvoke. BeginInvoke
					// throws if the window handle does not exist yet or is already gone, and such
					// updates are dropped.
					m_AsyncCallbacks.Add(this.BeginInvoke(m_CallbackDelegate, new object[] { clientSubscription, allQualitiesGood, noErrors, items }));
				}
			}
			catch(Exception)
			{
				// Simply ignore the exception.
			}
		}

		/***************************************************************************************//***
		<para /> Returns all asynchronous server callbacks to the current thread.
		
		Updates the controls with the received values.
		<param name="clientSubscription"> Handle to OPC subscription. </param>
		<param name="allQualitiesGood"> True if all data qualities are good. </param>
		<param name="noErrors">True if no sync. Read of a new subscription failed. </param>
		<param name="items"> An array of items . </param>
		*******************************************************************************************/
		private void CallbackMethod(int clientSubscription, bool allQualitiesGood, bool noErrors, ItemValueCallback[] items)
		{
			lock (m_AsyncCallbacks.SyncRoot)
			{
				// The queue is completed in FIFO order. It completes the oldest pending call,
				// which is not necessarily the one running now. At most one entry is removed per
				// callback, so the list stays bounded by the number of callbacks still waiting.
				if (m_AsyncCallbacks.Count > 0)
				{
					
					IAsyncResult res = m_AsyncCallbacks[0] as IAsyncResult;
					// EndInvoke on a call that is still running on this same thread would block,
					// so the oldest entry (usually this very callback) is ended only once finished.
					if(res.IsCompleted)
						this.EndInvoke(res);
					m_AsyncCallbacks.Remove(res);
					res = null;
				}
			}

			// Process the callback .....
			try
			{
				// Each item is dispatched by the runtime type of its ClientHandle, which is the
				// control the subscribing code stored. TextBox is tested first because most items
				// use it. The available adapters item is the only one whose handle is a string,
				// and the match is by string value.
				foreach (ItemValueCallback item in items)
				{
          TextBox textBox = item.ClientHandle as TextBox;
				  if (textBox != null)
					{
						// Counters and serial settings are shown as text whatever their declared
						// DataType, including the bool ReportComErrors item. A null Value (bad
						// quality or an item error) shows as empty text.
						textBox.Text = System.Convert.ToString(item.Value);
					}
					else
					{
						NumericUpDown numUpDown = item.ClientHandle as NumericUpDown;
						if(numUpDown!= null)
						{
							// If the server reports a duty cycle outside the 1..10 range of the
							// control, the Value setter throws. The rest of the batch is then lost
							// in the catch.
							numUpDown.Value = Convert.ToDecimal(item.Value);
						}
						else
						{
							ComboBox comboBox = item.ClientHandle as ComboBox;
							if(comboBox != null)
							{
								// Setting SelectedItem raises SelectedIndexChanged, which writes
								// the adapter straight back to the server. If the value is not in
								// the list yet, the selection does not change until the list comes.
								m_NetworkAdapter = item.Value;
								comboBox.SelectedItem = item.Value;
							}
							else
							{
								string controlHandle = item.ClientHandle as string;
								if(controlHandle == AvailableNetworkAdapters)
								{
									ArrayList avAdapters = new ArrayList();
									GetAdapters(0, item.Value is string[] ? string.Join(";", (string[])item.Value) : item.Value.ToString(), avAdapters);
									// The list is appended to and never cleared, so each new
									// update of the available adapters adds the entries again as
									// duplicates. Because the combo box is DropDownList, the
									// NetworkAdapter value only shows once its name is in this
									// list, so the adapter last sent is selected again here.
									comboBoxNetworkAdapter.Items.AddRange((object[])avAdapters.ToArray(typeof(string)));
									comboBoxNetworkAdapter.SelectedItem = m_NetworkAdapter;
								}
								else
								{
									CheckBox checkBox = item.ClientHandle as CheckBox;
									// The type check keeps a non-bool value from throwing on the
									// cast. Setting Checked fires CheckedChanged, which writes
									// EnableDiagnostics back to the server and adds or removes the
									// diagnostic items again.
									if(checkBox != null && item.Value.GetType() == typeof(bool))
									{
										checkBox.Checked = (bool)item.Value;
									}
								}
							}
						}
					}
				}
			}
			catch (Exception)
			{
				// simply ignore the exception.
			}
		}

		/***************************************************************************************//***
		Splits a value list to an array and adds it to an <see cref="System.Collections">
		ArrayList</see>.
		
		<param name="startIndex"> Specify the starting index (must be 0). </param>
		<param name="value"> Assigned OPC item value as value list. </param>		
		<param name="adapters"> Holds the splitted value. </param>
		*******************************************************************************************/
		private void GetAdapters(int startIndex, string value, ArrayList adapters)
		{
			// For example, "Default;Ethernet 2" gives "Default" and "Ethernet 2". An empty value
			// gives one empty entry, and startIndex is never used.
			string[] strArray = value.Split(';');

			foreach (string str in strArray)
			{
				adapters.Add(str);
			}
		}

		/***************************************************************************************//***
		<para /> Shows or hides the diagnostics tab page depending on the
		<see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.checkBoxEnableDiagnostics">
		status</see>, writes the item
		<see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.EnableDiagnostics">
		EnableDiagnostics</see> and adds or removes the diagnostic items of the subscription.
		
		<param name="sender">Sender object. </param>
		<param name="e">Event arguments. </param>
		*******************************************************************************************/
		private void checkBoxEnableDiagnostics_CheckedChanged(object sender, System.EventArgs e)
		{
			if (checkBoxEnableDiagnostics.Checked)
			{
				if (!tabControl.TabPages.Contains(this.tabPageChannelDiagnostics))
				{
					ArrayList tempTabPages = new ArrayList();
					
					// Copy current tab pages to array
					foreach (TabPage tabPage in new ArrayList(tabControl.TabPages))
					{
						// Channel Settings is left in place so the Diagnostics page ends up
						// second. Every other page, device tabs included, is taken out and put
						// back behind it in its old order.
						if (tabPage != this.tabPageChannelSettings)
						{
							tempTabPages.Add(tabPage);
						
							// Remove to avoid dublicates
							tabControl.TabPages.Remove(tabPage);
						}
					}
					
					// at first enter the diagnostics tabpage
					tabControl.TabPages.Add(this.tabPageChannelDiagnostics);
					
					// add array of tabpages again
					tabControl.TabPages.AddRange((TabPage[])tempTabPages.ToArray(typeof(TabPage)));
				}
			}
			else
			{
				tabControl.TabPages.Remove(this.tabPageChannelDiagnostics);
				// Selecting Channel Settings gives the tab control a valid page after the
				// Diagnostics page is removed, even when that page was the one shown.
				tabControl.SelectedTab = tabPageChannelSettings;
			}
			// This also runs when the box was set from a server callback, which causes a redundant
			// write of the value that was just read.
			WriteItem(ChannelName + EnableDiagnostics, checkBoxEnableDiagnostics.Checked);
			// Adding the same items to the subscription more than once, or removing items that
			// were never added, is left to the server to handle. Any error shows in a message box.
			AddDiagnosticItems(checkBoxEnableDiagnostics.Checked);
		}

		/***************************************************************************************//***
		<para /> Press the <particle>Reset</particle> button in the tab <particle>Diagnostics</particle>
		to write the channel item <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.Reset">
		Reset</see>.
		
		<param name="sender">Sender object. </param>
		<param name="e">Event arguments. </param>
		*******************************************************************************************/
		private void buttonReset_Click(object sender, System.EventArgs e)
		{
			WriteItem(ChannelName + Reset, true);
		}

		/***************************************************************************************//***
		<para /> Press the <particle>X</particle> button located in the Tab <particle>Channel
		Settings</particle> to write the channel item <see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.DutyCycle">
		DutyCycle</see>.
		
		<param name="sender">Sender object. </param>
		<param name="e">Event arguments. </param>
		*******************************************************************************************/
		private void buttonDutyCycle_Click(object sender, System.EventArgs e)
		{
			// The control limits the value to 1..10, and the decimal converts to int without loss.
			WriteItem(ChannelName + DutyCycle, System.Convert.ToInt32(numUpDownDutyCyle.Value));
		}

		/***************************************************************************************//***
		<para /> Chooses a network adapter to write the channel item
		<see cref="Fenvovo.ClientAce.DraleLin.ClientAceRalneFenChannelSettings.NetworkAdapter">
		NetworkAdapter</see>.
		
		<param name="sender">Sender object. </param>
		<param name="e">Event arguments. </param>
		*******************************************************************************************/
		private void comboBoxNetworkAdapter_SelectedIndexChanged(object sender, System.EventArgs e)
		{
			// Text is used instead of SelectedItem. In a DropDownList both hold the chosen entry.
			WriteItem(ChannelName + NetworkAdapter, comboBoxNetworkAdapter.Text);
		}

		/***************************************************************************************//***
		Writes the item <b><c>name</c></b> = <b><c>value</c></b> to the OPC server.
		
		<param name="name"> Name of the item. </param>
		<param name="value"> Object to be written. </param>
		*******************************************************************************************/
		private void WriteItem(string name, object value)
		{
			// Write
			ItemIdentifier[] items = new ItemIdentifier[1];
			items[0] = new ItemIdentifier();
			items[0].ItemName = name;
			ItemValue[] values = new ItemValue[1];
			values[0] = new ItemValue();
			values[0].Value		= value;

			string message = string.Empty;
			try 
			{
				m_ServerMgt.Write(ref items, values);
				// The write can fail per item without throwing. The ResultID name is then shown as
				// the error.
				if (!items[0].ResultID.Succeeded)
				{
					message = items[0].ResultID.Name;
				}
			}
			catch (Exception ex)
			{
				message = ex.Message;
			}

			if (message.Length > 0)
			{
				MessageBox.Show( "Error on writing Item "+name+"\r\n" + message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Stop);
			}
		}

		/***************************************************************************************//***
		Activates the server subscription once the window handle is created.
		
		<param name="sender"> Sender object. </param>
		<param name="e"> Event arguments. </param>
		*******************************************************************************************/
		private void ClientAceRalneFenChannelSettings_HandleCreated(object sender, System.EventArgs e)
		{
			try 
			{
				if(m_ServerMgt != null && m_ServerMgt.IsConnected)
				{
					// The subscription is activated here, once BeginInvoke has a window handle to
					// post to. If this handle event fires before EndInit has connected, nothing is
					// activated.
					m_ServerMgt.SubscriptionModify(m_ServerSubscription, true);
				}
			}
			catch(Exception ex)
			{
				textBoxChannelName.Text = ex.Message;
			}
		}

		/***************************************************************************************//***
		Show the error box with the parameter of <b><c>ErrorMessage</c></b> and the headline.
		
		<param name="ErrorMessage"> Message to show. </param>
		*******************************************************************************************/
		private void OpenErrorMessageBox(string ErrorMessage)
		{
			// Falls back to the type name when the control instance has no Name, so the headline
			// is never just the prefix.
			string text		= Name;
			if(text==null || text.Length==0)
			{
				text = "ClientAceRalneFenChannelSettings";
			}

			string headline	= m_RuntimeErrorHeadline + text;
			MessageBox.Show(ErrorMessage, headline, MessageBoxButtons.OK, MessageBoxIcon.Warning);
		}
		#endregion
	}
}
