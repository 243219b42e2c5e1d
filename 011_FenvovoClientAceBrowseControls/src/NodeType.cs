/*
 * Lists four node kinds: Server as 0, then Branch, Item and Hint as 1 to 3.
 */
using System.Windows.Forms;
using Fenvovo.ClientAce.OpcCmnInternal;

namespace Fenvovo.ClientAce.BrowseControls
{
    public enum NodeType
    {
        Server = 0x00,
        Branch,
        Item,
        Hint
    }
}
