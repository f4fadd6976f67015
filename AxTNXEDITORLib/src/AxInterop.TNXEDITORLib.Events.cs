/*
 * Declares one argument class and one delegate for each control event that carries values. Each
 * class holds one public field per value and nothing else. Its constructor copies the arguments
 * into the fields of the same name. Each delegate takes the sender and an instance of its class.
 * Nothing here checks, converts or reads the values back. Because the fields are public and not
 * readonly, anyone holding the object can overwrite them after it is built.
 */
namespace AxTNXEDITORLib
{

	// The arguments of the control's events as the wrapper hands them to a handler, one class per
	// event that carries data, with a field for each parameter of the multicaster's method, and
	// the delegates of the wrapper's events.
	public class _DTNxeditorEvents_CoordinateChangeEvent
	{
		/// <summary>
		/// Coordinates arrive here as text, unlike the double pairs of the other events, so a
		/// handler that needs numbers must parse strX and strY itself.
		/// </summary>
		public string strX;
		public string strY;

		/// <summary>
		/// Like every constructor in this file, it copies each argument into the field of the same
		/// name, in parameter order, with no check or conversion; a null string stays null.
		/// </summary>
		public _DTNxeditorEvents_CoordinateChangeEvent(string strX, string strY)
		{
			this.strX = strX;
			this.strY = strY;
		}
	}

	/// <summary>
	/// The handler signature for this event takes the sender first and the argument object second;
	/// the delegates in this file differ only in the type of that second parameter.
	/// </summary>
	public delegate void _DTNxeditorEvents_CoordinateChangeEventHandler(object sender, _DTNxeditorEvents_CoordinateChangeEvent e);

	public class _DTNxeditorEvents_MessageChangeEvent
	{
		/// <summary>
		/// The message text is stored exactly as passed, empty or null included.
		/// </summary>
		public string strMessage;

		public _DTNxeditorEvents_MessageChangeEvent(string strMessage)
		{
			this.strMessage = strMessage;
		}
	}

	public delegate void _DTNxeditorEvents_MessageChangeEventHandler(object sender, _DTNxeditorEvents_MessageChangeEvent e);

	public class _DTNxeditorEvents_StatusBarChangeEvent
	{
		public string statusBarText;

		public _DTNxeditorEvents_StatusBarChangeEvent(string statusBarText)
		{
			this.statusBarText = statusBarText;
		}
	}

	public delegate void _DTNxeditorEvents_StatusBarChangeEventHandler(object sender, _DTNxeditorEvents_StatusBarChangeEvent e);

	public class _DTNxeditorEvents_ExtentChangeEvent
	{
		/// <summary>
		/// The four bounds are stored as given: nothing here makes xmin lie below xmax or ymin
		/// below ymax, so a handler that needs an ordered box must order it itself.
		/// </summary>
		public double xmin;
		public double ymin;
		public double xmax;
		public double ymax;
		/// <summary>
		/// scaleFactor is stored beside the bounds, and nothing here derives it from them or checks
		/// it against them.
		/// </summary>
		public double scaleFactor;

		public _DTNxeditorEvents_ExtentChangeEvent(double xmin, double ymin, double xmax, double ymax, double scaleFactor)
		{
			this.xmin = xmin;
			this.ymin = ymin;
			this.xmax = xmax;
			this.ymax = ymax;
			this.scaleFactor = scaleFactor;
		}
	}

	public delegate void _DTNxeditorEvents_ExtentChangeEventHandler(object sender, _DTNxeditorEvents_ExtentChangeEvent e);

	public class _DTNxeditorEvents_IdentifiedPointEvent
	{
		public double x;
		public double y;

		public _DTNxeditorEvents_IdentifiedPointEvent(double x, double y)
		{
			this.x = x;
			this.y = y;
		}
	}

	public delegate void _DTNxeditorEvents_IdentifiedPointEventHandler(object sender, _DTNxeditorEvents_IdentifiedPointEvent e);

	public class _DTNxeditorEvents_IdentifiedRectEvent
	{
		public double xmin;
		public double ymin;
		public double xmax;
		public double ymax;

