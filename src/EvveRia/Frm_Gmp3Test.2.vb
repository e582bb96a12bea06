Namespace EvveRia
''' <summary>
''' Test form that builds text commands for the cash register, runs them through __KodCalistir and
''' logs each result.
''' </summary>
Public Class Frm_Gmp3Test
    ''' <summary>
    ''' This code is appended as written to every payment and document command.
    ''' </summary>
    Dim anlikdoviz As String = "949" '949 TL, 840 DOLAR, 978 EURO rakam kodları için.
    Dim belgetutar As Double = 0
    Dim okcmodel As String = ""

    Private Sub btn_fis_Click(sender As Object, e As EventArgs) Handles btn_fis.Click
        ' The payment box is cleared before each new document so no amount from the previous one
        ' carries over.
        txt_tutarodeme.Text = 0
        ' Lets the form repaint the cleared box before the device command runs.
        Application.DoEvents()
        logla(__KodCalistir("tip_fis()"))
    End Sub

    Private Sub btn_nakit_Click(sender As Object, e As EventArgs) Handles btn_nakit.Click
        ' Commands use commas to separate arguments, so a decimal comma must become a dot or the
        ' amount splits in two; "12,50" is sent as "12.50".
        logla(__KodCalistir("odeme_nakit(" & Replace(txt_tutarodeme.Text, ",", ".") & "," & anlikdoviz & ",mesaj1,mesaj2,mesaj3)"))
    End Sub

    Private Sub btn_iptal_Click(sender As Object, e As EventArgs) Handles btn_iptal.Click
        txt_tutarodeme.Text = 0
        Application.DoEvents()
        logla(__KodCalistir("evrak_belgeiptal()"))
    End Sub

    Private Sub btn_fatura_Click(sender As Object, e As EventArgs) Handles btn_fatura.Click
        txt_tutarodeme.Text = 0
        Application.DoEvents()
        ' The date goes in as eight digits, year then month then day, from the local clock.
        logla(__KodCalistir("tip_fatura(12345678901,PRS,1," & Now.Date.ToString("yyyyMMdd") & "," & anlikdoviz & ")"))
    End Sub

    Private Sub btn_efatura_Click(sender As Object, e As EventArgs) Handles btn_efatura.Click
        txt_tutarodeme.Text = 0
        Application.DoEvents()
        logla(__KodCalistir("tip_efatura(12345678901,PRS,1," & Now.Date.ToString("yyyyMMdd") & "," & anlikdoviz & ")"))
    End Sub

    Private Sub btn_earsiv_Click(sender As Object, e As EventArgs) Handles btn_earsiv.Click
        txt_tutarodeme.Text = 0
        Application.DoEvents()
        logla(__KodCalistir("tip_earsiv(12345678901,PRS,1," & Now.Date.ToString("yyyyMMdd") & "," & anlikdoviz & ")"))
    End Sub

    Private Sub btn_kredi_Click(sender As Object, e As EventArgs) Handles btn_kredi.Click
        Try
            ' Only this payment handler catches exceptions; a failure here is logged instead of
            ' reaching the form.
            logla(__KodCalistir("odeme_kredi(" & Replace(txt_tutarodeme.Text, ",", ".") & ",0,0," & anlikdoviz & ",mesaj1,mesaj2,mesaj3)"))
        Catch ex As Exception
            logla(ex.Message)
        End Try
    End Sub

    Private Sub dep1_Click1(sender As Object, e As EventArgs) Handles dep1.Click
        Dim sonuc As String = __KodCalistir("evrak_satirsatis(" & deps(0).name _
                                         & ",""" _
                                         & ",20," & deps(0).id _
                                         & ",0.456,0," _
                                         & indirim.tip _
                                         & "," _
                                         & indirim.tutar _
                                         & "," & anlikdoviz & ")")

        If sonuc <> "0" Then
            logla(Name & " " & sonuc)
        Else
            logla(Name & " " & dep1.Text & " SATIŞ YAPILDI :" & FormatNumber(txt_tutardepartman.Text, 2).ToString)
            txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam, 2).ToString
        End If

    End Sub
    Private Sub dep2_Click(sender As Object, e As EventArgs) Handles dep2.Click
        ' FormatNumber rounds to two decimals in the current culture before the comma is swapped
        ' for a dot; an entry of "12,5" becomes "12,50" and then "12.50".
        Dim sonuc As String = __KodCalistir("evrak_satirsatis(" & deps(1).name _
                                         & ",""" _
                                         & ",1," & deps(1).id _
                                         & "," & Replace(FormatNumber(txt_tutardepartman.Text, 2).ToString, ",", ".") _
                                         & ",0," _
                                         & indirim.tip _
                                         & "," _
                                         & indirim.tutar _
                                         & "," & anlikdoviz & ")")

        ' The call returns "0" on success; any other string is the device's message and is logged
        ' as it is.
        If sonuc <> "0" Then
            logla(Name & " " & sonuc)
        Else
            logla(Name & " " & deps(1).name & " SATIŞ YAPILDI :" & FormatNumber(txt_tutardepartman.Text, 2).ToString)
            ' After a sale, the payment box is refilled from the device's running subtotal, so a
            ' later payment button sends the full document total.
            txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam, 2).ToString
        End If
    End Sub

    ''' <summary>
    ''' Connects over the serial transport using the address in TextBox1, then loads the
    ''' departments. A plain "0" means connected.
    ''' </summary>
    Private Sub btn_baglan_Click(sender As Object, e As EventArgs) Handles btn_baglan.Click
        logla(Name & " BAĞLANTI YAPILIYOR")
        Application.DoEvents()
        Dim baglanti As String = __KodCalistir("yazarkasayabagla(seriport," & TextBox1.Text & ","""","""","""")")
        ' The exact device text for an already-paired device is compared character for character
        ' and counted as a connection. Any change to that message sends it down the error branch.
        If baglanti = "Eşleşme sadece cihaz servis modundayken harici entegrasyon menüsünden tamamlanabilir." Then
            logla(Name & " BAĞLANTI KURULDU Eşleşme Zaten Yapılmış")
            DEPARTMANAL()
        Else
            If baglanti <> "0" Then
                logla("Bağlantı Kurulamadı..." & Chr(13) & "Hata : " & baglanti)
            Else
                logla(Name & " BAĞLANTI KURULDU")
                DEPARTMANAL()
            End If
        End If


    End Sub

    ''' <summary>
    ''' Asks the device for its info and logs it with each "~" turned into a line break. Buttons
    ''' dep1 to dep6 take their names from deps(0) to deps(5) in order. If deps has fewer than six
    ''' entries, the first missing index throws and is caught, so the remaining buttons keep their
    ''' previous text and visibility.
    ''' </summary>
    Sub DEPARTMANAL()
        Dim depSonuc As String = __KodCalistir("yazarkasabilgial()")
        logla(Replace(depSonuc, "~", Chr(13)))
        Dim tumDepartmanlar() As String = depSonuc.Split(New String() {"~"}, StringSplitOptions.None)
        If tumDepartmanlar.Count > 0 Then
            Try
                dep1.Text = deps(0).name
                dep1.Visible = True

                dep2.Text = deps(1).name
                dep2.Visible = True

                dep3.Text = deps(2).name
                dep3.Visible = True

                dep4.Text = deps(3).name
                dep4.Visible = True

                dep5.Text = deps(4).name
                dep5.Visible = True

                dep6.Text = deps(5).name
                dep6.Visible = True

            Catch ex As Exception

            End Try
        End If
    End Sub

    Private Sub dep3_Click(sender As Object, e As EventArgs) Handles dep3.Click
        Dim sonuc As String = __KodCalistir("evrak_satirsatis(" & deps(2).name _
                                         & ",""" _
                                         & ",1," & deps(2).id _
                                         & "," & Replace(FormatNumber(txt_tutardepartman.Text, 2).ToString, ",", ".") _
                                         & ",0," _
                                         & indirim.tip _
                                         & "," _
                                         & indirim.tutar _
                                         & "," & anlikdoviz & ")")

        If sonuc <> "0" Then
            logla(Name & " " & sonuc)
        Else
            logla(Name & " " & deps(2).name & " SATIŞ YAPILDI :" & FormatNumber(txt_tutardepartman.Text, 2).ToString)
            txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam, 2).ToString
        End If
    End Sub

    Private Sub dep4_Click(sender As Object, e As EventArgs) Handles dep4.Click
        Dim sonuc As String = __KodCalistir("evrak_satirsatis(" & deps(3).name _
                                         & ",""" _
                                         & ",1," & deps(3).id _
                                         & "," & Replace(FormatNumber(txt_tutardepartman.Text, 2).ToString, ",", ".") _
                                         & ",0," _
                                         & indirim.tip _
                                         & "," _
                                         & indirim.tutar _
                                         & "," & anlikdoviz & ")")

        If sonuc <> "0" Then
            logla(Name & " " & sonuc)
        Else
            logla(Name & " " & deps(3).name & " SATIŞ YAPILDI :" & FormatNumber(txt_tutardepartman.Text, 2).ToString)
            txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam, 2).ToString
        End If
    End Sub

    Private Sub Frm_Gmp3Test_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Every handler that reads evrak_aratoplam depends on the device object created here at
        ' form load.
        yazarkasa = New OKC_Landedor
    End Sub

    Private Sub btn_yemek_Click(sender As Object, e As EventArgs) Handles btn_yemek.Click
        ' The operator's input box text is passed as the second argument without changes; Cancel
        ' gives an empty string, so that argument is sent empty.
        logla(__KodCalistir("odeme_yemekceki(" & Replace(FormatNumber(txt_tutarodeme.Text, 2).ToString, ",", ".") & "," & InputBox("") & ",0," & anlikdoviz & ",mesaj1,mesaj2,mesaj3)"))
    End Sub

    Private Sub btn_hediye_Click(sender As Object, e As EventArgs)
        logla(__KodCalistir("odeme_hediyeceki(" & Replace(FormatNumber(txt_tutarodeme.Text, 2).ToString, ",", ".") & ",0,0," & anlikdoviz & ",mesaj1,mesaj2,mesaj3)"))
    End Sub

    Private Sub dep5_Click(sender As Object, e As EventArgs) Handles dep5.Click
        Dim sonuc As String = __KodCalistir("evrak_satirsatis(" & deps(4).name _
                                        & ",""" _
                                        & ",1," & deps(4).id _
                                        & "," & Replace(FormatNumber(txt_tutardepartman.Text, 2).ToString, ",", ".") _
                                        & ",0," _
                                        & indirim.tip _
                                        & "," _
                                        & indirim.tutar _
                                        & "," & anlikdoviz & ")")

        If sonuc <> "0" Then
            logla(Name & " " & sonuc)
        Else
            logla(Name & " " & deps(4).name & " SATIŞ YAPILDI :" & FormatNumber(txt_tutardepartman.Text, 2).ToString)
            txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam, 2).ToString
        End If
    End Sub

    Private Sub dep6_Click(sender As Object, e As EventArgs) Handles dep6.Click
        Dim sonuc As String = __KodCalistir("evrak_satirsatis(" & deps(5).name _
                                        & ",""" _
                                        & ",1," & deps(5).id _
                                        & "," & Replace(FormatNumber(txt_tutardepartman.Text, 2).ToString, ",", ".") _
                                        & ",0," _
                                        & indirim.tip _
                                        & "," _
                                        & indirim.tutar _
                                        & "," & anlikdoviz & ")")

        If sonuc <> "0" Then
            logla(Name & " " & sonuc)
        Else
            logla(Name & " " & deps(5).name & " SATIŞ YAPILDI :" & FormatNumber(txt_tutardepartman.Text, 2).ToString)
            txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam, 2).ToString
        End If
    End Sub

    Private Sub btn_sepet_Click(sender As Object, e As EventArgs) Handles btn_sepet.Click
        logla(__KodCalistir("evrak_sepetyazdir()"))
        ' FormatNumber is used here only for display; the value is not sent back to the device.
        txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam, 2)
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs)
        txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam, 2)
    End Sub

    Private Sub btn_avans_Click(sender As Object, e As EventArgs) Handles btn_avans.Click
        logla(__KodCalistir("tip_avansmakbuzu(MITATEC TEST,11111111111," & txt_tutarodeme.Text & ")"))
    End Sub

    Private Sub btn_tahsilat_Click(sender As Object, e As EventArgs)
        logla(__KodCalistir("tip_tahsilat(MITATEC GRUP,11111111111," & txt_tutarodeme.Text & ",PRS,1234,15102024)"))
    End Sub

    Private Sub btn_acikhesap_Click(sender As Object, e As EventArgs)
        logla(__KodCalistir("odeme_carihesap(" & Replace(FormatNumber(txt_tutarodeme.Text, 2).ToString, ",", ".") & ",0,0," & anlikdoviz & ",mesaj1,mesaj2,mesaj3)"))
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        logla(__KodCalistir("tip_yemekfisi()"))
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs)
    End Sub

    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub Button2_Click_1(sender As Object, e As EventArgs) Handles Button2.Click
        logla(__KodCalistir("evrak_belgeodemekontrol()"))
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' The discount amount is read from the sale amount box, not the payment box.
        Dim sonuc As String = __KodCalistir("indirim_tutar(" & Replace(FormatNumber(txt_tutardepartman.Text, 2).ToString, ",", ".") & ")")
        If sonuc <> "0" Then
            logla(Name & " " & sonuc)
        Else
            logla(Name & " İNDİRİM YAPILDI :" & FormatNumber(txt_tutardepartman.Text, 2).ToString)
            txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam, 2).ToString
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        logla(__KodCalistir("evrak_aratoplam()"))
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        logla(__KodCalistir("rapor_x()"))
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        logla(__KodCalistir("rapor_z()"))
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        logla(__KodCalistir("rapor_gunsonu()"))
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        logla(Name & " BAĞLANTI YAPILIYOR")
        Application.DoEvents()
        ' Same connection flow over tcpip, but departments are not loaded here; Button9 does that
        ' separately.
        Dim baglanti As String = __KodCalistir("yazarkasayabagla(tcpip," & TextBox1.Text & ","""","""","""")")
        If baglanti = "Eşleşme sadece cihaz servis modundayken harici entegrasyon menüsünden tamamlanabilir." Then
            logla(Name & " BAĞLANTI KURULDU Eşleşme Zaten Yapılmış")
        Else
            If baglanti <> "0" Then
                logla("Bağlantı Kurulamadı..." & Chr(13) & "Hata : " & baglanti)
            Else
                logla(Name & " BAĞLANTI KURULDU")
            End If
        End If
    End Sub

    Private Sub Button9_Click_1(sender As Object, e As EventArgs) Handles Button9.Click
        DEPARTMANAL()
    End Sub
End Class
End Namespace
