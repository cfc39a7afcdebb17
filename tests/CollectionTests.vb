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
        Assert.Equal(2, objC.Index)
        Assert.Same(objA, objList("x"))
        Assert.Null(objList(""))
        Assert.Null(objList("none"))
        objList.Remove("")
        objList.Remove("x")
        Assert.Equal(2, objList.Count)
        Assert.Same(objC, objList("x"))
        objList.Remove(2)
        Assert.Equal({"Index not valid!"}, Dialogs.Messages)
        Assert.Equal(2, objList.Count)
    End Sub

    <Fact>
    Public Sub CharacterKeysUseTheIndexStoredWhenAdded()
        Dim objList As New CCharacterCollection
        Dim arrItems = Enumerable.Range(0, 3).Select(Function(i) New CCharacter With {.Character = "abc"(i)}).ToArray
        objList.Add(arrItems(0), "a")
        objList.Add(arrItems(1), "b")
        objList.Add(arrItems(2), "c")
        Assert.Same(arrItems(1), objList("b"))
        Assert.Null(objList(CStr(Nothing)))
        objList.Remove("b")
        Assert.Equal(2, objList.Count)
        Assert.Same(arrItems(2), objList(1))
        ' "c" still carries Index 2, which is now past the end: the removal is refused.
        objList.Remove("c")
        objList.Remove(-1)
        Assert.Equal({"Index not valid!", "Index not valid!"}, Dialogs.Messages)
        Assert.Equal(2, objList.Count)
    End Sub
End Class