		public _DTNxeditorEvents_IdentifiedRectEvent(double xmin, double ymin, double xmax, double ymax)
		{
			this.xmin = xmin;
			this.ymin = ymin;
			this.xmax = xmax;
			this.ymax = ymax;
		}
	}

	public delegate void _DTNxeditorEvents_IdentifiedRectEventHandler(object sender, _DTNxeditorEvents_IdentifiedRectEvent e);

	public class _DTNxeditorEvents_CoordinateAddingEvent
	{
		/// <summary>
		/// pX and pY are doubles here, while CoordinateChange carries its pair as strings.
		/// </summary>
		public double pX;
		public double pY;

		public _DTNxeditorEvents_CoordinateAddingEvent(double pX, double pY)
		{
			this.pX = pX;
			this.pY = pY;
		}
	}

	public delegate void _DTNxeditorEvents_CoordinateAddingEventHandler(object sender, _DTNxeditorEvents_CoordinateAddingEvent e);

	public class _DTNxeditorEvents_ArcAddedEvent
	{
		public string themeName;
		/// <summary>
		/// The arc, point and polygon classes carry the same four fields in the same order, yet
		/// each has its own delegate type, so one handler method must be wrapped in a separate
		/// delegate for each of those events.
		/// </summary>
		public int featureCode;
		public int featurePos;
		public int featureID;

		public _DTNxeditorEvents_ArcAddedEvent(string themeName, int featureCode, int featurePos, int featureID)
		{
			this.themeName = themeName;
			this.featureCode = featureCode;
			this.featurePos = featurePos;
			this.featureID = featureID;
		}
	}

	public delegate void _DTNxeditorEvents_ArcAddedEventHandler(object sender, _DTNxeditorEvents_ArcAddedEvent e);

	public class _DTNxeditorEvents_PointAddedEvent
	{
		public string themeName;
		public int featureCode;
		public int featurePos;
		public int featureID;

		public _DTNxeditorEvents_PointAddedEvent(string themeName, int featureCode, int featurePos, int featureID)
		{
			this.themeName = themeName;
			this.featureCode = featureCode;
			this.featurePos = featurePos;
			this.featureID = featureID;
		}
	}

	public delegate void _DTNxeditorEvents_PointAddedEventHandler(object sender, _DTNxeditorEvents_PointAddedEvent e);

	public class _DTNxeditorEvents_PolygonAddedEvent
	{
		public string themeName;
		public int featureCode;
		public int featurePos;
		public int featureID;

		public _DTNxeditorEvents_PolygonAddedEvent(string themeName, int featureCode, int featurePos, int featureID)
		{
			this.themeName = themeName;
			this.featureCode = featureCode;
			this.featurePos = featurePos;
			this.featureID = featureID;
		}
	}

	public delegate void _DTNxeditorEvents_PolygonAddedEventHandler(object sender, _DTNxeditorEvents_PolygonAddedEvent e);

	public class _DTNxeditorEvents_InteractStateChangedEvent
	{
		/// <summary>
		/// The status is a plain int, so handlers compare it against numbers rather than named
		/// values.
		/// </summary>
		public int currentStatus;

		public _DTNxeditorEvents_InteractStateChangedEvent(int currentStatus)
		{
			this.currentStatus = currentStatus;
		}
	}

	public delegate void _DTNxeditorEvents_InteractStateChangedEventHandler(object sender, _DTNxeditorEvents_InteractStateChangedEvent e);

	public class _DTNxeditorEvents_MeasuredLineEvent
	{
		/// <summary>
		/// The two endpoints are stored as four separate doubles, so a handler computes any length
		/// or direction from them itself.
		/// </summary>
		public double x1;
		public double y1;
		public double x2;
		public double y2;

		public _DTNxeditorEvents_MeasuredLineEvent(double x1, double y1, double x2, double y2)
		{
			this.x1 = x1;
			this.y1 = y1;
			this.x2 = x2;
			this.y2 = y2;
		}
	}

