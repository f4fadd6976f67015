' Numeric codes for the interactive tool states of the map view, covering navigation, selection,
' editing of points, arcs, polygons and labels, measuring and network work. Every member has an
' explicit value and each value is distinct, so source order does not matter and a new member
' needs an unused number.
Option Explicit On
Option Strict On

Namespace GeoVIS

Public Enum ShArcStateEnum
    ''' <summary>
    ''' tnNone is 0, the value a variable of this type holds before any tool is set.
    ''' </summary>
    tnNone = 0

    ''' <summary>
    ''' The temporary custom states sit outside the ranges of the tn codes: two below zero and three
    ''' above forty thousand.
    ''' </summary>
    appGoogle = -100                'Temp
    customCustom = -99                  'Temp
    customVelmelinCoding = &H9C41           '= 40001    'Temp
    customCoverBySample = &H9C42        '= 40002    'Temp
    customVelmelinEditMods = &H9C43         '= 40003    'Temp

    tnFeatureInfo = 36

    tnTranslate = 40
    tnRotate = 41

    tnHotLinkView = 90

    tnToleranceDistance = 170

    tnIdentify = 193
    ''' <summary>
    ''' The selection values do not follow source order: Box 110, Polygon 111, Point 112, Rubber
    ''' 113.
    ''' </summary>
    tnSelectionBox = 110                'Radio button Selection Rectangle
    tnSelectionPoint = 112              'Radio button Selection Point
    tnSelectionPolygon = 111            'Radio button Selection Polygon
    tnSelectionRubber = 113             'Radio button Selection Rubber

    tnMagicWand = 200
    tnMagicWandManual = 201
    tnMagicWandROI = 202

    tnZoomIn = 10
    tnZoomOut = 11
    tnZoomInOut = 191
    tnZoomWin = 14
    tnZoomPan = 13
    tnZoomRectOut = 192
    tnZoomRectIn = 194
    tnZoomDynamicPanning = 190
    tnZoomStandard = 12

    tnNetworkSelArc = 150
    tnNetworkUpdateArc = 151

    tnNetworkSetDirection = 152
    tnNetworkSetTurns = 153
    tnNetworkShowIncongruences = 154

    tnPointAdd = 2
    tnPointDelete = 22
    tnPointChangeAttribs = 31

    tnArcAdd = 1
    tnArcAddVertex = 20
    tnArcDelVertex = 61
    tnArcDelete = 21
    tnArcChangeAttribs = 30
    tnArcCut = 60
    tnArcSplit = 106
    tnArcSplitSelCutPoint = 107
    tnArcAdjust = 160

    tnPolygonAdd = 120
    tnPolygonAddVertex = 121
    tnPolygonDelVertex = 122
    tnPolygonSplit = 100
    tnPolygonSplitCutArc = 101
    tnPolygonMerge1st = 102
    tnPolygonMerge2nd = 103
    tnPolygonHoleAdd = 104
    tnPolygonHoleAddDigitPol = 105
    tnPolygonHoleDelete = 124
    tnPolygonChangeAttribs = 125
    tnPolygonDelete = 123
    tnPolygonAutoSearchOnRaster = 140
    tnPolygonAutoSearchSample = 141

    tnRasterClipRect = 130

    tnLabelsAdd = 5
    tnLabelsDelete = 25
    tnLabelsChange = 32

    tnMeasurePolygon = 72
    tnMeasureLine = 70
    tnMeasureRect = 71

    tnLinkAdd = 3
    tnLinkDelete = 23

    tnGCPAdd = 4
    tnGCPDelete = 24

    tnAltitudeAdd2 = 6
    tnAltitudeAdd3 = 7
    tnAltitudeChange = 33
    tnAltitudeDelete = 26
End Enum

End Namespace
