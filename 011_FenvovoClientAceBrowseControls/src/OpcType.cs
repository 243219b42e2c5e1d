/*
 * Numbers each OPC specification the browser tells apart, with 0 meaning none.
 */
namespace Fenvovo.ClientAce.BrowseControls
{
    /// <summary>
    /// Enumeration of OPC-Specifications.
    /// </summary>
    public enum OpcType
    {
        NOTDEFINED  = 0,
        XMLDA       = 1,
        DA          = 2,
        AE          = 3,
        DX          = 4,
        HDA         = 5,
        UA          = 6,
    }

}
