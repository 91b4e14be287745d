' Keeps an ordered list of PhotoItem objects that can be reached by position or by caption.
' Caption access goes through Find, which compares each item's ToString result with the caption.
' Add, Remove and Swap report any exception as a False return instead of raising it.
Imports System.Collections
Imports System.ComponentModel


<AttributeUsage(AttributeTargets.All), _
DefaultProperty("item")> _
Public Class PhotoCollection
    Inherits CollectionBase

    Public Sub New()
    End Sub

    ''' <summary>
    ''' A negative index reads as Nothing and is ignored on write, but an index at or past Count
    ''' still reaches the list and throws.
    ''' </summary>
    Default Public Property item(ByVal index As Integer) As _
                                         PhotoItem
        Get
            If index >= 0 Then
                Return DirectCast(Me.List(index), PhotoItem)
            Else
                Return Nothing
            End If
        End Get
        Set(ByVal Value As PhotoItem)
            If index >= 0 Then
                Me.List(index) = Value
            End If
        End Set
    End Property

    Default Public Property item(ByVal Caption As String) As _
                                               PhotoItem
        Get
            ' A caption that is not present gives Nothing on read and leaves the list untouched on
            ' write.
            Dim Pos As Integer = Find(Caption)
            If Pos >= 0 Then
                Return Me.item(Pos)
            End If

            Return Nothing
        End Get
        Set(ByVal Value As PhotoItem)
            Dim Pos As Integer = Find(Caption)
            If Pos >= 0 Then
                Me.item(Pos) = Value
            End If
        End Set
    End Property

    Public Function Find(ByVal Caption As String) As Integer
        Dim index As Integer = 0
        Dim found As Boolean = False
        Dim photo As PhotoItem
        Try
            ' The scan stops at the first match, so with duplicate captions the lowest index wins.
            ' An item that is Nothing makes ToString throw, and the catch turns that into -1.
            Do While index <= Count - 1 And Not found
                photo = item(index)
                If photo.ToString = Caption Then
                    found = True
                Else
                    index = index + 1
                End If
            Loop
        Catch
            index = -1
        End Try
        If found Then
            Return index
        End If

        Return -1
    End Function

    Public Function Add(ByVal newPhoto As PhotoItem) As Boolean
        Try
            Me.List.Add(newPhoto)
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function Add(ByVal Position As Integer, _
              ByVal newPhoto As PhotoItem) As Boolean
        Try
            ' A position outside 0 to Count makes Insert throw, which is reported as False.
            Me.List.Insert(Position, newPhoto)
            Return True
        Catch
            Return False
        End Try
    End Function


    Public Function Remove(ByVal photo As PhotoItem) _
              As Boolean
        Try
            Me.List.Remove(photo)
            Return True
        Catch
            Return False
        End Try
    End Function

    Public Function Swap(ByVal pos1 As Integer, ByVal pos2 As _
                         Integer) As Boolean
        Try
            ' Slot pos1 ends up holding a copy rather than the original object. For example,
            ' swapping 0 and 2 in A, B, C gives a copy of C, then B, then A.
            Dim temp As New PhotoItem(Me.item(pos2))
            item(pos2) = item(pos1)
            item(pos1) = temp
            Return True
        Catch
            Return False
        End Try
    End Function

End Class
