/*
 * Maps a WinForms control to an icon index by its runtime type. Also publishes a fixed set of
 * consecutive icon indices, 0 to 27, for folders, controls, events, data types and status.
 */
namespace Fenvovo.ClientAce.DA_Junction
{
	using System.Windows.Forms;

	internal class Resources
	{
		public static int GetIconIndex(Control control)
		{
			// A control matched by none of the tests below keeps the generic control index 1. So
			// does a null argument, since every is test is then false.
			int iconIndex = ICON_CONTROL;

			// These are type tests, so a subclass takes its base's icon: a LinkLabel gets the
			// label index. CheckBox and RadioButton do not derive from Button, so they reach their
			// own branches.
			if ( control is Button ) 
				iconIndex = ICON_BUTTON;
			else if ( control is TextBox ) 
				iconIndex = ICON_TEXTBOX;
			else if ( control is CheckBox ) 
				iconIndex = ICON_CHECKBOX;
			else if ( control is DateTimePicker ) 
				iconIndex = ICON_TIMECONTROL;
			else if ( control is TrackBar ) 
				iconIndex = ICON_TRACKBAR;
			else if ( control is Label ) 
				iconIndex = ICON_LABEL;
			else if ( control is ProgressBar ) 
				iconIndex = ICON_PROGRESSBAR;
			else if ( control is RadioButton ) 
				iconIndex = ICON_RADIOBUTTON;

			return iconIndex;
		}

		public static readonly int ICON_FOLDER = 0;
		public static readonly int ICON_CONTROL = 1;
		public static readonly int ICON_BUTTON = 2;
		public static readonly int ICON_TEXTBOX = 3;
		public static readonly int ICON_CHECKBOX = 4;
		public static readonly int ICON_TIMECONTROL = 5;
		public static readonly int ICON_LABEL = 6;
		public static readonly int ICON_TRACKBAR = 7;
		public static readonly int ICON_PROGRESSBAR = 8;
		public static readonly int ICON_RADIOBUTTON = 9;
		public static readonly int ICON_EVENT = 10;
		public static readonly int ICON_EVENTKEY = 11;
		public static readonly int ICON_EVENTMOUSE = 12;
		public static readonly int ICON_NEWSERVER = 13;
		public static readonly int ICON_PROPERTIES = 14;
		public static readonly int ICON_BOOL = 15;
		public static readonly int ICON_CHAR = 16;
		public static readonly int ICON_DATETIME = 17;
		public static readonly int ICON_DOUBLE = 18;
		public static readonly int ICON_DECIMAL = 19;
		public static readonly int ICON_FLOAT = 20;
		public static readonly int ICON_INT = 21;
		public static readonly int ICON_OBJECT = 22;
		public static readonly int ICON_STRING = 23;
		public static readonly int ICON_UINT = 24;
		public static readonly int ICON_GOOD = 25;
		public static readonly int ICON_BAD = 26;
		public static readonly int ICON_WARNING = 27;
	}
}
