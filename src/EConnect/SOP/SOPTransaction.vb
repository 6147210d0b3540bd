Imports QuadeFen.Core
Imports QuadeFen.EConnect
Imports Microsoft.Dynamics.GP.eConnect.Serialization
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.Linq

Namespace EConnect.SOP
''' <summary>
''' Base class for Sales Order Processing
''' </summary>
Public Class SOPTransaction
    Inherits Transaction

    ''' <summary>
    ''' Reads or sets the Serialization Object as the Master Type
    ''' </summary>
    Public Property MasterType As SOPTransactionType
        Get
            ' Any failure reading the first element, such as an unset or empty array, yields
            ' Nothing instead of an exception.
            Try
                Return EcType.SOPTransactionType(0)
            Catch
                Return Nothing
            End Try
        End Get
        Set(ByVal value As SOPTransactionType)
            ' Replaces the whole array with one element, so only a single transaction is ever
            ' held.
            EcType.SOPTransactionType = {value}
        End Set
    End Property

    ''' <summary>
    ''' Reads or sets the Transaction Header
    ''' </summary>
    Public Property Header As taSopHdrIvcInsert
        Get
            Return MasterType.taSopHdrIvcInsert
        End Get
        Set(ByVal value As taSopHdrIvcInsert)
            MasterType.taSopHdrIvcInsert = value
        End Set
    End Property

    ''' <summary>
    ''' Reads or sets the array of Transaction Lines
    ''' </summary>
    Public Property Lines As List(Of taSopLineIvcInsert_ItemsTaSopLineIvcInsert)
        Get
            ' Returns a new list each time; items added to it reach the transaction only when the
            ' list is assigned back.
            Return MasterType.taSopLineIvcInsert_Items.ToList
        End Get
        Set(ByVal value As List(Of taSopLineIvcInsert_ItemsTaSopLineIvcInsert))
            MasterType.taSopLineIvcInsert_Items = value.ToArray
        End Set
    End Property

    ''' <summary>
    ''' Reads a new blank line
    ''' </summary>
    Public ReadOnly Property NewLine As taSopLineIvcInsert_ItemsTaSopLineIvcInsert
        Get
            ' Each read creates a separate line that is not yet part of Lines.
            Return New taSopLineIvcInsert_ItemsTaSopLineIvcInsert
        End Get
    End Property

    ''' <summary>
    ''' Reads or sets the array of Serial Lines
    ''' </summary>
    Public Property SerialLines As List(Of taSopSerial_ItemsTaSopSerial)
        Get
            Return MasterType.taSopSerial_Items.ToList
        End Get
        Set(ByVal value As List(Of taSopSerial_ItemsTaSopSerial))
            MasterType.taSopSerial_Items = value.ToArray
        End Set
    End Property

    ''' <summary>
    ''' Reads a new blank serial line
    ''' </summary>
    Public ReadOnly Property NewSerialLine As taSopSerial_ItemsTaSopSerial
        Get
            Return New taSopSerial_ItemsTaSopSerial
        End Get
    End Property

    Public Sub New()

        ' Must come first: the following setters write through MasterType and would fail while it
        ' is Nothing.
        MasterType = New SOPTransactionType
        Header = New taSopHdrIvcInsert
        Lines = New List(Of taSopLineIvcInsert_ItemsTaSopLineIvcInsert)
        SerialLines = New List(Of taSopSerial_ItemsTaSopSerial)

    End Sub

End Class
End Namespace
