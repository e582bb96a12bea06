Namespace AppHost
Public MustInherit Class CommandBase
    Public MustOverride Function Compose(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function Compose(value1 As String) As String
    Public MustOverride Function Compose() As String
    Public MustOverride Function Render(value1 As String) As String
    Public MustOverride Function Render() As String
    Public MustOverride Function Translate() As String
    Public MustOverride Function Encode() As String
    Public MustOverride Function Compose(value1 As String, value2 As String, value3 As String) As String
    Public MustOverride Function Compose(value1 As String, value2 As String) As String
    Public MustOverride Function Decode() As String
    Public MustOverride Function Translate(value1 As String) As String
    Public MustOverride Function Format() As String
    Public MustOverride Function Validate() As String
    Public MustOverride Function Compose(value1 As String, value2 As String, value3 As String, value4 As String) As String
    Public MustOverride Function Render(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function Translate(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function Encode(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function Render(value1 As String, value2 As String, value3 As String) As String
    Public MustOverride Function Render(value1 As String, value2 As String) As String
    Public MustOverride Function Normalize() As String
    Public MustOverride Function Encode(value1 As String) As String
    Public MustOverride Function Decode(value1 As String) As String
    Public MustOverride Function Convert() As String
    Public MustOverride Function Compose(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String, value6 As String) As String
    Public MustOverride Function Render(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String, value6 As String) As String
    Public MustOverride Function Assemble() As String
    Public MustOverride Function Format(value1 As String) As String
    Public MustOverride Function Extract() As String
    Public MustOverride Function Parse() As String
    Public MustOverride Function Transform() As String
    Public MustOverride Function Compose(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String, value6 As String, value7 As String, value8 As String, value9 As String) As String
    Public MustOverride Function Sanitize() As String
    Public MustOverride Function Compose(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String, value6 As String, value7 As String) As String
    Public MustOverride Function Translate(value1 As String, value2 As String) As String
    Public MustOverride Function Encode(value1 As String, value2 As String) As String
    Public MustOverride Function Validate(value1 As String) As String
    Public MustOverride Function Normalize(value1 As String) As String
    Public MustOverride Function Wrap() As String
    Public MustOverride Function Describe() As String
    Public MustOverride Function Convert(value1 As String) As String
    Public MustOverride Function Translate(value1 As String, value2 As String, value3 As String) As String
    Public MustOverride Function Decode(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function Encode(value1 As String, value2 As String, value3 As String) As String
    Public MustOverride Function Decode(value1 As String, value2 As String) As String
    Public MustOverride Function Format(value1 As String, value2 As String) As String
    Public MustOverride Function Summarize() As String
    Public MustOverride Function Compose(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String, value6 As String, value7 As String, value8 As String) As String
    Public MustOverride Function Format(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function UnsupportedInvoice(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String, value6 As String, value7 As String) As String
    Public MustOverride Function Validate(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function Translate(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String, value6 As String) As String
    Public MustOverride Function Normalize(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function Convert(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function Assemble(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function Extract(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function Parse(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function Transform(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function Sanitize(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function Wrap(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String) As String
    Public MustOverride Function Assemble(value1 As String) As String
    Public MustOverride Function Extract(value1 As String) As String
    Public MustOverride Function Label() As String
    Public MustOverride Function Identify() As String
    Public MustOverride Function Compose(value1 As String, value2 As String, value3 As String, value4 As String, value5 As String, value6 As String, value7 As String, value8 As String, value9 As String, value10 As String) As String
    Public MustOverride Function Initialize() As String
    Public MustOverride Function Complete() As String
    Public MustOverride Function Fetch() As String
    Public MustOverride Function Store() As String
    Public MustOverride Function Parse(value1 As String) As String
    Public MustOverride Function Transform(value1 As String) As String
    Public MustOverride Function Render(value1 As String, value2 As String, value3 As String, value4 As String) As String
End Class
End Namespace
