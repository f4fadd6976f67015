Option Explicit On
Option Strict On

Namespace GeoVIS

''' <summary>
''' Implicit values of 0 and 1, the same numbers that ViewStates gives to members with the same
''' names.
''' </summary>
Public Enum DeviceContextStates
    IntegratedZoom          'Maps device with zoom ability
    Pan                'Maps elaborations (i.e. Network)
End Enum

Public Enum ViewStates
    IntegratedZoom                  'Vista a tutto schermo con zoom
    Pan                             'Vista a tutto schermo senza zoom, solo pan
    ''' <summary>
    ''' Disabled is set apart from the implicit values, so a member added after it would be numbered
    ''' 100000.
    ''' </summary>
    Disabled = 99999                'Usato solo quando la vista e' zoomata ma non e' attiva
End Enum

End Namespace
