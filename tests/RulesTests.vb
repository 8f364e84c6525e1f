''' <summary>
''' Rules that the tip display's name order, the dancer lists and the HTML pages rest on.
''' </summary>
Public Class RulesTests

    <Fact>
    Public Sub QSSortLinksNamesInOrderIgnoringCase()
        ' Index 0 holds no name: it is the list head, and the walk below starts at Fptr(0) and
        ' stops when a link returns to 0.
        Dim Names() As String = {"", "carol", "Bob", "alice", "Dave"}
        Dim Fptr(4) As Integer
        Dim Bptr(4) As Integer
        QSSORTX.QSSort(Names, 4, Fptr, Bptr, False)
        Dim Order As New List(Of String)
        ' The expected walk is Fptr(0)=3 (alice), then 2 (Bob), 1 (carol), 4 (Dave), then 0, which
        ' ends the loop.
        Dim I As Integer = Fptr(0)
        While I <> 0
            Order.Add(Names(I))
            I = Fptr(I)
        End While
        Assert.Equal(New String() {"alice", "Bob", "carol", "Dave"}, Order.ToArray())
        ' Bptr(0) points back to the last name in order, Dave at index 4.
        Assert.Equal(4, Bptr(0))
    End Sub

    <Fact>
    Public Sub RangeLimitClampsToBounds()
        ' 9 is above the upper bound 5 and gives 5; -3 is below 1 and gives 1.
        Assert.Equal(5, RangeLimitX.RangeLimitInt32(9, 1, 5))
        Assert.Equal(1, RangeLimitX.RangeLimitInt32(-3, 1, 5))
        Assert.Equal(3, RangeLimitX.RangeLimitInt32(3, 1, 5))
    End Sub

    ''' <summary>The couple name import and joining give two dancers: numbered placeholders become "Couple n".</summary>
    <Theory>
    <InlineData("Boy", "3", "Girl", "3", "Couple 3")>
    <InlineData("boy", "3", "Girl", "4", "boy 3 + Girl 4")>
    <InlineData("Ann", "Lee", "Girl", "Lee", "Ann + Girl Lee")>
    Public Sub DefaultCoupleNameJoinsFirstNamesOrNumbersTheCouple(F1 As String, L1 As String, F2 As String, L2 As String, Expected As String)
        Dim Saved As String = CoupleDelimiter
        ' CoupleDelimiter is shared state, so the Finally restores it even when the assertion
        ' fails.
        CoupleDelimiter = " + "
        Try
            Assert.Equal(Expected, DefaultCoupleName(F1, L1, F2, L2))
        Finally
            CoupleDelimiter = Saved
        End Try
    End Sub

    <Fact>
    Public Sub HtmlNamedEntitiesOfTheWindowsRangeAreTheirUnicodeCharacters()
        Assert.Equal("5 " & ChrW(&H20AC) & " " & ChrW(&H2013) & " " & ChrW(&H2122), HtmlRoutX.HtmlEntitiesRemove("5 &euro; &ndash; &trade;"))
        Assert.Equal("&ldquo;A&rdquo; &bull; &eacute;", HtmlRoutX.HtmlEntitiesAdd(ChrW(&H201C) & "A" & ChrW(&H201D) & " " & ChrW(&H2022) & " " & ChrW(&HE9)))
    End Sub

    <Fact>
    Public Sub HtmlRemoveTagRemovesAdjacentBlocks()
        Dim Html As String = "x<B>a</B><B class=c>b</B>y"
        ' Html is changed in place, and both B blocks go with their contents, including the one
        ' with an attribute.
        HtmlRoutX.HtmlRemoveTag(Html, "B")
        Assert.Equal("xy", Html)
    End Sub
End Class
