Namespace EvveRia
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Gmp3Test
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Gmp3Test))
        Me.btn_efatura = New System.Windows.Forms.Button()
        Me.btn_fatura = New System.Windows.Forms.Button()
        Me.btn_earsiv = New System.Windows.Forms.Button()
        Me.btn_fis = New System.Windows.Forms.Button()
        Me.btn_baglan = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dep4 = New System.Windows.Forms.Button()
        Me.dep3 = New System.Windows.Forms.Button()
        Me.dep1 = New System.Windows.Forms.Button()
        Me.dep2 = New System.Windows.Forms.Button()
        Me.txt_tutarodeme = New System.Windows.Forms.TextBox()
        Me.txt_tutardepartman = New System.Windows.Forms.TextBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.btn_kredi = New System.Windows.Forms.Button()
        Me.btn_nakit = New System.Windows.Forms.Button()
        Me.btn_iptal = New System.Windows.Forms.Button()
        Me.lbl_sonuc = New System.Windows.Forms.Label()
        Me.btn_yemek = New System.Windows.Forms.Button()
        Me.dep5 = New System.Windows.Forms.Button()
        Me.dep6 = New System.Windows.Forms.Button()
        Me.btn_sepet = New System.Windows.Forms.Button()
        Me.btn_avans = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmb_kasiyerkod = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txt_kasiyersifre = New System.Windows.Forms.TextBox()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btn_efatura
        '
        Me.btn_efatura.BackColor = System.Drawing.Color.Gray
        Me.btn_efatura.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btn_efatura.ForeColor = System.Drawing.Color.Silver
        Me.btn_efatura.Location = New System.Drawing.Point(218, 225)
        Me.btn_efatura.Name = "btn_efatura"
        Me.btn_efatura.Size = New System.Drawing.Size(195, 40)
        Me.btn_efatura.TabIndex = 238
        Me.btn_efatura.Text = "E-FATURA"
        Me.btn_efatura.UseVisualStyleBackColor = False
        '
        'btn_fatura
        '
        Me.btn_fatura.BackColor = System.Drawing.Color.Gray
        Me.btn_fatura.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btn_fatura.ForeColor = System.Drawing.Color.Silver
        Me.btn_fatura.Location = New System.Drawing.Point(218, 179)
        Me.btn_fatura.Name = "btn_fatura"
        Me.btn_fatura.Size = New System.Drawing.Size(195, 40)
        Me.btn_fatura.TabIndex = 239
        Me.btn_fatura.Text = "FATURA BAŞLAT"
        Me.btn_fatura.UseVisualStyleBackColor = False
        '
        'btn_earsiv
        '
        Me.btn_earsiv.BackColor = System.Drawing.Color.Gray
        Me.btn_earsiv.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btn_earsiv.ForeColor = System.Drawing.Color.Silver
        Me.btn_earsiv.Location = New System.Drawing.Point(218, 271)
        Me.btn_earsiv.Name = "btn_earsiv"
        Me.btn_earsiv.Size = New System.Drawing.Size(195, 40)
        Me.btn_earsiv.TabIndex = 237
        Me.btn_earsiv.Text = "E-ARSIV"
        Me.btn_earsiv.UseVisualStyleBackColor = False
        '
        'btn_fis
        '
        Me.btn_fis.BackColor = System.Drawing.Color.Gray
        Me.btn_fis.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btn_fis.ForeColor = System.Drawing.Color.Silver
        Me.btn_fis.Location = New System.Drawing.Point(218, 133)
        Me.btn_fis.Name = "btn_fis"
        Me.btn_fis.Size = New System.Drawing.Size(195, 40)
        Me.btn_fis.TabIndex = 235
        Me.btn_fis.Text = "FİŞ BAŞLAT"
        Me.btn_fis.UseVisualStyleBackColor = False
        '
        'btn_baglan
        '
        Me.btn_baglan.BackColor = System.Drawing.Color.Gray
        Me.btn_baglan.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btn_baglan.ForeColor = System.Drawing.Color.Silver
        Me.btn_baglan.Location = New System.Drawing.Point(17, 179)
        Me.btn_baglan.Name = "btn_baglan"
        Me.btn_baglan.Size = New System.Drawing.Size(196, 40)
        Me.btn_baglan.TabIndex = 151
        Me.btn_baglan.Text = "WS EŞLE"
        Me.btn_baglan.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Black
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(419, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(195, 23)
        Me.Label6.TabIndex = 257
        Me.Label6.Text = "SATIŞ TUTARI"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dep4
        '
        Me.dep4.BackColor = System.Drawing.Color.Gray
        Me.dep4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.dep4.ForeColor = System.Drawing.Color.Silver
        Me.dep4.Location = New System.Drawing.Point(419, 271)
        Me.dep4.Name = "dep4"
        Me.dep4.Size = New System.Drawing.Size(195, 40)
        Me.dep4.TabIndex = 253
        Me.dep4.Text = "DEPARTMAN 4"
        Me.dep4.UseVisualStyleBackColor = False
        Me.dep4.Visible = False
        '
        'dep3
        '
        Me.dep3.BackColor = System.Drawing.Color.Gray
        Me.dep3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.dep3.ForeColor = System.Drawing.Color.Silver
        Me.dep3.Location = New System.Drawing.Point(419, 225)
        Me.dep3.Name = "dep3"
        Me.dep3.Size = New System.Drawing.Size(195, 40)
        Me.dep3.TabIndex = 252
        Me.dep3.Text = "DEPARTMAN 3"
        Me.dep3.UseVisualStyleBackColor = False
        Me.dep3.Visible = False
        '
        'dep1
        '
        Me.dep1.BackColor = System.Drawing.Color.Gray
        Me.dep1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.dep1.ForeColor = System.Drawing.Color.Silver
        Me.dep1.Location = New System.Drawing.Point(419, 133)
        Me.dep1.Name = "dep1"
        Me.dep1.Size = New System.Drawing.Size(195, 40)
        Me.dep1.TabIndex = 248
        Me.dep1.Text = "DEPARTMAN 1"
        Me.dep1.UseVisualStyleBackColor = False
        Me.dep1.Visible = False
        '
        'dep2
        '
        Me.dep2.BackColor = System.Drawing.Color.Gray
        Me.dep2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.dep2.ForeColor = System.Drawing.Color.Silver
        Me.dep2.Location = New System.Drawing.Point(419, 179)
        Me.dep2.Name = "dep2"
        Me.dep2.Size = New System.Drawing.Size(195, 40)
        Me.dep2.TabIndex = 251
        Me.dep2.Text = "DEPARTMAN 2"
        Me.dep2.UseVisualStyleBackColor = False
        Me.dep2.Visible = False
        '
        'txt_tutarodeme
        '
        Me.txt_tutarodeme.BackColor = System.Drawing.Color.Gray
        Me.txt_tutarodeme.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txt_tutarodeme.ForeColor = System.Drawing.Color.Silver
        Me.txt_tutarodeme.Location = New System.Drawing.Point(620, 97)
        Me.txt_tutarodeme.Name = "txt_tutarodeme"
        Me.txt_tutarodeme.Size = New System.Drawing.Size(195, 30)
        Me.txt_tutarodeme.TabIndex = 265
        Me.txt_tutarodeme.Text = "0"
        Me.txt_tutarodeme.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txt_tutardepartman
        '
        Me.txt_tutardepartman.BackColor = System.Drawing.Color.Gray
        Me.txt_tutardepartman.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txt_tutardepartman.ForeColor = System.Drawing.Color.Silver
        Me.txt_tutardepartman.Location = New System.Drawing.Point(419, 98)
        Me.txt_tutardepartman.Name = "txt_tutardepartman"
        Me.txt_tutardepartman.Size = New System.Drawing.Size(195, 30)
        Me.txt_tutardepartman.TabIndex = 258
        Me.txt_tutardepartman.Text = "1"
        Me.txt_tutardepartman.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Black
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.Location = New System.Drawing.Point(620, 72)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(195, 23)
        Me.Label22.TabIndex = 264
        Me.Label22.Text = "ÖDEME TUTAR"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_kredi
        '
        Me.btn_kredi.BackColor = System.Drawing.Color.Gray
        Me.btn_kredi.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btn_kredi.ForeColor = System.Drawing.Color.Silver
        Me.btn_kredi.Location = New System.Drawing.Point(620, 225)
        Me.btn_kredi.Name = "btn_kredi"
        Me.btn_kredi.Size = New System.Drawing.Size(195, 40)
        Me.btn_kredi.TabIndex = 260
        Me.btn_kredi.Text = "KREDİ ÖDEME"
        Me.btn_kredi.UseVisualStyleBackColor = False
        '
        'btn_nakit
        '
        Me.btn_nakit.BackColor = System.Drawing.Color.Gray
        Me.btn_nakit.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btn_nakit.ForeColor = System.Drawing.Color.Silver
        Me.btn_nakit.Location = New System.Drawing.Point(620, 179)
        Me.btn_nakit.Name = "btn_nakit"
        Me.btn_nakit.Size = New System.Drawing.Size(195, 40)
        Me.btn_nakit.TabIndex = 259
        Me.btn_nakit.Text = "NAKİT ÖDEME"
        Me.btn_nakit.UseVisualStyleBackColor = False
        '
        'btn_iptal
        '
        Me.btn_iptal.BackColor = System.Drawing.Color.Gray
        Me.btn_iptal.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btn_iptal.ForeColor = System.Drawing.Color.Silver
        Me.btn_iptal.Location = New System.Drawing.Point(220, 363)
        Me.btn_iptal.Name = "btn_iptal"
        Me.btn_iptal.Size = New System.Drawing.Size(195, 40)
        Me.btn_iptal.TabIndex = 249
        Me.btn_iptal.Text = "BELGE IPTAL"
        Me.btn_iptal.UseVisualStyleBackColor = False
        '
        'lbl_sonuc
        '
        Me.lbl_sonuc.BackColor = System.Drawing.Color.DimGray
        Me.lbl_sonuc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lbl_sonuc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.lbl_sonuc.ForeColor = System.Drawing.Color.Gainsboro
        Me.lbl_sonuc.Location = New System.Drawing.Point(0, 578)
        Me.lbl_sonuc.Name = "lbl_sonuc"
        Me.lbl_sonuc.Size = New System.Drawing.Size(829, 142)
        Me.lbl_sonuc.TabIndex = 305
        Me.lbl_sonuc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_yemek
        '
        Me.btn_yemek.BackColor = System.Drawing.Color.Gray
        Me.btn_yemek.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btn_yemek.ForeColor = System.Drawing.Color.Silver
        Me.btn_yemek.Location = New System.Drawing.Point(12, 455)
        Me.btn_yemek.Name = "btn_yemek"
        Me.btn_yemek.Size = New System.Drawing.Size(195, 40)
        Me.btn_yemek.TabIndex = 316
        Me.btn_yemek.Text = "YEMEK ÇEKİ ÖDEME"
        Me.btn_yemek.UseVisualStyleBackColor = False
        '
        'dep5
        '
        Me.dep5.BackColor = System.Drawing.Color.Gray
        Me.dep5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.dep5.ForeColor = System.Drawing.Color.Silver
        Me.dep5.Location = New System.Drawing.Point(419, 317)
        Me.dep5.Name = "dep5"
        Me.dep5.Size = New System.Drawing.Size(195, 40)
        Me.dep5.TabIndex = 320
        Me.dep5.Text = "DEPARTMAN 5"
        Me.dep5.UseVisualStyleBackColor = False
        Me.dep5.Visible = False
        '
        'dep6
        '
        Me.dep6.BackColor = System.Drawing.Color.Gray
        Me.dep6.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.dep6.ForeColor = System.Drawing.Color.Silver
        Me.dep6.Location = New System.Drawing.Point(419, 363)
        Me.dep6.Name = "dep6"
        Me.dep6.Size = New System.Drawing.Size(195, 40)
        Me.dep6.TabIndex = 321
        Me.dep6.Text = "DEPARTMAN 6"
        Me.dep6.UseVisualStyleBackColor = False
        Me.dep6.Visible = False
        '
        'btn_sepet
        '
        Me.btn_sepet.BackColor = System.Drawing.Color.Gray
        Me.btn_sepet.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btn_sepet.ForeColor = System.Drawing.Color.Silver
        Me.btn_sepet.Location = New System.Drawing.Point(419, 455)
        Me.btn_sepet.Name = "btn_sepet"
        Me.btn_sepet.Size = New System.Drawing.Size(195, 40)
        Me.btn_sepet.TabIndex = 322
        Me.btn_sepet.Text = "SEPET YAZDIR"
        Me.btn_sepet.UseVisualStyleBackColor = False
        '
        'btn_avans
        '
        Me.btn_avans.BackColor = System.Drawing.Color.Gray
        Me.btn_avans.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.btn_avans.ForeColor = System.Drawing.Color.Silver
        Me.btn_avans.Location = New System.Drawing.Point(218, 317)
        Me.btn_avans.Name = "btn_avans"
        Me.btn_avans.Size = New System.Drawing.Size(195, 40)
        Me.btn_avans.TabIndex = 325
        Me.btn_avans.Text = "AVANS MAKBUZU"
        Me.btn_avans.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.Gray
        Me.Button1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Silver
        Me.Button1.Location = New System.Drawing.Point(12, 409)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(195, 40)
        Me.Button1.TabIndex = 328
        Me.Button1.Text = "YEMEK ÇEKİ"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(13, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(802, 23)
        Me.Label1.TabIndex = 329
        Me.Label1.Text = "SERVIS ADRES"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.Gray
        Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.Silver
        Me.TextBox1.Location = New System.Drawing.Point(13, 36)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(802, 30)
        Me.TextBox1.TabIndex = 0
        Me.TextBox1.Text = "wss://192.168.1.140:3000/orders"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.Gray
        Me.Button2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Silver
        Me.Button2.Location = New System.Drawing.Point(19, 271)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(195, 40)
        Me.Button2.TabIndex = 330
        Me.Button2.Text = "BELGE KONTROLÜ"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Gray
        Me.Button3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.Silver
        Me.Button3.Location = New System.Drawing.Point(419, 409)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(195, 40)
        Me.Button3.TabIndex = 331
        Me.Button3.Text = "INDIRIM TUTAR"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Gray
        Me.Button4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.Silver
        Me.Button4.Location = New System.Drawing.Point(220, 409)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(195, 40)
        Me.Button4.TabIndex = 333
        Me.Button4.Text = "X RAPORU"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Gray
        Me.Button5.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.Silver
        Me.Button5.Location = New System.Drawing.Point(220, 455)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(195, 40)
        Me.Button5.TabIndex = 334
        Me.Button5.Text = "Z RAPORU"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Black
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(220, 501)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(195, 23)
        Me.Label2.TabIndex = 332
        Me.Label2.Text = "RAPORLAR"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.Gray
        Me.Button6.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.Silver
        Me.Button6.Location = New System.Drawing.Point(220, 527)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(195, 40)
        Me.Button6.TabIndex = 335
        Me.Button6.Text = "GÜN SONU RAPORU"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Black
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(218, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(195, 23)
        Me.Label3.TabIndex = 336
        Me.Label3.Text = "BELGE"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Black
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(13, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(195, 23)
        Me.Label4.TabIndex = 337
        Me.Label4.Text = "İŞLEM"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.Gray
        Me.Button7.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.Silver
        Me.Button7.Location = New System.Drawing.Point(620, 133)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(195, 40)
        Me.Button7.TabIndex = 338
        Me.Button7.Text = "ARA TOPLAM"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.Gray
        Me.Button8.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Button8.ForeColor = System.Drawing.Color.Silver
        Me.Button8.Location = New System.Drawing.Point(17, 225)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(196, 40)
        Me.Button8.TabIndex = 339
        Me.Button8.Text = "WSS BAĞLAN"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.Gray
        Me.Button9.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Button9.ForeColor = System.Drawing.Color.Silver
        Me.Button9.Location = New System.Drawing.Point(19, 317)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(195, 40)
        Me.Button9.TabIndex = 340
        Me.Button9.Text = "DEPARTMANLARI AL"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.Gray
        Me.Button10.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Button10.ForeColor = System.Drawing.Color.Silver
        Me.Button10.Location = New System.Drawing.Point(17, 132)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(195, 40)
        Me.Button10.TabIndex = 341
        Me.Button10.Text = "WS BAĞLAN"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Black
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(624, 271)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(195, 20)
        Me.Label5.TabIndex = 344
        Me.Label5.Text = "KASİYER :"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmb_kasiyerkod
        '
        Me.cmb_kasiyerkod.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.cmb_kasiyerkod.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.cmb_kasiyerkod.ForeColor = System.Drawing.Color.Black
        Me.cmb_kasiyerkod.FormattingEnabled = True
        Me.cmb_kasiyerkod.Items.AddRange(New Object() {"0", "1", "2", "3", "4"})
        Me.cmb_kasiyerkod.Location = New System.Drawing.Point(624, 294)
        Me.cmb_kasiyerkod.Name = "cmb_kasiyerkod"
        Me.cmb_kasiyerkod.Size = New System.Drawing.Size(196, 22)
        Me.cmb_kasiyerkod.TabIndex = 345
        Me.cmb_kasiyerkod.Text = "0"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Black
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(624, 317)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(195, 22)
        Me.Label7.TabIndex = 346
        Me.Label7.Text = "ŞİFRE :"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txt_kasiyersifre
        '
        Me.txt_kasiyersifre.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me.txt_kasiyersifre.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.txt_kasiyersifre.ForeColor = System.Drawing.Color.Black
        Me.txt_kasiyersifre.Location = New System.Drawing.Point(624, 341)
        Me.txt_kasiyersifre.Name = "txt_kasiyersifre"
        Me.txt_kasiyersifre.Size = New System.Drawing.Size(196, 22)
        Me.txt_kasiyersifre.TabIndex = 347
        Me.txt_kasiyersifre.Text = "0000"
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.Gray
        Me.Button11.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(162, Byte))
        Me.Button11.ForeColor = System.Drawing.Color.Silver
        Me.Button11.Location = New System.Drawing.Point(624, 369)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(195, 40)
        Me.Button11.TabIndex = 348
        Me.Button11.Text = "KASİYER GİRİŞ"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Frm_Gmp3Test
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.DimGray
        Me.ClientSize = New System.Drawing.Size(829, 720)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmb_kasiyerkod)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txt_kasiyersifre)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btn_avans)
        Me.Controls.Add(Me.btn_sepet)
        Me.Controls.Add(Me.dep6)
        Me.Controls.Add(Me.dep5)
        Me.Controls.Add(Me.btn_yemek)
        Me.Controls.Add(Me.lbl_sonuc)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.btn_baglan)
        Me.Controls.Add(Me.btn_efatura)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.btn_fatura)
        Me.Controls.Add(Me.btn_earsiv)
        Me.Controls.Add(Me.btn_fis)
        Me.Controls.Add(Me.dep4)
        Me.Controls.Add(Me.dep3)
        Me.Controls.Add(Me.btn_iptal)
        Me.Controls.Add(Me.dep1)
        Me.Controls.Add(Me.dep2)
        Me.Controls.Add(Me.btn_kredi)
        Me.Controls.Add(Me.txt_tutarodeme)
        Me.Controls.Add(Me.btn_nakit)
        Me.Controls.Add(Me.txt_tutardepartman)
        Me.ForeColor = System.Drawing.Color.White
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Frm_Gmp3Test"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "MITATEC GRUP ENTEGRASYON v.1.0.0.2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btn_efatura As Button
    Friend WithEvents btn_fatura As Button
    Friend WithEvents btn_earsiv As Button
    Friend WithEvents btn_fis As Button
    Friend WithEvents btn_baglan As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents dep4 As Button
    Friend WithEvents dep3 As Button
    Friend WithEvents dep1 As Button
    Friend WithEvents dep2 As Button
    Friend WithEvents txt_tutarodeme As TextBox
    Friend WithEvents txt_tutardepartman As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents btn_kredi As Button
    Friend WithEvents btn_nakit As Button
    Friend WithEvents btn_iptal As Button
    Friend WithEvents lbl_sonuc As Label
    Friend WithEvents btn_yemek As Button
    Friend WithEvents dep5 As Button
    Friend WithEvents dep6 As Button
    Friend WithEvents btn_sepet As Button
    Friend WithEvents btn_avans As Button
    Friend WithEvents Button1 As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Button7 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents Button9 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents cmb_kasiyerkod As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txt_kasiyersifre As TextBox
    Friend WithEvents Button11 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Label2 As Label
End Class
End Namespace
