Imports PhotoAlbum

' Job 17: PhotoCollection, with the results its comments give for out-of-range and unmatched
' cases.
Public Class PhotoCollectionRules
    ''' <summary>
    ''' Rebuilt for each test, holding a then b.
    ''' </summary>
    Private ReadOnly photos As New PhotoCollection
    Private ReadOnly a As New PhotoItem("a.jpg", "A")
    Private ReadOnly b As New PhotoItem("b.jpg", "B")

    Public Sub New()
        photos.Add(a)
        photos.Add(b)
    End Sub

    Private Function Captions() As String
        ' Concat joins each PhotoItem's ToString; the asserts rely on that giving the caption, so
        ' a then b reads AB.
        Return String.Concat(photos.Cast(Of PhotoItem))
    End Function

    <Fact>
    Public Sub AddAtAPositionTakesZeroToCount()
        ' Positions 0 to Count are accepted: 0 puts C first, 3 equals the count and appends D; 5
        ' and -1 are refused.
        Assert.True(photos.Add(0, New PhotoItem("c.jpg", "C")))
        Assert.True(photos.Add(3, New PhotoItem("d.jpg", "D")))
        Assert.False(photos.Add(5, New PhotoItem("e.jpg", "E")))
        Assert.False(photos.Add(-1, New PhotoItem("e.jpg", "E")))
        Assert.Equal("CABD", Captions())
    End Sub

    <Fact>
    Public Sub RemoveTakesOnlyTheVeryObjectAdded()
        ' A copy of a has equal fields but is another object, and the test expects a to stay.
        photos.Remove(New PhotoItem(a))
        Assert.Equal("AB", Captions())
        Assert.True(photos.Remove(a))
        Assert.Same(b, photos(0))
    End Sub

    <Fact>
    Public Sub SwapExchangesTwoPhotosOrFailsOutOfRange()
        ' Swap moves the objects themselves, so a is now at index 1; 2 and -1 are out of range and
        ' change nothing.
        Assert.True(photos.Swap(0, 1))
        Assert.Equal("BA", Captions())
        Assert.Same(a, photos(1))
        Assert.False(photos.Swap(0, 2))
        Assert.False(photos.Swap(-1, 0))
        Assert.Equal("BA", Captions())
    End Sub

    <Fact>
    Public Sub CaptionsFindTheFirstMatchAndUnmatchedOrNegativeGiveNothing()
        photos.Add(New PhotoItem("a2.jpg", "A"))
        ' Two photos are captioned A, and Find gives the first index, 0.
        Assert.Equal(0, photos.Find("A"))
        Assert.Equal(-1, photos.Find("Z"))
        Assert.Same(b, photos("B"))
        Assert.Null(photos("Z"))
        ' Setting by an unmatched caption or by -1 changes nothing; setting by B replaces b with
        ' C, giving ACA.
        photos("Z") = a
        photos("B") = New PhotoItem("c.jpg", "C")
        Assert.Null(photos(-1))
        photos(-1) = b
        Assert.Equal("ACA", Captions())
        ' Index 3 is past the three photos and throws, unlike -1.
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() photos(3))
    End Sub
End Class
