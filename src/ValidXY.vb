''' <summary>
''' A named spot on the table where a card may lie, by its top left corner.
''' </summary>
Public Class ValidXY
    Public Name As String
    Public X As Integer
    Public Y As Integer

    Public Sub New(ByVal sName As String, ByVal iX As Integer, ByVal iY As Integer)
        Name = sName
        X = iX
        Y = iY
    End Sub

    Public ReadOnly Property Point() As Point
        Get
            Return New Point(X, Y)
        End Get
    End Property
End Class

''' <summary>
''' The spots of the current layout, which MyApp.ResetPlayerCount fills.
''' </summary>
Public Class ValidXYList
    Inherits List(Of ValidXY)

    ''' <summary>
    ''' Returns Nothing for a name the layout does not hold.
    ''' </summary>
    Public Function GetXY(ByVal sName As String) As ValidXY
        Return Find(Function(xy) xy.Name = sName)
    End Function

    ''' <summary>
    ''' The spot whose corner lies nearest to x, y.
    ''' </summary>
    Public Function ClosestValidXY(ByVal x As Integer, ByVal y As Integer) As ValidXY
        Dim closest As ValidXY = Nothing
        Dim dblBest As Double = Double.MaxValue
        For Each xy As ValidXY In Me
            Dim dbl As Double = (xy.X - x) ^ 2 + (xy.Y - y) ^ 2
            If dbl < dblBest Then
                dblBest = dbl
                closest = xy
            End If
        Next
        Return closest
    End Function
End Class
