/*
 * A plain tree node with a public Tag field, so callers can attach any object to it.
 */
namespace Fenvovo.ClientAce.BrowseControls
{
	/// <summary>
	/// Summary description for GenericNode.
	/// </summary>
	internal class GenericNode : TreeNodeBase
	{
		public object Tag;
		
		public GenericNode(TreeNodeBase parent, string name, int imageIndex, bool hasChildren,  bool isRebrowsable, IBrowseAPI api) : base(parent, name, imageIndex, hasChildren, isRebrowsable, api)
		{}
		
	}
}
