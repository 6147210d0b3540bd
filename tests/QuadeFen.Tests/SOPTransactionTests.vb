Imports Microsoft.Dynamics.GP.eConnect.Serialization
Imports QuadeFen.EConnect.SOP
Imports Xunit

Public Class SOPTransactionTests

    <Fact>
    Public Sub NewTransactionHoldsOneMasterWithHeaderAndNoLines()
        Dim transaction As New SOPTransaction
        ' A new transaction's document holds exactly one SOPTransactionType, and MasterType is
        ' that very element.
        Assert.Same(transaction.MasterType, Assert.Single(transaction.EcType.SOPTransactionType))
        Assert.NotNull(transaction.Header)
        Assert.Empty(transaction.Lines)
        Assert.Empty(transaction.SerialLines)
        Dim header As New taSopHdrIvcInsert
        ' Header reads and writes the master's taSopHdrIvcInsert in both directions, with no
        ' separate copy held.
        transaction.Header = header
        Assert.Same(header, transaction.MasterType.taSopHdrIvcInsert)
        transaction.MasterType.taSopHdrIvcInsert = New taSopHdrIvcInsert
        Assert.Same(transaction.MasterType.taSopHdrIvcInsert, transaction.Header)
    End Sub

    <Fact>
    Public Sub LinesReachTransactionWhenAssignedBack()
        Dim transaction As New SOPTransaction
        ' Each NewLine call yields a distinct object.
        Dim first = transaction.NewLine, second = transaction.NewLine
        Assert.NotSame(first, second)
        Dim lines = transaction.Lines
        lines.AddRange({first, second})
        ' Changes to the list Lines returned stay local, and the master's array is still empty
        ' until the list is assigned back to the property.
        Assert.Empty(transaction.MasterType.taSopLineIvcInsert_Items)
        transaction.Lines = lines
        Assert.Equal({first, second}, transaction.MasterType.taSopLineIvcInsert_Items)
    End Sub

    <Fact>
    Public Sub SerialLinesReachTransactionWhenAssignedBack()
        Dim transaction As New SOPTransaction
        Dim first = transaction.NewSerialLine, second = transaction.NewSerialLine
        Assert.NotSame(first, second)
        Dim serialLines = transaction.SerialLines
        serialLines.AddRange({first, second})
        ' Serial lines follow the same rule: the master array changes only on assignment back.
        Assert.Empty(transaction.MasterType.taSopSerial_Items)
        transaction.SerialLines = serialLines
        Assert.Equal({first, second}, transaction.MasterType.taSopSerial_Items)
    End Sub

    <Fact>
    Public Sub SettingMasterTypeKeepsOneElement()
        Dim transaction As New SOPTransaction
        Dim master As New SOPTransactionType
        ' Assigning MasterType leaves one element in the document's array, replacing the one a new
        ' transaction already holds rather than appending.
        transaction.MasterType = master
        Assert.Same(master, Assert.Single(transaction.EcType.SOPTransactionType))
    End Sub

    <Fact>
    Public Sub MasterTypeIsNothingWithoutElements()
        Dim transaction As New SOPTransaction
        ' MasterType reads Nothing both when the array is Nothing and when it is empty.
        transaction.EcType.SOPTransactionType = Nothing
        Assert.Null(transaction.MasterType)
        transaction.EcType.SOPTransactionType = {}
        Assert.Null(transaction.MasterType)
    End Sub

End Class
