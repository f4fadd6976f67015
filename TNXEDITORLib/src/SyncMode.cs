namespace TNXEDITORLib
{
	/// <summary>
	/// Values from enumeration 'SyncMode'.
	/// </summary>
	public enum SyncMode
	{
		/// <summary>
		/// Zero means the views are not linked, which is also the default value of an unset field.
		/// </summary>
		SYNCMODE_NONE = 0x00,
		SYNCMODE_CENTER = 0x01,
		SYNCMODE_SCALE = 0x02,
		SYNCMODE_RELSCALE = 0x03,
		SYNCMODE_RELALL = 0x04,
		SYNCMODE_ALL = 0x05,
	}
}
