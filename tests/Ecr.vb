Imports System.Threading
Imports Newtonsoft.Json.Linq

''' <summary>
''' Test fixture: for each test, starts the register stand-in (stubs/LandedorEcr) on a free loopback
''' port and places sertifika.txt where yazarkasabagla looks; the stand-in's printed lines tell
''' what it received.
''' </summary>
Public MustInherit Class Ecr
    Implements IDisposable

    Protected ReadOnly Adres As String
    Protected ReadOnly KokParmakIzi As String
    ReadOnly surec As Process
    ReadOnly satirlar As New List(Of String)
    ''' <summary>
    ''' Index just past the last line Alinan matched, so each call only sees messages received
    ''' later.
    ''' </summary>
    Dim okunan As Integer = 0

    Sub New()
        IO.Directory.CreateDirectory("log")
        IO.File.WriteAllText(IO.Path.Combine(Application.StartupPath, "sertifika.txt"), "")
        Dim kok = Application.StartupPath
        Do Until IO.Directory.Exists(IO.Path.Combine(kok, "stubs"))
            kok = IO.Path.GetDirectoryName(kok)
        Loop
        Dim port = BosPort()
        Adres = "ws://127.0.0.1:" & port & "/orders"
        surec = Process.Start(New ProcessStartInfo("dotnet", """" & IO.Path.Combine(kok, "stubs/LandedorEcr/bin/Debug/net10.0/LandedorEcr.dll") & """ " & port) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .StandardOutputEncoding = Text.Encoding.UTF8})
        AddHandler surec.OutputDataReceived, Sub(s, e)
                                                  SyncLock satirlar
                                                      If e.Data IsNot Nothing Then satirlar.Add(e.Data)
                                                  End SyncLock
                                              End Sub
        surec.BeginOutputReadLine()
        ' "listening" is printed only after the HTTP listener has started, so connections made
        ' after this point reach it.
        Assert.True(Bekle(Function() Satir("listening") IsNot Nothing), "the stand-in did not start")
        ' "root CA " is 8 characters long, so Substring(8) leaves just the thumbprint.
        KokParmakIzi = Satir("root CA ").Substring(8)
        ' Each test gets a fresh device object, so no state carries over from an earlier test.
        yazarkasa = New OKC_Landedor
    End Sub

    Protected Shared Function BosPort() As Integer
        Dim dinleyici As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        dinleyici.Start()
        BosPort = CType(dinleyici.LocalEndpoint, Net.IPEndPoint).Port
        dinleyici.Stop()
    End Function

    ''' <summary>
    ''' 200 tries with 50 ms between them gives about 10 seconds before the wait gives up.
    ''' </summary>
    Protected Shared Function Bekle(kosul As Func(Of Boolean)) As Boolean
        For i = 1 To 200
            If kosul() Then Return True
            Thread.Sleep(50)
        Next
        Return False
    End Function

    Protected Function Satir(baslangic As String) As String
        SyncLock satirlar
            Return satirlar.FirstOrDefault(Function(s) s.StartsWith(baslangic))
        End SyncLock
    End Function

    Protected Sub Baglan()
        Assert.Equal("0", __KodCalistir("yazarkasayabagla(ws," & Adres & ",0,0,0000)"))
    End Sub

    ''' <summary>
    ''' The next message of that type that the stand-in received after the one last returned.
    ''' </summary>
    Protected Function Alinan(tip As String) As JObject
        Dim bulunan As JObject = Nothing
        ' Bekle's result is not used; the assertion below reports the failure with the missing
        ' message type instead.
        Bekle(Function()
                  SyncLock satirlar
                      For i = okunan To satirlar.Count - 1
                          If Not satirlar(i).StartsWith("<< ") Then Continue For
                          Dim mesaj = JObject.Parse(satirlar(i).Substring(3))
                          If mesaj("type").ToString() = tip Then
                              bulunan = mesaj
                              okunan = i + 1
                              Return True
                          End If
                      Next
                  End SyncLock
                  Return False
              End Function)
        Assert.True(bulunan IsNot Nothing, "the stand-in received no " & tip)
        Return bulunan
    End Function

    ''' <summary>
    ''' The types of every message the stand-in received, in order.
    ''' </summary>
    Protected Function Tipler() As List(Of String)
        SyncLock satirlar
            Return satirlar.Where(Function(s) s.StartsWith("<< ")).Select(Function(s) JObject.Parse(s.Substring(3))("type").ToString()).ToList()
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        surec.Kill()
        surec.WaitForExit()
    End Sub
End Class
