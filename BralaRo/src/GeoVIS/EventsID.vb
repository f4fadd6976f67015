' Lists the event codes raised by the viewer form and by the service connection, grouped by
' subject. No member has an explicit value, so the codes run from 0 upward in source order.
Option Explicit On
Option Strict On

Namespace GeoVIS

Public Enum EventsID
    ''' <summary>
    ''' Undefined comes first and so equals 0, the value an EventsID variable holds before it is
    ''' assigned. Inserting a member anywhere above the end shifts the number of every member after
    ''' it.
    ''' </summary>
    Undefined

    '(ViewerForm)
    CoordChange

    '(ViewerForm)
    AddedPoint
    AddedArc
    AddedPolygon
    VertexMoved
    MeasuredLine

    '(ViewerForm)
    ModifyPoint
    ModifyArc
    ModifyPolygon

    '(ViewerForm)
    ActiveThemeChanged
    ThemeRenamed
    ThemeChangedOrder

    '(ViewerForm)
    ExtentsChanged
    MouseDown
    MouseUp
    MouseMove

    '(ViewerForm)
    PolygonSplitting
    PolygonSplitted
    PolygonMerging
    PolygonMerged

    '(ViewerForm)
    FlagRedrawChanged

    '(ViewerForm)
    InteractStateChanged

    '(ViewerForm)
    DrawingStarted
    DrawingFinished

    '(ViewerForm)
    MeasuredRect

    '(ViewerForm)
    SelectionChanged

    '(ViewerForm)
    ThemeNew

    '(ViewerForm)
    AttributesChanged

    '(ViewerForm)
    ProjectBeforeClose
    ProjectNew
    ProjectOpened
    ProjectOpenedOther
    ProjectSwitch
    ProjectBeforeSave
    ProjectSaved

    '(ViewerForm)
    TableWindowBeforeOpen
    TableWindowOpened
    TableWindowClosed

    '(ViewerForm)
    ThemeWindowBeforeOpen
    ThemeWindowOpened
    ThemeWindowBeforeClose
    ThemeWindowClosed

    '(ViewerForm)
    SelectWindowBeforeOpen
    SelectWindowOpened
    SelectWindowBeforeClose
    SelectWindowClosed

    '(ViewerForm)
    GraphWindowBeforeOpen
    GraphWindowOpened
    GraphWindowBeforeClose
    GraphWindowClosed

    '(ViewerForm)
    FeaturesBeforeDelete
    FeaturesDeleted

    '(ViewerForm)
    ThemeBeforeNew
    ThemeBeforeDelete
    ThemeBeforeRename
    ThemeBeforeChangeOrder
    ThemeDeleted

    '(PHSService)
    GeoWebConnection
    VeDExConnection

End Enum

End Namespace
