/*
 * Holds the image indexes used by the browser's tree nodes, one per icon, running from 0 to 31
 * with no gaps. A node picks its picture by passing one of these numbers as its image index, so
 * each value must match the position of the intended picture in the image list. Reordering the
 * images or the constants changes which picture a node shows.
 */
namespace Fenvovo.ClientAce.BrowseControls
{
    /// <summary>
    /// Resources. 
    /// </summary>
    class Resources
    {
        public const int ICON_NETWORKROOT = 0;
        public const int ICON_NETWHOLE = 1;
        public const int ICON_NET = 2;

        public const int ICON_DOMAIN = 3;
        public const int ICON_NODE = 4;
        public const int ICON_NODEERROR = 5;

        public const int ICON_NEW_NODE = 6;
        public const int ICON_TIME = 7;
        public const int ICON_RECENTLY = 8;
        public const int ICON_HINT = 9;
        public const int ICON_ERROR = 10;

        public const int ICON_BRANCH = 11;
        public const int ICON_BRANCHERROR = 12;
        public const int ICON_ITEM = 13;
        /// <summary>
        /// 014 is a decimal literal in C#, so this value is 14, not an octal number.
        /// </summary>
        public const int ICON_PROPERTY = 014;

        /// <summary>
        /// The webservice placeholder uses this as its selected image and ICON_NEW_XMLSERVER as its
        /// normal image.
        /// </summary>
        public const int ICON_NEW_SERVER = 15;
        public const int ICON_DASERVER = 16;
        public const int ICON_DASERVERERROR = 17;
        public const int ICON_DASERVERDISCONNECTED = 18;
        public const int ICON_AESERVER = 19;
        public const int ICON_AESERVERERROR = 20;
        public const int ICON_AESERVERDISCONNECTED = 21;
        
        public const int ICON_DXSERVER = 22;
        public const int ICON_DXSERVERERROR = 23;
        public const int ICON_DXSERVERDISCONNECTED = 24;
        
        public const int ICON_XMLSERVER = 25;
        public const int ICON_XMLSERVERERROR = 26;
        public const int ICON_NEW_XMLSERVER = 27;

        public const int ICON_HDASERVER = 28;
        public const int ICON_HDASERVERERROR = 29;
        public const int ICON_HDASERVERDISCONNECTED = 30;

        public const int ICON_CUSTOMMACHINE = 31;
    }
}
