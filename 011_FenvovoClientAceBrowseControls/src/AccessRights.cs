namespace Fenvovo.ClientAce.BrowseControls
{
    /// <summary>
    /// Enumeration of value access rights.
    /// </summary>
    public enum AccessRights
    {
        /// <summary>
        /// READWRITE is READONLY and WRITEONLY combined, so the values can be tested as bit flags.
        /// </summary>
        NOTDEFINED  = 0,
        READONLY    = 1,
        WRITEONLY   = 2,
        READWRITE   = 3
    };

}
