' Defines the classes that device replies are read into: Response is the common envelope, and its
' untyped data carries one of the specific shapes below.
Namespace EvveRia.Landedor
Public Class Response
    Public status As String
    Public message As String
    ''' <summary>
    ''' Object because its shape differs per message, so callers must convert it before use.
    ''' </summary>
    Public data As Object
End Class
Public Class Response_Data
    Public status As String
    Public cashierName As String
    Public receiptError As String
    Public receiptType As String
    Public payments As Evrak.Odeme()
    Public items As Evrak.Satir()

End Class
Public Class Response_Kasiyer
    Public id As Integer
    Public name As String
End Class
Public Class Response_Pair
    ''' <summary>
    ''' A String, not a Boolean, so callers compare text.
    ''' </summary>
    Public success As String
    Public rootCAPEM As String
    Public reconnectUrl As String
End Class
Public Class DepartmanGenel
    Public data As List(Of Departman)
End Class
Public Class ResponseBelgeler
    Public receipt As List(Of Evrak.ResponseBelge)

End Class
Public Class Departman
    Public Property id As Integer
    Public Property name As String
    Public Property price As Integer
    Public Property priceLimit As Integer
    ''' <summary>
    ''' Defaults to 0 when a reply omits it.
    ''' </summary>
    Public Property tax As Integer = 0
End Class
End Namespace
