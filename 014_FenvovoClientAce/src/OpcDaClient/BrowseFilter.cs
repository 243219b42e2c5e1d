/*
 * Three browse filters numbered 0 to 2; a default-initialized value reads as ALL.
 */
namespace Fenvovo.ClientAce.OpcDaClient
{
	public enum BrowseFilter
	{
		ALL = 0,
		BRANCH = 1,
		ITEM = 2
	}
}
