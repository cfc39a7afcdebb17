''' <summary>The keyed add, lookup and remove rules stated in ChangeAll.vb and Structures.vb.</summary>
Public Class CollectionTests
    Inherits ProgramTest

    <Fact>
    Public Sub ChangeAllKeysActOnTheFirstMatchAndBadIndexesRemoveNothing()
        Dim objList As New CChangeAllCollection
        Dim objA As New CChangeAll With {.BadWord = "teh"}
        Dim objB As New CChangeAll With {.BadWord = "adn"}
        Dim objC As New CChangeAll With {.BadWord = "hte"}
        objList.Add(objA, "x")
        objList.Add(objB)
        objList.Add(objC, "x")
        ' Index is the item's zero-based position when it is added, so A is 0, B is 1 and C is 2.
        ' This also shows that the duplicate key "x" on C was accepted rather than refused.
        Assert.Equal(2, objC.Index)
        ' With two items keyed "x", a lookup by that key returns the one added first.
        Assert.Same(objA, objList("x"))
        Assert.Null(objList(""))
        Assert.Null(objList("none"))
        ' An empty key matches nothing, so this removal changes nothing. Removing "x" then drops
        ' only A, so C becomes the first item with that key.
        objList.Remove("")
        objList.Remove("x")
        Assert.Equal(2, objList.Count)
        Assert.Same(objC, objList("x"))
        ' Only positions 0 and 1 remain, so 2 is out of range. The result is one message and no
        ' removal.
        objList.Remove(2)
        Assert.Equal({"Index not valid!"}, Dialogs.Messages)
        Assert.Equal(2, objList.Count)
    End Sub

    <Fact>
    Public Sub CharacterKeysFindTheirItemAfterAnEarlierOneIsRemoved()
        Dim objList As New CCharacterCollection
        Dim arrItems = Enumerable.Range(0, 4).Select(Function(i) New CCharacter With {.Character = "abcd"(i)}).ToArray
        For i = 0 To 3
            objList.Add(arrItems(i), "abcd"(i))
        Next
        Assert.Null(objList(CStr(Nothing)))
        ' Removing position 0 moves b, c and d down by one. The lookup by key must still find c,
        ' which is now at position 1.
        objList.Remove(0)
        Assert.Same(arrItems(2), objList("c"))
        objList.Remove("c")
        Assert.Equal({arrItems(1), arrItems(3)}, objList.Cast(Of CCharacter))
        objList.Remove("d")
        ' A negative index is refused like one past the end, with the same single message.
        objList.Remove(-1)
        Assert.Equal({"Index not valid!"}, Dialogs.Messages)
        Assert.Equal({arrItems(1)}, objList.Cast(Of CCharacter))
    End Sub
End Class
