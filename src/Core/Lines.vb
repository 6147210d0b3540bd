' Keeps a generic list in step with an array-typed property on a master object, which is found by
' reflection. The constructor caches the master's type and its public properties. Each mutator
' shown runs the base list operation and then writes a fresh array built from the list back
' through ArrayOfL. ToArray reads that master property instead of the list.
Imports System.Collections.Generic

Namespace Core
Public Class Lines(Of L)
    Inherits List(Of L)
    Private ReadOnly Master As Object
    Private ReadOnly MasterType As Type
    Private ReadOnly MasterTypePropertyInfo As IList(Of Reflection.PropertyInfo)
    Public Sub New(ByRef Master As Object)
        Me.Master = Master
        MasterType = Master.GetType()
        MasterTypePropertyInfo = New List(Of Reflection.PropertyInfo)(MasterType.GetProperties())
    End Sub
    ''' <summary>
    ''' Uses the first public property of the master whose declared type is exactly L(). The getter
    ''' returns Nothing when no property matches, and the setter then does nothing.
    ''' </summary>
    Private Property ArrayOfL As L()
        Get
            For Each propertyInfo In MasterTypePropertyInfo
                If propertyInfo.PropertyType.Equals(GetType(L())) Then
                    Return propertyInfo.GetValue(Master, Nothing)
                End If
            Next
            Return Nothing
        End Get
        Set(ByVal value As L())
            For Each propertyInfo In MasterTypePropertyInfo
                If propertyInfo.PropertyType.Equals(GetType(L())) Then
                    propertyInfo.SetValue(Master, value, Nothing)
                    Exit For
                End If
            Next
        End Set
    End Property
    Public Overloads Sub Add(ByVal addLine As L)
        MyBase.Add(addLine)
        ' Stores a new snapshot after each change, so adding to a two-item list writes a new
        ' three-element array to the master.
        ArrayOfL = MyBase.ToArray()
    End Sub
    Public Overloads Sub AddRange(Of T As IEnumerable(Of L))(ByVal addLines As T)
        MyBase.AddRange(addLines)
        ArrayOfL = MyBase.ToArray()
    End Sub
    Public Overloads Sub Insert(ByVal index As Integer, ByVal Line As L)
        MyBase.Insert(index, Line)
        ArrayOfL = MyBase.ToArray
    End Sub
    Public Overloads Sub InsertRange(Of T As IEnumerable(Of L))(ByVal index As Integer, ByVal Lines As T)
        MyBase.InsertRange(index, Lines)
        ArrayOfL = MyBase.ToArray
    End Sub
    ''' <summary>
    ''' Returns whatever the master property holds, which is Nothing if the master has no L()
    ''' property.
    ''' </summary>
    Public Overloads Function ToArray() As L()
        Return ArrayOfL
    End Function
    Public Overloads Function Remove(ByVal Line As L) As Boolean
        Remove = MyBase.Remove(Line)
        ArrayOfL = MyBase.ToArray
    End Function
    Public Overloads Function RemoveAll(ByVal match As Predicate(Of L)) As Object
        ' Holds the count removed by the base method, returned as Object.
        RemoveAll = MyBase.RemoveAll(match)
        ArrayOfL = MyBase.ToArray
    End Function
    Public Overloads Sub RemoveAt(ByVal index As Integer)
        MyBase.RemoveAt(index)
        ArrayOfL = MyBase.ToArray
    End Sub
    Public Overloads Sub RemoveRange(ByVal index As Integer, ByVal count As Integer)
        MyBase.RemoveRange(index, count)
        ArrayOfL = MyBase.ToArray
    End Sub
End Class
End Namespace
