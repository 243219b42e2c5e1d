/*
 * Five server states, 0 to 4; a default-initialized value reads as UNDEFINED.
 */
namespace Fenvovo.ClientAce.OpcDaClient
{
	public enum ServerState
	{
		UNDEFINED = 0,
		DISCONNECTED = 1,
		ERRORSHUTDOWN = 2,
		ERRORWATCHDOG = 3,
		CONNECTED = 4
	}
}
