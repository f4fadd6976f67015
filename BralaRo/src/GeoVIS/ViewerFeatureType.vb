' Geometry codes: 0 marks invalid, and 1 to 3 are point, arc and polygon.
Option Explicit On
Option Strict On

Namespace GeoVIS

Public Enum ViewerFeatureType
    FEATURETYPE_INVALID = 0
    FEATURETYPE_POINT = 1
    FEATURETYPE_ARC = 2
    FEATURETYPE_POLYGON = 3
End Enum

End Namespace
