Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Namespace EvveRia
''' <summary>
''' Ana sayfa
''' </summary>
Public Class Frm_Ana

    Dim data As String = Nothing
    ''' <summary>
    ''' One 1024-byte buffer serves every request; each Receive overwrites it, and only its first
    ''' bytesRec bytes are decoded.
    ''' </summary>
    Dim bytes As Byte() = New Byte(1023) {}
    Dim localEndPoint As IPEndPoint = New IPEndPoint(IPAddress.Loopback, tcp_port)
    Dim listener As Socket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
    ''' <summary>
    ''' End stops the whole process at once. This is also what ends the serving thread, which sits
    ''' blocked in Accept and is not a background thread.
    ''' </summary>
    Private Sub Frm_Ana_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        End
    End Sub


    ''' <summary>
    ''' Dinle
    ''' </summary>
    Private Sub Frm_Ana_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        listener.Bind(localEndPoint)
        listener.Listen(100000)
        ' Accept blocks, so requests are served one at a time on their own thread, leaving the
        ' form's thread free.
        Dim startThread As New Thread(New ThreadStart(AddressOf ServeRequests))
        startThread.Start()

    End Sub

    ''' <summary>
    ''' Thread üzerinde başlat
    ''' </summary>
    Public Function ServeRequests()
        Dim nReturn As String = "00|Gecersiz Deger"

        Try
            Do

                Dim handler As Socket = listener.Accept()
                Try
                data = Nothing
                Dim complete As Boolean = False
                While 1
                    Dim bytesRec As Int32 = handler.Receive(bytes)
                    If bytesRec = 0 Then
                        Exit While
                    End If

                    data += Encoding.UTF8.GetString(bytes, 0, bytesRec)
                    ' The marker is sought in all the text gathered so far, so it is still found
                    ' when it arrives split across two reads, e.g. "...i" followed by "rem".
                    If data.IndexOf("irem") > -1 Then
                        complete = True
                        Exit While
                    End If
                End While

                ' A client that closes its side before sending the marker is dropped with no
                ' answer.
                If Not complete Then
                    handler.Close()
                    Continue Do
                End If

                ' The whole gathered text, marker included, goes to __KodCalistir. Its text result
                ' is sent back as UTF-8 before both directions are shut down.
                nReturn = __KodCalistir(data)

                Dim msg As Byte() = System.Text.Encoding.UTF8.GetBytes(nReturn)
                handler.Send(msg)
                handler.Shutdown(SocketShutdown.Both)
                handler.Close()
                GC.Collect()
                Catch ex As Exception
                ' One client's failure ends its own request only.
                handler.Close()
                End Try
            Loop
        Catch ex As Exception
            ' Only a failure outside one client's handling, such as Accept failing, ends the loop,
            ' and the exception's message becomes the function's result.
            Return ex.Message
        End Try
    End Function


    Private Sub Frm_Ana_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Load runs before Shown, so the device object exists before the listener starts taking
        ' requests.
        yazarkasa = New OKC_Landedor
    End Sub
End Class
End Namespace
