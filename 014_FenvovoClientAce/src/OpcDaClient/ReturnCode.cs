/*
 * Integer result codes; S_OK is an alias with SUCCEEDED's value, zero.
 */
namespace Fenvovo.ClientAce.OpcDaClient
{
	public enum ReturnCode
	{
		SUCCEEDED = 0,
		S_OK = SUCCEEDED,
		ITEMERROR = 1,
		QUALITYNOTGOOD = 2,
		/// <summary>
		/// Three is ITEMERROR (1) plus QUALITYNOTGOOD (2).
		/// </summary>
		ITEMANDQUALITYERROR = 3,
		UNSUPPORTEDUPDATERATE = 4
	}
}
