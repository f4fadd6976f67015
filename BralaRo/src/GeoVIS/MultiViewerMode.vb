Option Explicit On
Option Strict On

Namespace GeoVIS

''' <summary>
''' Implicit values run from 0 to 3, and SingleView is the default.
''' </summary>
Public Enum MultiViewerMode
    SingleView                  'Only one view in the form
    SplitHorizontal             'View splitted vertically in two views
    SplitVertical               'View splitted horizontally in two views
    SplitBoth                   'View splitted horizontally and vertically
End Enum

End Namespace
