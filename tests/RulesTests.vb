''' <summary>
''' Rules that the tip display's name order and the dancer lists rest on.
''' </summary>
Public Class RulesTests

    <Fact>
    Public Sub QSSortLinksNamesInOrderIgnoringCase()
        Dim Names() As String = {"", "carol", "Bob", "alice", "Dave"}
        Dim Fptr(4) As Integer
        Dim Bptr(4) As Integer
        QSSORTX.QSSort(Names, 4, Fptr, Bptr, False)
        Dim Order As New List(Of String)
        Dim I As Integer = Fptr(0)
        While I <> 0
            Order.Add(Names(I))
            I = Fptr(I)
        End While
        Assert.Equal(New String() {"alice", "Bob", "carol", "Dave"}, Order.ToArray())
        Assert.Equal(4, Bptr(0))
    End Sub

    <Fact>
    Public Sub RangeLimitClampsToBounds()
        Assert.Equal(5, RangeLimitX.RangeLimitInt32(9, 1, 5))
        Assert.Equal(1, RangeLimitX.RangeLimitInt32(-3, 1, 5))
        Assert.Equal(3, RangeLimitX.RangeLimitInt32(3, 1, 5))
    End Sub
End Class