	public delegate void _DTNxeditorEvents_MeasuredLineEventHandler(object sender, _DTNxeditorEvents_MeasuredLineEvent e);

	public class _DTNxeditorEvents_MeasuredRectEvent
	{
		public double xmin;
		public double ymin;
		public double xmax;
		public double ymax;

		public _DTNxeditorEvents_MeasuredRectEvent(double xmin, double ymin, double xmax, double ymax)
		{
			this.xmin = xmin;
			this.ymin = ymin;
			this.xmax = xmax;
			this.ymax = ymax;
		}
	}

	public delegate void _DTNxeditorEvents_MeasuredRectEventHandler(object sender, _DTNxeditorEvents_MeasuredRectEvent e);

	public class _DTNxeditorEvents_PaintEvent
	{
		/// <summary>
		/// All five values, hDC included, are 32-bit ints.
		/// </summary>
		public int hDC;
		public int x;
		public int y;
		public int width;
		public int height;

		public _DTNxeditorEvents_PaintEvent(int hDC, int x, int y, int width, int height)
		{
			this.hDC = hDC;
			this.x = x;
			this.y = y;
			this.width = width;
			this.height = height;
		}
	}

	public delegate void _DTNxeditorEvents_PaintEventHandler(object sender, _DTNxeditorEvents_PaintEvent e);

	public class _DTNxeditorEvents_ActiveThemeChangedEvent
	{
		public string newActiveTheme;

		public _DTNxeditorEvents_ActiveThemeChangedEvent(string newActiveTheme)
		{
			this.newActiveTheme = newActiveTheme;
		}
	}

	public delegate void _DTNxeditorEvents_ActiveThemeChangedEventHandler(object sender, _DTNxeditorEvents_ActiveThemeChangedEvent e);

	public class _DTNxeditorEvents_PolygonSplittingEvent
	{
		public string themeName;
		public int polygonID;
		public int polygonsNumber;
		/// <summary>
		/// doSplit is a public writable field, so a handler can replace the value the constructor
		/// set from its argument.
		/// </summary>
		public bool doSplit;

		public _DTNxeditorEvents_PolygonSplittingEvent(string themeName, int polygonID, int polygonsNumber, bool doSplit)
		{
			this.themeName = themeName;
			this.polygonID = polygonID;
			this.polygonsNumber = polygonsNumber;
			this.doSplit = doSplit;
		}
	}

	public delegate void _DTNxeditorEvents_PolygonSplittingEventHandler(object sender, _DTNxeditorEvents_PolygonSplittingEvent e);

	public class _DTNxeditorEvents_PolygonSplittedEvent
	{
		public string themeName;
		public int polygonID;
		public int firstPolygonID;
		/// <summary>
		/// Each resulting polygon's ID is paired with its area as a double, first and second in the
		/// order of the parameters.
		/// </summary>
		public double firstPolygonArea;
		public int secondPolygonID;
		public double secondPolygonArea;

		public _DTNxeditorEvents_PolygonSplittedEvent(string themeName, int polygonID, int firstPolygonID, double firstPolygonArea, int secondPolygonID, double secondPolygonArea)
		{
			this.themeName = themeName;
			this.polygonID = polygonID;
			this.firstPolygonID = firstPolygonID;
			this.firstPolygonArea = firstPolygonArea;
			this.secondPolygonID = secondPolygonID;
			this.secondPolygonArea = secondPolygonArea;
		}
	}

	public delegate void _DTNxeditorEvents_PolygonSplittedEventHandler(object sender, _DTNxeditorEvents_PolygonSplittedEvent e);

	public class _DTNxeditorEvents_PolygonsMergingEvent
	{
		public string themeName;
		public int iDFirstPolygon;
		public int iDSecondPolygon;
		/// <summary>
		/// doMerge, like doSplit above, is a public field that a handler can overwrite after
		/// construction.
		/// </summary>
		public bool doMerge;

