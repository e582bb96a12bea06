' Models the request and response bodies exchanged with the device. A LandedorEvrak pairs a
' command type with a Belge, which gathers sale lines, payments, receipt-level discounts, footer
' text and an optional invoice. ResponseBelge and its content class carry the counters returned
' for a receipt. Member names are lowercase to match the JSON keys in the message strings.
Namespace EvveRia.Landedor.Evrak
Public Class LandedorEvrak
    Public Property type As String ' new_receipt / new_payment /void_items / get_last_receipt / add_item
    Public Property data As Belge

End Class

Public Class Belge
    Public Property orderNo As String
    Public item As New List(Of Satir)
    Public payments As New List(Of Evrak.Odeme)
    Public Property receiptOps As New List(Of Indirim)
    ''' <summary>
    ''' Declared without a type, so it is Object and starts as an empty array rather than Nothing.
    ''' </summary>
    Public Property footerMessages = {}
    Public Property invoice As DigerBelge

    ''' <summary>
    ''' The total is in integer money units. Each line counts as price times quantity, and only
    ''' receipt-level discounts are subtracted; payment discounts are ignored.
    ''' Lines of 1000 and 2 x 2500 with a 500 discount give 5500. The result goes negative if discounts
    ''' exceed prices.
    ''' </summary>
    Public Function calculate() As Integer
        ' Any exception makes the total 0, such as a Nothing entry in either list or an Integer
        ' overflow, so a failed sum cannot be told apart from a real zero.
        Try
            ' Because quantity is Double, the difference is Double and is rounded to Integer on
            ' return with banker's rounding: price 999 times quantity 0.5 is 499.5, which becomes
            ' 500.
            Return item.Sum(Function(item) item.price * item.quantity) - receiptOps.Sum(Function(receiptOps) receiptOps.amount)
        Catch ex As Exception
            Return 0
        End Try

    End Function
End Class
Public Class DigerBelge
    Public Property docType As String
    Public Property serialNo As String
    Public Property invoiceOrderNo As String
    Public Property nationalId As String
    Public Property taxId As String
    Public Property invoiceAmount As Integer
    Public Property company As String
    Public Property subscriberNo As String
    Public Property invoiceDateTime As String
    Public Property commissionAmount As Integer = 0

End Class

Public Class ResponseBelge
    Public receiptId As String

    Public Property receipt As ResponseBelgeIcerik
    Public item As List(Of Satir)
End Class
Public Class ResponseBelgeIcerik
    Public Property zNo As Integer
    Public Property receiptNo As Integer
    Public Property ejNo As Integer
    Public Property fiscalReceiptNo As Integer
    Public Property nonFiscalReceiptNo As Integer

End Class
Public Class Satir
    Public Property departmentNo As Integer
    Public Property vat As Integer
    Public Property price As Integer
    Public Property name As String
    Public Property quantityUnit As Integer
    ''' <summary>
    ''' Double allows fractional quantities, which calculate multiplies straight into the price.
    ''' </summary>
    Public Property quantity As Double

End Class

Public Class Odeme
    Public Property price As Integer
    Public Property type As Integer
    Public Property acquireId As String
    Public Property inputAmount As Integer
    Public Property receiptOps As New List(Of Indirim)
    ''' <summary>
    ''' Stays Guid.Empty unless set.
    ''' </summary>
    Public Property id As Guid
End Class
Public Class Indirim
    Public Property operationType As String
    Public Property amount As Integer
End Class

End Namespace
