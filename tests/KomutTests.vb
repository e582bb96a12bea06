''' <summary>
''' Commands as Frm_Ana hands them to __KodCalistir, with the device object that gmp3 mode makes.
''' </summary>
Public Class KomutTests
    Sub New()
        IO.Directory.CreateDirectory("log")
        yazarkasa = New OKC_Landedor
    End Sub

    <Fact>
    Sub BilinmeyenKomut()
        Assert.Equal("HATALI KOMUT : yokkomut", __KodCalistir("yokkomut()"))
    End Sub

    <Fact>
    Sub CihazdaOlmayanUye()
        Assert.Equal("YOK", __KodCalistir("cekmeceac()"))
    End Sub

    <Fact>
    Sub BelgeBaslatilmadanSatis()
        Assert.Equal("Belge Başlatılmamış", __KodCalistir("evrak_satirsatis(ELMA,,1,1,10.00,0,0,0,949)"))
    End Sub
End Class
