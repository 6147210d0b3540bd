' Stand-in for Microsoft's eConnect serialization library, which no package registry serves:
' plain classes with only the types and members that QuadeFen calls.
Namespace Microsoft.Dynamics.GP.eConnect.Serialization
Public Class eConnectType
    Public Property SOPTransactionType As SOPTransactionType()
End Class
Public Class SOPTransactionType
    Public Property taSopHdrIvcInsert As taSopHdrIvcInsert
    Public Property taSopLineIvcInsert_Items As taSopLineIvcInsert_ItemsTaSopLineIvcInsert()
    Public Property taSopSerial_Items As taSopSerial_ItemsTaSopSerial()
End Class
Public Class taSopHdrIvcInsert
End Class
Public Class taSopLineIvcInsert_ItemsTaSopLineIvcInsert
End Class
Public Class taSopSerial_ItemsTaSopSerial
End Class
End Namespace
