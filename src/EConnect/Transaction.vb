Imports Microsoft.Dynamics.GP.eConnect.Serialization

Namespace EConnect
''' <summary>
''' Base class for eConnect transactions
''' </summary>
Public Class Transaction

    ''' <summary>
    ''' Reads or sets the eConnect document
    ''' </summary>
    Public Property EcType As New eConnectType

End Class
End Namespace
