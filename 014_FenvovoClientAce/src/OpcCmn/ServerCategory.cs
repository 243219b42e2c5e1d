/*
 * Five server categories numbered 0 to 4; a default-initialized value reads as OPCDA.
 */
namespace Fenvovo.ClientAce.OpcCmn
{
	public enum ServerCategory
	{
		OPCDA = 0,
		OPCDX = 1,
		OPCAE = 2,
		OPCHDA = 3,
		OPCXMLDA = 4
	}
}