		public _DTNxeditorEvents_PolygonsMergingEvent(string themeName, int iDFirstPolygon, int iDSecondPolygon, bool doMerge)
		{
			this.themeName = themeName;
			this.iDFirstPolygon = iDFirstPolygon;
			this.iDSecondPolygon = iDSecondPolygon;
			this.doMerge = doMerge;
		}
	}

	public delegate void _DTNxeditorEvents_PolygonsMergingEventHandler(object sender, _DTNxeditorEvents_PolygonsMergingEvent e);

	public class _DTNxeditorEvents_PolygonsMergedEvent
	{
		public string themeName;
		public int iDFirstPolygon;
		public int iDSecondPolygon;
		public int iDMergedPolygon;
		/// <summary>
		/// The merged polygon's ID and area come after the two IDs that were merged.
		/// </summary>
		public double areaMergedPolygon;

		public _DTNxeditorEvents_PolygonsMergedEvent(string themeName, int iDFirstPolygon, int iDSecondPolygon, int iDMergedPolygon, double areaMergedPolygon)
		{
			this.themeName = themeName;
			this.iDFirstPolygon = iDFirstPolygon;
			this.iDSecondPolygon = iDSecondPolygon;
			this.iDMergedPolygon = iDMergedPolygon;
			this.areaMergedPolygon = areaMergedPolygon;
		}
	}

	public delegate void _DTNxeditorEvents_PolygonsMergedEventHandler(object sender, _DTNxeditorEvents_PolygonsMergedEvent e);

	public class _DTNxeditorEvents_FeatureAttributeEditingEvent
	{
		public string themeName;
		/// <summary>
		/// The field's type comes from TNXEDITORLib, so this assembly compiles only against the
		/// assembly that declares FeatureType.
		/// </summary>
		public TNXEDITORLib.FeatureType fType;
		public int featureID;
		/// <summary>
		/// doCancel is writable by any handler holding the object, as with the other flag fields.
		/// </summary>
		public bool doCancel;

		public _DTNxeditorEvents_FeatureAttributeEditingEvent(string themeName, TNXEDITORLib.FeatureType fType, int featureID, bool doCancel)
		{
			this.themeName = themeName;
			this.fType = fType;
			this.featureID = featureID;
			this.doCancel = doCancel;
		}
	}

	public delegate void _DTNxeditorEvents_FeatureAttributeEditingEventHandler(object sender, _DTNxeditorEvents_FeatureAttributeEditingEvent e);

	public class _DTNxeditorEvents_GpsFixEvent
	{
		public double x;
		public double y;
		public double z;
		/// <summary>
		/// speed and heading are stored as given, with no range checks.
		/// </summary>
		public double speed;
		public double heading;

		public _DTNxeditorEvents_GpsFixEvent(double x, double y, double z, double speed, double heading)
		{
			this.x = x;
			this.y = y;
			this.z = z;
			this.speed = speed;
			this.heading = heading;
		}
	}

	public delegate void _DTNxeditorEvents_GpsFixEventHandler(object sender, _DTNxeditorEvents_GpsFixEvent e);

	public class _DTNxeditorEvents_GpsPointCapturedEvent
	{
		public string themeName;
		public TNXEDITORLib.FeatureType fType;
		public int featureID;
		public double x;
		public double y;
		public double z;
		public double speed;
		public double heading;
		/// <summary>
		/// DateTime is a value type, so the assignment in the constructor stores a copy, and later
		/// changes to the caller's variable do not reach this field.
		/// </summary>
		public System.DateTime time;

		public _DTNxeditorEvents_GpsPointCapturedEvent(string themeName, TNXEDITORLib.FeatureType fType, int featureID, double x, double y, double z, double speed, double heading, System.DateTime time)
		{
			this.themeName = themeName;
			this.fType = fType;
			this.featureID = featureID;
			this.x = x;
			this.y = y;
			this.z = z;
			this.speed = speed;
			this.heading = heading;
			this.time = time;
		}
	}

	public delegate void _DTNxeditorEvents_GpsPointCapturedEventHandler(object sender, _DTNxeditorEvents_GpsPointCapturedEvent e);
}
