Option Explicit On
Option Strict On

Namespace GeoVIS

''' <summary>
''' Values are explicit, so reordering the members does not change the numbers behind them.
''' </summary>
Public Enum ViewProperties
    IsLinked = 0                'Boolean: vista linkata o no
    Extents = 1                 'IGeoExtents: estensione plottata dalla vista
    ObjectsVisibility = 2           '[SOSPESO] SByte: tipi di layer visibile
    Activate = 3                'Boolean: impostare qui se attivare o meno la vista
    CurrentState = 4            'Portata aggiunta per la Macro Language
    EnabledState = 5            'Portata aggiunta per la Macro Language
End Enum

End Namespace
