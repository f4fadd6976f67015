Option Explicit On
Option Strict On

Namespace GeoVIS

''' <summary>
''' SameCenter is 0, so it is the default of an unset variable.
''' </summary>
Public Enum ViewsRefreshBehavior
    SameCenter = 0              'la vista verra' rivalutata per mantenere al centro lo stesso centro di prima
    SameCellsize = 1            'la vista verra' rivalutata per mantenere la stessa dimensione della cella in terra
End Enum

End Namespace
