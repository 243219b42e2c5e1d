/*
 * Named numeric property identifiers, in four separate blocks: 1–8, 100–108, 300–313 and 600–609.
 */
namespace Fenvovo.ClientAce.OpcDaClient
{
	#region PropertyID
	/// <summary>
	/// See The Ole For process Control Data Access Specification 1.0 same name specification
	/// </summary>
	public enum PropertyID
	{
		DATATYPE      = 1,
		VALUE         = 2,
		QUALITY       = 3,
		TIMESTAMP     = 4,
		ACCESSRIGHTS  = 5,
		SCANRATE      = 6, 		
		EUTYPE        = 7, 		
		EUINFO        = 8, 		
		/// <summary>
		/// Numbers between blocks, such as 9 or 109, have no member, so Enum.IsDefined returns
		/// false for them.
		/// </summary>
		ENGINEERINGUINTS	= 100,
		DESCRIPTION	    = 101,
		HIGHEU	= 102,
		LOWEU   = 103,
		HIGHIR  = 104,
		LOWIR   = 105,
		CLOSELABEL  = 106,
		OPENLABEL   = 107,
		TIMEZONE    = 108,
		CONDITION_STATUS	= 300,
		ALARM_QUICK_HELP	= 301,
		ALARM_AREA_LIST 	= 302,
		PRIMARY_ALARM_AREA	= 303,
		CONDITION_LOGIC		= 304,
		LIMIT_EXCEEDED		= 305,
		DEADBAND			= 306,
		HIHI_LIMIT			= 307,
		HI_LIMIT			= 308,
		LO_LIMIT			= 309,
		LOLO_LIMIT			= 310,
		RATE_CHANGE_LIMIT	= 311,
		DEVIATION_LIMIT		= 312,
		SOUNDFILE			= 313,
		/// <summary>
		/// Casting any int to this enum succeeds; an undefined value such as 200 prints as its
		/// number.
		/// </summary>
		TYPE_SYSTEM_ID		= 600,
		DICTIONARY_ID		= 601,
		TYPE_ID				= 602,
		DICTIONARY			= 603,
		TYPE_DESCRIPTION	= 604,
		CONSISTENCY_WINDOW	= 605,
		WRITE_BEHAVIOR		= 606,
		UNCONVERTED_ITEM_ID	= 607,
		UNFILTERED_ITEM_ID	= 608,
		DATA_FILTER_VALUE	= 609
	}
	#endregion 
}
