Imports QuadeFen.Core
Imports Xunit

Public Class CoreTests

    Public Class Master
        Public Property Other As Object()
        Public Property Items As String()
    End Class

    ''' <summary>
    ''' Checks the list's contents in order and that master.Items is the very array ToArray returns.
    ''' It also checks that the Object array stays Nothing, so only the property matching the item
    ''' type gets written.
    ''' </summary>
    Private Shared Sub Check(master As Master, list As Lines(Of String), expected As String)
        Assert.Equal(expected, String.Join(",", master.Items))
        Assert.Same(master.Items, list.ToArray())
        Assert.Null(master.Other)
    End Sub

    <Fact>
    Public Sub LinesKeepMasterArrayInStep()
        Dim master As New Master
        Dim list As New Lines(Of String)(master)
        list.Add("a") : Check(master, list, "a")
        list.AddRange({"b", "c"}) : Check(master, list, "a,b,c")
        list.AddRange(New List(Of String) From {"d"}) : Check(master, list, "a,b,c,d")
        list.Insert(0, "e") : Check(master, list, "e,a,b,c,d")
        list.InsertRange(1, {"f", "g"}) : Check(master, list, "e,f,g,a,b,c,d")
        list.Remove("a") : Check(master, list, "e,f,g,b,c,d")
        ' Removes every item that sorts before c. Only b is left of those, so the list becomes
        ' e,f,g,c,d.
        list.RemoveAll(Function(s) s < "c") : Check(master, list, "e,f,g,c,d")
        list.RemoveAt(0) : Check(master, list, "f,g,c,d")
        ' Removes two items starting at index 1, here g and c, leaving f,d.
        list.RemoveRange(1, 2) : Check(master, list, "f,d")
    End Sub

    <Fact>
    Public Sub DistributionsKeepMasterArrayInStep()
        Dim master As New Master
        Dim list As New Distributions(Of String)(master)
        list.Add("a") : Check(master, list, "a")
    End Sub

    <Fact>
    Public Sub LinesWithoutArrayPropertyStillWork()
        Dim master As New Master
        ' Master has no Integer array, so the list still behaves as a list, but ToArray returns
        ' Nothing and no master property is set.
        Dim list As New Lines(Of Integer)(master)
        list.AddRange({1, 2, 3})
        list.RemoveAt(0)
        Assert.Equal({2, 3}, list)
        Assert.Null(list.ToArray())
        Assert.Null(master.Items)
    End Sub

End Class
