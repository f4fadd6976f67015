namespace TNXEDITORLib
{
	/// <summary>
	/// Values from enumeration 'FeatureType'.
	/// </summary>
	public enum FeatureType
	{
		/// <summary>
		/// Zero marks no valid shape, so a default-initialised field or a failed lookup never reads
		/// as a point.
		/// </summary>
		FEATURETYPE_INVALID = 0x00,
		FEATURETYPE_POINT = 0x01,
		FEATURETYPE_ARC = 0x02,
		FEATURETYPE_POLYGON = 0x03,
	}
}
