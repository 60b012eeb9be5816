''' <summary>Drives AnaForm through its own controls, on photos that each test writes into a new folder.</summary>
Public Class AnaFormTests

    ''' <summary>Writes a tiny jpg whose Exif block gives this capture date, maker and model.</summary>
    Private Shared Sub ExifliJpgYaz(yol As String, tarih As String, maker As String, model As String)
        ' Builds a minimal little-endian TIFF block in tiff, then splices it as an APP1 segment
        ' right after the JPEG's first two bytes, so that Image.FromFile reports Make, Model and
        ' DateTimeOriginal for the file.
        Dim jpg As New MemoryStream, tiff As New MemoryStream
        Using b As New Bitmap(3, 2) : b.Save(jpg, Imaging.ImageFormat.Jpeg) : End Using
        Dim w As New BinaryWriter(tiff)
        ' giris writes one 12-byte IFD entry: tag (2 bytes), type (2 bytes), count (4 bytes) and
        ' offset (4 bytes). Type 2 is ASCII and type 4 is LONG.
        Dim giris = Sub(etiket As Integer, tur As Integer, sayi As Integer, deger As Integer)
                        w.Write(CUShort(etiket)) : w.Write(CShort(tur)) : w.Write(sayi) : w.Write(deger)
                    End Sub
        ' IFD0 (Make, Model, the Exif IFD at 50), then the Exif IFD (DateTimeOriginal), then the texts from 68.
        w.Write(&H2A4949) : w.Write(8) : w.Write(CShort(3))
        ' Offsets: the header is 8 bytes, IFD0 takes 2+3×12+4 bytes, so the Exif IFD starts at 50,
        ' and its 2+12+4 bytes end at 68. The maker text starts there, and each count includes the
        ' closing NUL. With Apple (5 chars), the model starts at 74.
        giris(&H10F, 2, maker.Length + 1, 68)
        ' The model text follows the maker text and its NUL, at 68+maker.Length+1.
        giris(&H110, 2, model.Length + 1, 69 + maker.Length)
        giris(&H8769, 4, 1, 50)
        w.Write(0) : w.Write(CShort(1))
        ' Count 20 is the 19 characters of "yyyy:MM:dd HH:mm:ss" plus a NUL. With Apple and iPhone
        ' 5S the date starts at 70+5+9=84.
        giris(&H9003, 2, 20, 70 + maker.Length + model.Length)
        ' The 0 ends the Exif IFD with no next IFD. The texts are written in the same order, and
        ' with the same lengths, as the offsets above assume.
        w.Write(0) : w.Write(Text.Encoding.ASCII.GetBytes(maker & Chr(0) & model & Chr(0) & tarih & Chr(0)))
        ' The big-endian segment length counts its own 2 bytes and the 6 header bytes, hence +8,
        ' so the TIFF block must stay under 248 bytes. For Apple and iPhone 5S the block is
        ' 68+6+10+20=104 bytes, giving a length of 112.
        Dim app1 = New Byte() {&HFF, &HE1, 0, CByte(tiff.Length + 8), 69, 120, 105, 102, 0, 0}
        Dim veri = jpg.ToArray()
        File.WriteAllBytes(yol, veri.Take(2).Concat(app1).Concat(tiff.ToArray()).Concat(veri.Skip(2)).ToArray())
    End Sub

    ''' <summary>A new folder holding a.jpg and sub/a.jpg (both taken 2013-01-05, by two cameras), c.BMP
    ''' without Exif, last written 2015-03-07, and d.txt.</summary>
    Private Shared Function Klasor() As String
        Dim d = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(Path.Combine(d, "sub"))
        ExifliJpgYaz(Path.Combine(d, "a.jpg"), "2013:01:05 10:20:30", "Apple", "iPhone 5S")
        ExifliJpgYaz(Path.Combine(d, "sub", "a.jpg"), "2013:01:05 11:00:00", "Canon", "EOS 600D")
        ' c.BMP carries no Exif, so the grouping tests expect its folder date to come from this
        ' last write time: 20150307.
        Using b As New Bitmap(2, 2) : b.Save(Path.Combine(d, "c.BMP"), Imaging.ImageFormat.Bmp) : End Using
        File.SetLastWriteTime(Path.Combine(d, "c.BMP"), New Date(2015, 3, 7, 12, 0, 0))
        ' d.txt is not an image, so the scan is expected to skip it.
        File.WriteAllText(Path.Combine(d, "d.txt"), "")
        Return d
    End Function

    ''' <summary>Clicks the button as a user would; the folder dialog it opens answers with klasor, and the
    ''' closing message box is pressed too.</summary>
    Private Shared Sub Tikla(f As AnaForm, dugme As Button, Optional klasor As String = "")
        ' While the click handler blocks, the timer ticks every 100 ms and gives each open form
        ' other than f an OK result, closing it.
        f.FotoSecimKlasoru.SelectedPath = klasor
        ' Disposing the timer after PerformClick returns stops any further ticks.
        Using zamanlayici As New Timer With {.Interval = 100}
            AddHandler zamanlayici.Tick, Sub()
                                             ' ToList snapshots OpenForms first, because closing
                                             ' forms changes that collection.
                                             For Each acik In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot f).ToList()
                                                 acik.DialogResult = DialogResult.OK
                                             Next
                                         End Sub
            zamanlayici.Start()
            dugme.PerformClick()
        End Using
    End Sub

    ''' <summary>Opens the window and scans klasor with "...".</summary>
    Private Shared Function Tara(klasor As String) As AnaForm
        Dim f As New AnaForm
        f.Show()
        Tikla(f, f.Button1, klasor)
        Return f
    End Function

    ''' <summary>
    ''' Sorting ordinally makes assertions independent of listing order and keeps duplicates. For
    ''' example, "a(1).jpg" sorts before "a.jpg" because '(' comes before '.'.
    ''' </summary>
    Private Shared Function Adlar(yollar As IEnumerable(Of String)) As String()
        Return yollar.Select(Function(x) Path.GetFileName(x)).OrderBy(Function(x) x, StringComparer.Ordinal).ToArray()
    End Function

    <Fact>
    Public Sub Pencere_AcilistaGruplaKapali()
        Using f As New AnaForm
            f.Show()
            Assert.Equal("FotoGRUP", f.Text)
            Assert.Equal({"Liste boş..."}, Adlar(f.LbxFotoList.Items.Cast(Of String)))
            Assert.False(f.BtnBaslat.Enabled)
            Assert.NotNull(f.BackgroundImage)
            Assert.Equal(16, f.Icon.Width)
        End Using
    End Sub

    ''' <summary>
    ''' Expects a.jpg in the root and in sub, plus the upper-case c.BMP. A rescan of an empty folder
    ''' must restore the placeholder and disable the start button.
    ''' </summary>
    <Fact>
    Public Sub Tarama_AltKlasorlerdekiFotolariListeler()
        Using f = Tara(Klasor())
            Assert.Equal({"a.jpg", "a.jpg", "c.BMP"}, Adlar(f.LbxFotoList.Items.Cast(Of String)))
            Assert.True(f.BtnBaslat.Enabled)
            Assert.Equal("GRUPLA (3)", f.BtnBaslat.Text)

            Tikla(f, f.Button1, Directory.CreateDirectory(Path.Combine(Klasor(), "bos")).FullName)
            Assert.Equal({"Liste boş..."}, Adlar(f.LbxFotoList.Items.Cast(Of String)))
            Assert.False(f.BtnBaslat.Enabled)
        End Using
    End Sub

    ''' <summary>
    ''' Selecting the placeholder after an empty rescan must leave the earlier image in Resim.
    ''' </summary>
    <Fact>
    Public Sub Secim_FotoyuGosterirYerTutucuyuGostermez()
        Dim d = Klasor()
        Using f = Tara(d)
            f.LbxFotoList.SelectedItem = Path.Combine(d, "a.jpg")
            Assert.Equal(Path.Combine(d, "a.jpg"), f.Resim.ImageLocation)

            Tikla(f, f.Button1, Directory.CreateDirectory(Path.Combine(d, "bos")).FullName)
            f.LbxFotoList.SelectedIndex = 0
            Assert.Equal(Path.Combine(d, "a.jpg"), f.Resim.ImageLocation)
        End Using
    End Sub

    <Fact>
    Public Sub Ipucu_SeciliFotonunBilgileriniGosterir()
        Dim d = Klasor()
        Using f = Tara(d)
            ' Invokes the protected OnMouseMove through reflection to raise Resim's MouseMove as a
            ' real pointer would.
            Dim fareyiGezdir = Sub() GetType(Control).GetMethod("OnMouseMove", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Resim, {New MouseEventArgs(MouseButtons.None, 0, 1, 1, 0)})
            ' Only the date part is expected, in the current culture's format. 3/2 is the size of
            ' the bitmap written by ExifliJpgYaz.
            Dim bilgi = "Orjinal çekim tarihi:" & New Date(2013, 1, 5).ToString & vbCrLf &
                "Makine firma adı    :Apple" & vbCrLf & "Makine model adı    :iPhone 5S" & vbCrLf & "Foto ebad b/h       :3/2" & vbCrLf
            f.LbxFotoList.SelectedItem = Path.Combine(d, "a.jpg")
            fareyiGezdir()
            Assert.Equal("a.jpg", f.Bilgiver.ToolTipTitle)
            Assert.Equal(bilgi, f.Bilgiver.GetToolTip(f.Resim))

            ' Clearing the selection, or later picking the placeholder, must keep the previous
            ' tooltip text.
            f.LbxFotoList.SelectedIndex = -1
            fareyiGezdir()
            Assert.Equal(bilgi, f.Bilgiver.GetToolTip(f.Resim))

            Tikla(f, f.Button1, Directory.CreateDirectory(Path.Combine(d, "bos")).FullName)
            f.LbxFotoList.SelectedIndex = 0
            fareyiGezdir()
            Assert.Equal(bilgi, f.Bilgiver.GetToolTip(f.Resim))
        End Using
    End Sub

    ''' <summary>
    ''' Both a.jpg files were taken on 2013-01-05, so the second copy becomes a(1).jpg. The sources
    ''' stay where they were, and the list resets after grouping.
    ''' </summary>
    <Fact>
    Public Sub Grupla_FotolariCekimGunuKlasorlerineKopyalar()
        Dim d = Klasor()
        Using f = Tara(d)
            Tikla(f, f.BtnBaslat)
            Assert.Equal({"Liste boş..."}, Adlar(f.LbxFotoList.Items.Cast(Of String)))
            Assert.Equal("FotoGRUP", f.Text)
        End Using
        Assert.Equal({"20130105", "20150307", "sub"}, Adlar(Directory.GetDirectories(d)))
        Assert.Equal({"a(1).jpg", "a.jpg"}, Adlar(Directory.GetFiles(Path.Combine(d, "20130105"))))
        Assert.Equal({"c.BMP"}, Adlar(Directory.GetFiles(Path.Combine(d, "20150307"))))
        Assert.Equal({"a.jpg", "c.BMP", "d.txt"}, Adlar(Directory.GetFiles(d)))
    End Sub

    ''' <summary>
    ''' With the machine-name box checked, folders are named date_model, so c.BMP, which has no
    ''' model, lands in "20150307_". With delete checked, the photos are removed, d.txt stays, and
    ''' no "sub" folder is expected.
    ''' </summary>
    <Fact>
    Public Sub Grupla_MakinaAdiylaKopyalayipKaynaklariSiler()
        Dim d = Klasor()
        Using f = Tara(d)
            f.ChxBxMakinaadi.Checked = True
            f.ChBxKaynakSil.Checked = True
            Tikla(f, f.BtnBaslat)
        End Using
        Assert.Equal({"20130105_EOS 600D", "20130105_iPhone 5S", "20150307_"}, Adlar(Directory.GetDirectories(d)))
        Assert.Equal({"a.jpg"}, Adlar(Directory.GetFiles(Path.Combine(d, "20130105_EOS 600D"))))
        Assert.Equal({"d.txt"}, Adlar(Directory.GetFiles(d)))
    End Sub
End Class
