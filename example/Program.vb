Imports System.Xml.Serialization
Imports Microsoft.Dynamics.GP.eConnect.Serialization
Imports QuadeFen.Core
Imports QuadeFen.EConnect.SOP

Module Program
    Sub Main()
        Dim transaction As New SOPTransaction
        ' A Lines list built on the master record writes each change straight into the master's
        ' matching array, so these two lines need no assignment back.
        Dim lines As New Lines(Of taSopLineIvcInsert_ItemsTaSopLineIvcInsert)(transaction.MasterType)
        lines.Add(transaction.NewLine)
        lines.Add(transaction.NewLine)
        Dim serialLines = transaction.SerialLines
        serialLines.Add(transaction.NewSerialLine)
        ' SerialLines hands back a copy whose additions reach the transaction only once it is
        ' assigned back.
        transaction.SerialLines = serialLines
        Dim serializer As New XmlSerializer(GetType(eConnectType))
        serializer.Serialize(Console.Out, transaction.EcType)
        Console.WriteLine()
    End Sub
End Module
