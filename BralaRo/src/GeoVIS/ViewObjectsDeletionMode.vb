' Deletion scopes: one object, every object, or the current selection.
Option Explicit On
Option Strict On

Namespace GeoVIS

Public Enum ViewObjectsDeletionMode
    SingleObject
    AllObjects
    SelectedObjects
End Enum

End Namespace
