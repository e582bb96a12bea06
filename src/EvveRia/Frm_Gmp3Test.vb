' A Windows Forms test screen drives a cash-register integration by building text commands written
' like function calls, such as odeme_nakit(12.50,949,mesaj1,mesaj2,mesaj3), passing each one to
' __KodCalistir and sending the returned string to logla. The Load handler creates yazarkasa.
' btn_baglan then pairs with the device at the address typed in TextBox1 and calls DEPARTMANAL to
' fill the department buttons. Department buttons add sale lines built from deps and indirim and
' then refresh txt_tutarodeme from yazarkasa.evrak_aratoplam, and the payment buttons read that
' box as their amount. A result of "0" counts as success, and any other string is treated as a
' message.
Imports System.Net.Sockets
Namespace EvveRia
Public Class Frm_Gmp3Test
    ''' <summary>
    ''' Placed unchanged as the currency-position argument in the invoice-type, department-sale and
    ''' payment commands; the receipt, advance and collection commands do not use it.
    ''' </summary>
    Dim anlikdoviz As String = "949"
    Dim belgetutar As Double = 0
    Dim okcmodel As String = ""
    Private Sub btn_fis_Click(sender As Object, e As EventArgs) Handles btn_fis.Click
        ' Clears the payment amount before a new document starts. DoEvents lets the box repaint
        ' before __KodCalistir runs on the UI thread.
        txt_tutarodeme.Text = 0
        Application.DoEvents()
        logla(__KodCalistir("tip_fis()"))
    End Sub

    Private Sub btn_nakit_Click(sender As Object, e As EventArgs) Handles btn_nakit.Click
        ' Replace turns a comma decimal separator into a dot for the command syntax, so "12,50"
        ' becomes odeme_nakit(12.50,949,mesaj1,mesaj2,mesaj3). This amount is not passed through
        ' FormatNumber first.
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
        ' Uses fixed test arguments: an 11-digit number, PRS and 1, then today's date as eight
        ' digits in yyyyMMdd form, then the currency field.
        logla(__KodCalistir("tip_fatura(12345678901,PRS,1," & Now.Date.ToString("yyyyMMdd") & "," & anlikdoviz & ")"))
    End Sub

    Private Sub btn_efatura_Click(sender As Object, e As EventArgs) Handles btn_efatura.Click
        txt_tutarodeme.Text = 0
        Application.DoEvents()
        ' Same argument layout as tip_fatura, with only the command name changed.
        logla(__KodCalistir("tip_efatura(12345678901,PRS,1," & Now.Date.ToString("yyyyMMdd") & "," & anlikdoviz & ")"))
    End Sub

    Private Sub btn_earsiv_Click(sender As Object, e As EventArgs) Handles btn_earsiv.Click
        txt_tutarodeme.Text = 0
        Application.DoEvents()
        ' Same argument layout as tip_fatura, with only the command name changed.
        logla(__KodCalistir("tip_earsiv(12345678901,PRS,1," & Now.Date.ToString("yyyyMMdd") & "," & anlikdoviz & ")"))
    End Sub

    Private Sub btn_kredi_Click(sender As Object, e As EventArgs) Handles btn_kredi.Click
        ' This is the only payment handler that catches exceptions; the exception's message is
        ' logged instead of escaping the click event.
        Try
            logla(__KodCalistir("odeme_kredi(" & Replace(txt_tutarodeme.Text, ",", ".") & ",0,0," & anlikdoviz & ",mesaj1,mesaj2,mesaj3)"))
        Catch ex As Exception
            logla(ex.Message)
        End Try

    End Sub

    Private Sub dep1_Click1(sender As Object, e As EventArgs) Handles dep1.Click
        ' FormatNumber with GroupDigits False gives two decimals and no thousands separators, and
        ' Replace then swaps the decimal comma for a dot. For example, "1234,5" becomes "1234,50"
        ' and then "1234.50". The sale line uses department entry 0 from deps, along with
        ' indirim.tip, indirim.tutar and the currency.
        Dim sonuc As String = __KodCalistir("evrak_satirsatis(" & deps(0).name & ",""," & 1 & "," & deps(0).id & "," & Replace(FormatNumber(txt_tutardepartman.Text, 2, True, False, False), ",", ".") & ",0," & indirim.tip & "," & indirim.tutar & "," & anlikdoviz & ")")
        ' "0" means the line was accepted; any other text is logged as the device's reply.
        If sonuc <> "0" Then
            logla(Name & " " & sonuc)
        Else
            logla(Name & " " & dep1.Text & " SATIŞ YAPILDI :" & FormatNumber(txt_tutardepartman.Text, 2, True, False, False))
            ' The running subtotal is read directly from yazarkasa, not through a command string,
            ' so the payment buttons charge the whole document.
            txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam(), 2, True, False, False)
        End If

    End Sub

    Private Sub dep2_Click(sender As Object, e As EventArgs) Handles dep2.Click
        ' Same sale flow as dep1, using deps entry 1.
        Dim sonuc As String = __KodCalistir("evrak_satirsatis(" & deps(1).name & ",""," & 1 & "," & deps(1).id & "," & Replace(FormatNumber(txt_tutardepartman.Text, 2, True, False, False), ",", ".") & ",0," & indirim.tip & "," & indirim.tutar & "," & anlikdoviz & ")")
        If sonuc <> "0" Then
            logla(Name & " " & sonuc)
        Else
            logla(Name & " " & deps(1).name & " SATIŞ YAPILDI :" & FormatNumber(txt_tutardepartman.Text, 2, True, False, False))
            txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam(), 2, True, False, False)
        End If
    End Sub

    Private Sub btn_baglan_Click(sender As Object, e As EventArgs) Handles btn_baglan.Click
        logla(Name & " BAĞLANTI YAPILIYOR")
        Application.DoEvents()
        ' The first argument is wse here, wss in Button8_Click and ws in Button10_Click; it is
        ' followed by the TextBox1 text and arguments made of quote characters.
        Dim sonuc As String = __KodCalistir("yazarkasayabagla(wse," & TextBox1.Text & ","",""," & """)")
        ' The device's exact Turkish message is matched as plain text and treated as "already
        ' paired", so departments are loaded as they would be after a clean success. Any other
        ' wording goes to the error branch.
        If sonuc = "Eşleşme sadece cihaz servis modundayken harici entegrasyon menüsünden tamamlanabilir." Then
            logla(Name & " BAĞLANTI KURULDU Eşleşme Zaten Yapılmış")
            DEPARTMANAL()
        ElseIf sonuc <> "0" Then
            logla("Bağlantı Kurulamadı..." & vbCr & "Hata : " & sonuc)
        Else
            logla(Name & " BAĞLANTI KURULDU")
            DEPARTMANAL()
        End If
    End Sub
    Public Sub DEPARTMANAL()
        ' The device info comes back as one string with "~" between entries; it is logged with
        ' each "~" shown as a line break.
        Dim departmanlist As String = __KodCalistir("yazarkasabilgial()")
        logla(Replace(departmanlist, "~", vbCr))
        ' Split returns at least one element even for an empty string, so this check passes for
        ' any non-null reply. The button labels are read from deps, not from this split.
        Dim saymaninda As Integer = departmanlist.Split({"~"}, StringSplitOptions.None).Count
        If saymaninda > 0 Then
            ' An exception while reading deps(n), for example when fewer than six entries exist,
            ' stops the remaining assignments. Buttons already set stay visible, and the empty
            ' Catch discards the error.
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
        ' Same sale flow as dep1, using deps entry 2.
        Dim sonuc As String = __KodCalistir("evrak_satirsatis(" & deps(2).name & ",""," & 1 & "," & deps(2).id & "," & Replace(FormatNumber(txt_tutardepartman.Text, 2, True, False, False), ",", ".") & ",0," & indirim.tip & "," & indirim.tutar & "," & anlikdoviz & ")")
        If sonuc <> "0" Then
            logla(Name & " " & sonuc)
        Else
            logla(Name & " " & deps(2).name & " SATIŞ YAPILDI :" & FormatNumber(txt_tutardepartman.Text, 2, True, False, False))
            txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam(), 2, True, False, False)
        End If
    End Sub

    Private Sub dep4_Click(sender As Object, e As EventArgs) Handles dep4.Click
        ' Same sale flow as dep1, using deps entry 3.
        Dim sonuc As String = __KodCalistir("evrak_satirsatis(" & deps(3).name & ",""," & 1 & "," & deps(3).id & "," & Replace(FormatNumber(txt_tutardepartman.Text, 2, True, False, False), ",", ".") & ",0," & indirim.tip & "," & indirim.tutar & "," & anlikdoviz & ")")
        If sonuc <> "0" Then
            logla(Name & " " & sonuc)
        Else
            logla(Name & " " & deps(3).name & " SATIŞ YAPILDI :" & FormatNumber(txt_tutardepartman.Text, 2, True, False, False))
            txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam(), 2, True, False, False)
        End If
    End Sub

    Private Sub Frm_Gmp3Test_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' yazarkasa must exist before any handler calls evrak_aratoplam on it, so it is created
        ' when the form loads.
        yazarkasa = New OKC_Landedor
    End Sub
    Private Sub btn_yemek_Click(sender As Object, e As EventArgs) Handles btn_yemek.Click
        ' InputBox with an empty prompt supplies the second argument exactly as typed. Cancel
        ' returns an empty string, which leaves two adjacent commas in the command.
        logla(__KodCalistir("odeme_yemekceki(" & Replace(FormatNumber(txt_tutarodeme.Text, 2, True, False, False), ",", ".") & "," & InputBox("") & ",0," & anlikdoviz & ",mesaj1,mesaj2,mesaj3)"))
    End Sub
    Private Sub btn_hediye_Click(sender As Object, e As EventArgs)
        ' Same argument layout as the credit payment, with the amount first passed through
        ' FormatNumber.
        logla(__KodCalistir("odeme_hediyeceki(" & Replace(FormatNumber(txt_tutarodeme.Text, 2, True, False, False), ",", ".") & ",0,0," & anlikdoviz & ",mesaj1,mesaj2,mesaj3)"))
    End Sub

    Private Sub dep5_Click(sender As Object, e As EventArgs) Handles dep5.Click
        ' Same sale flow as dep1, using deps entry 4.
        Dim sonuc As String = __KodCalistir("evrak_satirsatis(" & deps(4).name & ",""," & 1 & "," & deps(4).id & "," & Replace(FormatNumber(txt_tutardepartman.Text, 2, True, False, False), ",", ".") & ",0," & indirim.tip & "," & indirim.tutar & "," & anlikdoviz & ")")
        If sonuc <> "0" Then
            logla(Name & " " & sonuc)
        Else
            logla(Name & " " & deps(4).name & " SATIŞ YAPILDI :" & FormatNumber(txt_tutardepartman.Text, 2, True, False, False))
            txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam(), 2, True, False, False)
        End If
    End Sub

    Private Sub dep6_Click(sender As Object, e As EventArgs) Handles dep6.Click
        ' Same sale flow as dep1, using deps entry 5.
        Dim sonuc As String = __KodCalistir("evrak_satirsatis(" & deps(5).name & ",""," & 1 & "," & deps(5).id & "," & Replace(FormatNumber(txt_tutardepartman.Text, 2, True, False, False), ",", ".") & ",0," & indirim.tip & "," & indirim.tutar & "," & anlikdoviz & ")")
        If sonuc <> "0" Then
            logla(Name & " " & sonuc)
        Else
            logla(Name & " " & deps(5).name & " SATIŞ YAPILDI :" & FormatNumber(txt_tutardepartman.Text, 2, True, False, False))
            txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam(), 2, True, False, False)
        End If
    End Sub

    Private Sub btn_sepet_Click(sender As Object, e As EventArgs) Handles btn_sepet.Click
        ' After the basket command runs, the payment box is refreshed from the subtotal whatever
        ' the logged result was.
        logla(__KodCalistir("evrak_sepetyazdir()"))
        txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam(), 2, True, False, False)
    End Sub

    Private Sub Button9_Click(sender As Object, e As EventArgs)
        txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam(), 2, True, False, False)
    End Sub

    Private Sub btn_avans_Click(sender As Object, e As EventArgs) Handles btn_avans.Click
        ' Fixed test name and 11-digit number; the amount comes from the payment box with only the
        ' comma replaced, and no currency argument is sent.
        logla(__KodCalistir("tip_avansmakbuzu(MITATEC TEST,11111111111," & Replace(txt_tutarodeme.Text, ",", ".") & ")"))
    End Sub

    Private Sub btn_tahsilat_Click(sender As Object, e As EventArgs)
        ' Fixed name, number, PRS, 1234 and an eight-digit value follow the amount.
        logla(__KodCalistir("tip_tahsilat(MITATEC GRUP,11111111111," & Replace(txt_tutarodeme.Text, ",", ".") & ",PRS,1234,15102024)"))
    End Sub

    Private Sub btn_acikhesap_Click(sender As Object, e As EventArgs)
        ' Same argument layout as the credit payment, with the amount first passed through
        ' FormatNumber.
        logla(__KodCalistir("odeme_carihesap(" & Replace(FormatNumber(txt_tutarodeme.Text, 2, True, False, False), ",", ".") & ",0,0," & anlikdoviz & ",mesaj1,mesaj2,mesaj3)"))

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
        ' The discount amount is taken from the department amount box, not the payment box, and is
        ' formatted the same way as a sale line. On success the subtotal is refreshed.
        Dim sonuc As String = __KodCalistir("indirim_tutar(" & Replace(FormatNumber(txt_tutardepartman.Text, 2, True, False, False), ",", ".") & ")")
        If sonuc <> "0" Then
            logla(Name & " " & sonuc)
        Else
            logla(Name & " İNDİRİM YAPILDI :" & FormatNumber(txt_tutardepartman.Text, 2, True, False, False))
            txt_tutarodeme.Text = FormatNumber(yazarkasa.evrak_aratoplam(), 2, True, False, False)
        End If
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        ' Sends evrak_aratoplam as a command and logs the reply, while the sale handlers read the
        ' subtotal directly from yazarkasa.
        logla(__KodCalistir("evrak_aratoplam()"))
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' The X, Z and day-end reports are each one command whose reply is only logged.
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
        ' The wss variant logs the raw reply before checking it, and it does not load departments
        ' on success; Button9 reloads them separately.
        Dim sonuc As String = __KodCalistir("yazarkasayabagla(wss," & TextBox1.Text & ","""","""","""")")
        logla(sonuc.ToString)
        If sonuc = "Eşleşme sadece cihaz servis modundayken harici entegrasyon menüsünden tamamlanabilir." Then
            logla(Name & " BAĞLANTI KURULDU Eşleşme Zaten Yapılmış")
        ElseIf sonuc <> "0" Then
            logla("Bağlantı Kurulamadı..." & vbCr & "Hata : " & sonuc)
        Else
            logla(Name & " BAĞLANTI KURULDU")
        End If
    End Sub

    Private Sub Button9_Click_1(sender As Object, e As EventArgs) Handles Button9.Click
        ' Rebuilds the department buttons without reconnecting.
        DEPARTMANAL()
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        logla(Name & " BAĞLANTI YAPILIYOR")
        Application.DoEvents()
        ' The ws variant uses the same result checks as btn_baglan but does not call DEPARTMANAL.
        Dim sonuc As String = __KodCalistir("yazarkasayabagla(ws," & TextBox1.Text & ","""","""","""")")
        If sonuc = "Eşleşme sadece cihaz servis modundayken harici entegrasyon menüsünden tamamlanabilir." Then
            logla(Name & " BAĞLANTI KURULDU Eşleşme Zaten Yapılmış")
        ElseIf sonuc <> "0" Then
            logla("Bağlantı Kurulamadı..." & vbCr & "Hata : " & sonuc)
        Else
            logla(Name & " BAĞLANTI KURULDU")
        End If
    End Sub

    Private Sub lbl_sonuc_Click(sender As Object, e As EventArgs) Handles lbl_sonuc.Click

    End Sub

    Private Sub Button11_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button17_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub Button11_Click_1(sender As Object, e As EventArgs) Handles Button11.Click
        Application.DoEvents()
        ' Sends kasiyerlogin with fixed arguments and logs the reply as it is, without the "0"
        ' success check.
        Dim sonuc As String = __KodCalistir("kasiyerlogin(1,1234)")
        logla(Name & " " & sonuc)
    End Sub
End Class
End Namespace
