''' <summary>
''' One shuffle of the 52 card numbers, drawn from Rnd. Keys holds the random sort keys in
''' ascending order, all below 1, and CardNumbers(i) is the card number that drew Keys(i).
''' </summary>
Public Class ShuffledCards
    Public CardNumbers(51) As Integer
    Public Keys(51) As Single

    Public Sub New()
        Dim i As Integer
        For i = 0 To 51
            CardNumbers(i) = i
            Keys(i) = Rnd()
        Next
        Array.Sort(Keys, CardNumbers)
    End Sub
End Class
