' Represents a rectangular extent by four coordinates that start as NaN, so an extent is invalid
' until all four are set. The getters reorder the stored corners, so Xmin and Xmax read as the
' smaller and larger of the two X values, and likewise for Y; Width, Height and the centers build
' on those getters. FromString parses the space-separated form that ToString writes, CopyFrom
' copies with optional enlargement, and equality compares the coordinates rounded to six decimals.
Imports System
Imports System.Globalization

Public Class ViewerExtents
    Implements IEquatable(Of ViewerExtents)

    Private m_Xmin As Double
    Private m_Ymin As Double
    Private m_Xmax As Double
    Private m_Ymax As Double

    Public Shared Operator <>(ByVal left As ViewerExtents, ByVal right As ViewerExtents) As Boolean
        Return Not left.Equals(right)
    End Operator

    Public Shared Operator =(ByVal left As ViewerExtents, ByVal right As ViewerExtents) As Boolean
        Return left.Equals(right)
    End Operator

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Return Equals2(CType(obj, ViewerExtents))
    End Function

    ''' <summary>
    ''' Two extents are equal only when both are valid and each rounded coordinate matches, so
    ''' 1.0000001 and 1.0000004 compare equal. Two invalid extents compare unequal unless they are
    ''' the same instance.
    ''' </summary>
    Public Function Equals2(ByVal other As ViewerExtents) As Boolean Implements IEquatable(Of ViewerExtents).Equals
        If other Is Me Then Return True
        If other Is Nothing Then Return False

        Dim ok As Boolean = other.IsValid And Me.IsValid
        If ok Then
            ' Se uno dei due non è valido e l'altro si, non sono uguali
            If Not Me.IsValid Then Return True
            With other
                ok = (.roundXmin = Me.roundXmin) And
                    (.roundYmin = Me.roundYmin) And
                    (.roundXmax = Me.roundXmax) And
                    (.roundYmax = Me.roundYmax)
            End With
        End If
        Return ok
    End Function

    Public ReadOnly Property roundXmin() As Double
        Get
            ' An invalid extent returns Nothing, which for Double is 0.
            If (Me.IsValid = False) Then Return Nothing
            Return Math.Round(Me.Xmin, 6)
        End Get
    End Property

    Public ReadOnly Property roundYmin() As Double
        Get
            If (Me.IsValid = False) Then Return Nothing
            Return Math.Round(Me.Ymin, 6)
        End Get
    End Property

    Public ReadOnly Property roundXmax() As Double
        Get
            If (Me.IsValid = False) Then Return Nothing
            Return Math.Round(Me.Xmax, 6)
        End Get
    End Property

    Public ReadOnly Property roundYmax() As Double
        Get
            If (Me.IsValid = False) Then Return Nothing
            Return Math.Round(Me.Ymax, 6)
        End Get
    End Property

    Public Property Xmin() As Double
        Get
            ' Reading takes the minimum of both stored X values, so after setting Xmin = 10 and
            ' Xmax = 2, Xmin reads back as 2 and Xmax as 10.
            Return Math.Min(Me.m_Xmin, Me.m_Xmax)
        End Get
        Set(ByVal value As Double)
            m_Xmin = value
        End Set
    End Property

    Public Property Ymin() As Double
        Get
            Return Math.Min(Me.m_Ymin, Me.m_Ymax)
        End Get
        Set(ByVal value As Double)
            m_Ymin = value
        End Set
    End Property

    Public Property Xmax() As Double
        Get
            Return Math.Max(Me.m_Xmin, Me.m_Xmax)
        End Get
        Set(ByVal value As Double)
            m_Xmax = value
        End Set
    End Property

    Public Property Ymax() As Double
        Get
            Return Math.Max(Me.m_Ymin, Me.m_Ymax)
        End Get
        Set(ByVal value As Double)
            m_Ymax = value
        End Set
    End Property
    Public Sub New()
        Me.Init()
    End Sub
    ''' <summary>
    ''' Values go through the property setters, so the corners may be given in either order.
    ''' </summary>
    Public Sub New(ByVal Xmin As Double, ByVal Ymin As Double, ByVal Xmax As Double, ByVal Ymax As Double)
        Me.Init()
        With Me
            .Xmin = Xmin
            .Ymin = Ymin
            .Xmax = Xmax
            .Ymax = Ymax
        End With
    End Sub
    Public Sub New(ByVal fromExtents As ViewerExtents)
        Me.Init()
        Me.CopyFrom(fromExtents)
    End Sub
    Private Sub Init()
        m_Xmin = Double.NaN
        m_Ymin = Double.NaN
        m_Xmax = Double.NaN
        m_Ymax = Double.NaN
    End Sub

    ''' <summary>
    ''' Uses the invariant culture so that FromString can read the text back; an invalid extent
    ''' gives an empty string.
    ''' </summary>
    Public Overrides Function ToString() As String
        If Me.IsValid Then
            Return String.Format(CultureInfo.InvariantCulture, "{0} {1} {2} {3}", Xmin, Ymin, Xmax, Ymax)
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' A single NaN coordinate is enough to make the extent invalid.
    ''' </summary>
    Public ReadOnly Property IsValid() As Boolean
        Get
            Return ((Not Double.IsNaN(Me.m_Xmin)) And
                    (Not Double.IsNaN(Me.m_Ymin)) And
                    (Not Double.IsNaN(Me.m_Xmax)) And
                    (Not Double.IsNaN(Me.m_Ymax)))
        End Get
    End Property

    Public Shared Function FromString(ByVal value As String) As ViewerExtents
        If value Is Nothing Then Return Nothing
        Dim ext As New ViewerExtents
        Dim dummy As Double
        ' Tokens are assigned by position. An unparseable token still uses up its slot and leaves
        ' that coordinate NaN, and tokens after the fourth are ignored, so "0 0 100 50" gives a
        ' valid extent and "0 x 100 50" gives Nothing.
        Dim tokens() As String = value.Split(New String() {" "}, StringSplitOptions.RemoveEmptyEntries)
        Dim i As Integer
        For i = 0 To tokens.Length - 1
            dummy = 0.0R
            If Double.TryParse(tokens(i), NumberStyles.Any, CultureInfo.InvariantCulture, dummy) Then
                With ext
                    Select Case i
                        Case 0
                            .Xmin = dummy
                        Case 1
                            .Ymin = dummy
                        Case 2
                            .Xmax = dummy
                        Case 3
                            .Ymax = dummy
                    End Select
                End With
            End If
        Next
        If ext.IsValid Then Return ext
        Return Nothing
    End Function

    Public Function CopyFrom(ByVal other As ViewerExtents) As Boolean
        Return Me.CopyFrom(other, 0)
    End Function

    ''' <summary>
    ''' Returns False and leaves this extent unchanged when other is Nothing, is this same instance
    ''' or is invalid.
    ''' </summary>
    Public Function CopyFrom(ByVal other As ViewerExtents, ByVal percentToEnlarge As Single) As Boolean
        If other Is Nothing Then Return False
        If other Is Me Then Return False
        If Not other.IsValid Then Return False
        Dim eX As Double = 0.0R
        Dim eY As Double = 0.0R
        ' The margin is a percentage of the source size added on each side. Width 100 with
        ' percentToEnlarge 10 gives eX = 10, so an X range of 0..100 becomes -10..110, 20 percent
        ' wider in total. Zero or negative percentages copy the extent unchanged.
        If percentToEnlarge > 0 Then
            eX = other.Width * percentToEnlarge / 100
            eY = other.Height * percentToEnlarge / 100
        End If
        With other
            Me.Xmin = .Xmin - eX
            Me.Ymin = .Ymin - eY
            Me.Xmax = .Xmax + eX
            Me.Ymax = .Ymax + eY
        End With
        Return True
    End Function
    ''' <summary>
    ''' Not negative for finite coordinates, because Xmin and Xmax are read as the ordered minimum
    ''' and maximum.
    ''' </summary>
    Public ReadOnly Property Width() As Double
        Get
            Return (Me.Xmax - Me.Xmin)
        End Get
    End Property
    Public ReadOnly Property Height() As Double
        Get
            Return (Me.Ymax - Me.Ymin)
        End Get
    End Property
    Public ReadOnly Property CenterX() As Double
        Get
            Return (Me.Xmin + Me.Xmax) / 2
        End Get
    End Property
    Public ReadOnly Property CenterY() As Double
        Get
            Return (Me.Ymin + Me.Ymax) / 2
        End Get
    End Property

End Class
