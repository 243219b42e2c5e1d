// Stand-ins for namespaces that the browse controls import from libraries outside this product's parts:
// the COM interop helpers (OpcRcw.Comn, OPCUtils; RecentlyUsedServersAPI.cs) and the common base
// library (Fenvovo.ClientAce.Base; DA_Junction.cs, ItemBrowserControl.cs). No member of them is called.
namespace OpcRcw.Comn { public static class NamespaceMarker { } }
namespace OPCUtils { public static class NamespaceMarker { } }
namespace Fenvovo.ClientAce.Base { public static class NamespaceMarker { } }
