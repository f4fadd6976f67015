' View object categories: -1 for none available, 0 for all, 1 to 8 for single kinds.
Option Strict On
Option Explicit On 

Namespace GeoVIS

Public Enum ViewObjectsVisibilityType
    NotAvailable = -1

    All = 0
    Points = 1
    Arcs = 2
    Polygons = 3
    Raster = 4

    Labels = 5
    GCP = 6
    Links = 7
    Altitudes = 8
End Enum

End Namespace
