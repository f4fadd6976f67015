''' <summary>
''' Wraps a Boolean so that it prints as "ON" or "OFF" instead of True or False.
''' </summary>
Public Structure OnOff
    Public Value As Boolean
    Public Sub New(ByVal value As Boolean)
        Me.Value = value
    End Sub
    Public Overrides Function ToString() As String
        If Me.Value Then Return "ON"
        Return "OFF"
    End Function
End Structure
