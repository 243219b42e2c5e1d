namespace Fenvovo.ClientAce.BrowseControls
{
    /// <summary>
    /// Indexes into the browsers' image lists for the node kinds the browse APIs set. The Resources
    /// constants (network, domain, host, add and server icons) and a few literal indexes in the
    /// files (8 folder, 9 item, 11 status, 13 item with properties) stand beside these.
    /// </summary>
    internal enum NodeImage
    {
        Connecting        = 1,
        NetworkHost       = 3,
        Headnode          = 3,
        Connected         = 4,
        DA10              = 5,
        DA20              = 6,
        A10               = 7,
        Leaf              = 9,
        Error             = 10,
        BranchParent      = 12,
        ErrorBranchParent = 17,
        XM10              = 26,
        AddItem           = 27
    }
}
