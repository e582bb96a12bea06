' Holds the connection state and ready-made JSON command strings that command classes derived from
' OKC send over a client WebSocket. Every member is Shared, so all subclasses use the same socket,
' token and sale line rather than one per instance.
Imports System.Net.WebSockets
Imports System.Threading
Imports Newtonsoft.Json

Namespace EvveRia.Landedor
Public MustInherit Class OKC
    Inherits AppHost.CommandBase
    ''' <summary>
    ''' Nothing until assigned and connected, and every command shares this single socket.
    ''' </summary>
    Public Shared ws As ClientWebSocket
    ''' <summary>
    ''' A CancellationToken built with New can never be cancelled, so operations given this token
    ''' run until they finish or fail.
    ''' </summary>
    Public Shared token As CancellationToken = New CancellationToken()
    Public Shared str_pair As String = "{""type"":""pair"",""data"":{""deviceName"":""PERSAMGRUP"",""macAddress"":""D4:20:00:16:53:C0""}}"

    Public Shared str_kasiyerlisteal As String = "{""type"":""get_cashiers""}"
    Public Shared str_fisiptal As String = "{""type"":""cancel_receipt""}"
    Public Shared str_xraporu As String = "{""type"":""x_report""}"
    Public Shared str_zraporu As String = "{""type"":""z_report""}"
    Public Shared str_gunsonu As String = "{""type"":""day_end""}"
    Public Shared str_belgedurumsorgula As String = "{""type"":""receipt_status""}"
    ''' <summary>
    ''' Holds the same receipt_status request as str_belgedurumsorgula.
    ''' </summary>
    Public Shared str_aratoplam As String = "{""type"":""receipt_status""}"
    ''' <summary>
    ''' Not a full JSON object: it begins inside a quoted key and has no opening brace, so it must
    ''' be spliced into a larger message after an opening quote.
    ''' </summary>
    Public Shared str_tip_earsiv As String = "invoice"": {""docType"": ""INVOICE_E_ARCHIVE"", ""serialNo"": ""INV123"", ""invoiceOrderNo"": ""INVORD123"",""nationalId"": ""12345678901"",""taxId"": ""9876543210"",""invoiceAmount"": 10000,""company"": ""Örnek Şirket A.Ş."",""subscriberNo"": ""SUB123"",""invoiceDateTime"": ""2025-09-12T03:25:00Z""}"
    Public Shared str_departmanal As String = "{""type"":""get_departments""}"
    Public Shared str_departmanekle As String = "{ ""type"": ""add_department"", ""data"": { ""name"": ""İçecek"", ""price"": 1000, ""priceLimit"": 1500, ""quantityUnit"": 0, ""tax"": 10, ""knvTax"": 0, ""knvActive"": false, ""knvIncludeInPrice"": false }}"
    ''' <summary>
    ''' The department number to remove is fixed at 1.
    ''' </summary>
    Public Shared str_departmansil As String = "{ ""type"": ""remove_department"", ""data"": 1}"
    Public Shared str_kdval As String = "{""type"":""get_vats""}"
    Public Shared str_satirsil As String = "{ ""type"": ""remove_item"", ""data"": { ""items"": [ { ""departmentNo"": 1, ""pluNo"": 12345, ""barcode"": ""6789012345678"" } ] }}"
    Public Shared str_satirsatis As String = "{ ""type"": ""add_item"", ""data"": { ""item"": [ { ""departmentNo"": 1, ""vat"": 20, ""pluNo"": 12345, ""barcode"": ""6789012345678"", ""price"": 1000, ""name"": ""Ürün Adı"", ""quantityUnit"": 0, ""quantity"": 2, ""itemOps"": [ { ""type"": ""DISCOUNT_BY_PERCENT"", ""percent"": 10 } ] } ] }}"
    'satirlar
    Public Shared satirs As New Evrak.Satir

End Class

End Namespace
