' Lets the user pick a folder, lists every .jpg and .bmp file beneath it, and copies each one into
' a subfolder of that folder named by its date as yyyyMMdd, optionally followed by the camera
' model. Button1 fills the list and stores the folder in SECILENKLASOR. BtnBaslat then rescans
' that folder by itself and uses the list only for its count. Choosing a list entry shows the
' picture, and moving the mouse over it shows date, camera and size values read through FOTOBILGI.
Imports System.Drawing.Image
Imports System.IO


Public Class AnaForm
    ''' <summary>
    ''' Set only by Button1 after a non-empty selection, and BtnBaslat is enabled only once a scan
    ''' finds photos, so it is set before the copy runs.
    ''' </summary>
    Dim SECILENKLASOR As String
    Private Sub AnaForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Stays disabled until a folder scan adds at least one photo.
        BtnBaslat.Enabled = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim DOSYA As String
        If FotoSecimKlasoru.ShowDialog() <> DialogResult.OK Then Exit Sub
        If LbxFotoList.Items.Count > 0 Then LbxFotoList.Items.Clear()
        If FotoSecimKlasoru.SelectedPath = "" Then Exit Sub
        SECILENKLASOR = FotoSecimKlasoru.SelectedPath
        ' "*.*" returns every file; the lower-cased extension test below keeps only .jpg and .bmp,
        ' so "A.JPG" is kept too.
        For Each DOSYA In FileIO.FileSystem.GetFiles(FotoSecimKlasoru.SelectedPath, FileIO.SearchOption.SearchAllSubDirectories, "*.*")
            Select Case DOSYA.ToLower.EndsWith(".jpg") Or DOSYA.ToLower.EndsWith(".bmp")
                Case True
                    LbxFotoList.Items.Add(DOSYA)
                    BtnBaslat.Enabled = True

                Case False
            End Select

        Next
        ' For example, 12 photos give the caption "GRUPLA (12)".
        If LbxFotoList.Items.Count > 0 Then BtnBaslat.Text = "GRUPLA (" & Trim(LbxFotoList.Items.Count.ToString) & ")"
        ' The placeholder "Liste boş..." is the text the selection and tooltip handlers test for.
        If LbxFotoList.Items.Count < 1 Then
            BtnBaslat.Enabled = False
            LbxFotoList.Items.Add("Liste boş...")
        End If


    End Sub

    Private Sub BtnBaslat_Click(sender As Object, e As EventArgs) Handles BtnBaslat.Click
        Me.Enabled = False
        Dim DosyaSira As Integer = 0
        Dim GunYaz, AyYaz, YYYYAAGG, KopyalanacakDosya, Yol, Uzanti, DosyaAdi, MakinaAdı As String
        Dim KopyalanacakDosyaTam, GunSayisi, AySayisi, Yil, TopDosyaSay As Integer
        Dim DirParca() As String

        TopDosyaSay = LbxFotoList.Items.Count
        GunYaz = ""
        AyYaz = ""
        Uzanti = ""
        DosyaAdi = ""
        MakinaAdı = ""
        ChBxKaynakSil.Enabled = False
        ChxBxMakinaadi.Enabled = False
        ' The file list is taken once here, so copies made into new date folders under the same
        ' root are not picked up again by this loop.
        DirParca = Directory.GetFiles(SECILENKLASOR, "*.*", SearchOption.AllDirectories)
        For Each sfd As String In DirParca
            If sfd.ToLower.EndsWith(".jpg") Or sfd.ToLower.EndsWith(".bmp") Then
                Dim foto As New FOTOBILGI(sfd)
                GunSayisi = foto.DateTimeOriginal.Day : AySayisi = foto.DateTimeOriginal.Month : Yil = foto.DateTimeOriginal.Year
                MakinaAdı = foto.EquipmentModel
                ' Dropping the last 4 characters removes ".jpg" or ".bmp", which the filter above
                ' guarantees are present.
                DosyaAdi = Strings.Left(FileIO.FileSystem.GetName(sfd), Len(FileIO.FileSystem.GetName(sfd)) - 4)
                ' A year of 1, as in a default DateTime, is taken as no capture date, and the
                ' file's last-write date is used instead.
                If Yil = 1 Then GunSayisi = FileIO.FileSystem.GetFileInfo(sfd).LastWriteTime.Day : AySayisi = FileIO.FileSystem.GetFileInfo(sfd).LastWriteTime.Month : Yil = FileIO.FileSystem.GetFileInfo(sfd).LastWriteTime.Year


                ' Month and day are zero-padded, so 5 March 2021 becomes "20210305".
                If AySayisi < 10 Then AyYaz = "0" & Trim(AySayisi.ToString) Else AyYaz = Trim(AySayisi.ToString)
                If GunSayisi < 10 Then GunYaz = "0" & Trim(GunSayisi.ToString) Else GunYaz = Trim(GunSayisi.ToString)
                YYYYAAGG = Yil.ToString & AyYaz & GunYaz

                Yol = SECILENKLASOR & "\" & YYYYAAGG

                ' With an empty model name the folder still gets the trailing "_", as in
                ' "20210305_".
                If ChxBxMakinaadi.Checked = True Then Yol = Yol & "_" & MakinaAdı

                If Not FileIO.FileSystem.DirectoryExists(Yol) Then MkDir(Yol)

                KopyalanacakDosya = Yol & "\" & FileIO.FileSystem.GetName(sfd)
                Uzanti = Strings.Right(FileIO.FileSystem.GetName(sfd), 3)
                DosyaAdi = Strings.Left(FileIO.FileSystem.GetName(sfd), Len(FileIO.FileSystem.GetName(sfd)) - 4)
                KopyalanacakDosyaTam = 0
                ' Adds (1), (2) and so on before the extension until the name is free, so
                ' "IMG.jpg" becomes "IMG(1).jpg" if the name is already taken.
                Do While FileIO.FileSystem.FileExists(KopyalanacakDosya)
                    KopyalanacakDosyaTam = KopyalanacakDosyaTam + 1
                    KopyalanacakDosya = Yol & "\" & DosyaAdi & "(" & KopyalanacakDosyaTam.ToString & ")." & Uzanti
                Loop

                If Not FileIO.FileSystem.FileExists(KopyalanacakDosya) Then KopyalanacakDosya = Yol & "\" & FileIO.FileSystem.GetName(sfd) Else
                If FileIO.FileSystem.FileExists(Yol & "\" & FileIO.FileSystem.GetName(sfd)) Then KopyalanacakDosya = Yol & "\" & DosyaAdi & "(" & KopyalanacakDosyaTam.ToString & ")." & Uzanti Else KopyalanacakDosya = Yol & "\" & FileIO.FileSystem.GetName(sfd)

                ' foto is disposed before the source may be deleted below.
                FileCopy(sfd, KopyalanacakDosya) : foto.Dispose()
                If ChBxKaynakSil.Checked = True Then
                    Kill(sfd)
                    Dim yenikklasorDIR As String = ""
                    'Kopyalanan Dosyanin Dizinini al ve içe boş kalmışsa sil 
                    yenikklasorDIR = FileIO.FileSystem.GetFileInfo(sfd).DirectoryName
                    Dim yenidizin() As String
                    ' The folder, with the empty folders below it, is removed only when no files remain
                    ' in it or in any folder below it.
                    yenidizin = Directory.GetFiles(yenikklasorDIR, "*.*", SearchOption.AllDirectories)
                    If yenidizin.Length = 0 Then Directory.Delete(yenikklasorDIR, True)
                End If


                DosyaSira = DosyaSira + 1

                ' Shows progress in the title, for example "FotoGRUP 3/12".
                Me.Text = "FotoGRUP" & " " & DosyaSira.ToString & "/" & TopDosyaSay
            End If



        Next
        ' When the loop ends, the list goes back to the placeholder and every control disabled
        ' above is enabled again.
        MsgBox("İşlem tamam")
        LbxFotoList.Items.Clear()
        LbxFotoList.Items.Add("Liste boş...")
        ChBxKaynakSil.Enabled = True
        Me.Enabled = True
        BtnBaslat.Text = "GRUPLA"
        Me.Text = "FotoGRUP"
        ChxBxMakinaadi.Enabled = True
    End Sub

    Private Sub LbxFotoList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles LbxFotoList.SelectedIndexChanged
        ' Checking Items(0) keeps the placeholder from being loaded as an image path.
        If LbxFotoList.SelectedIndex > -1 And LbxFotoList.Items(0).ToString <> "Liste boş..." Then
            Resim.ImageLocation = LbxFotoList.Items(LbxFotoList.SelectedIndex).ToString
        End If

    End Sub

    Private Sub Resim_MouseMove(sender As Object, e As MouseEventArgs) Handles Resim.MouseMove
        Dim bilgi As String = ""
        ' With nothing selected the lookup throws, and with the placeholder selected there is no
        ' photo: either way the tooltip is left unchanged.
        If LbxFotoList.SelectedItem = "Liste boş..." Then Exit Sub
        Try
            ' If the selected text is not a usable file path, the exception ends the handler and
            ' the tooltip stays as it was.
            Bilgiver.ToolTipTitle = My.Computer.FileSystem.GetFileInfo(LbxFotoList.SelectedItem).Name
        Catch ex As Exception
            Exit Sub
        End Try

        Dim foto As New FOTOBILGI(My.Computer.FileSystem.GetFileInfo(LbxFotoList.SelectedItem).FullName)
        bilgi = "Orjinal çekim tarihi:" & foto.DateTimeOriginal.Date.ToString & vbCrLf
        bilgi = bilgi & "Makine firma adı    :" & foto.EquipmentMaker & vbCrLf
        bilgi = bilgi & "Makine model adı    :" & foto.EquipmentModel & vbCrLf
        bilgi = bilgi & "Foto ebad b/h       :" & foto.Width.ToString & "/" & foto.Height.ToString & vbCrLf
        foto.Dispose()
        ' The text is rebuilt on every mouse move, so FOTOBILGI reads the file again each time.
        Bilgiver.SetToolTip(Resim, bilgi)

    End Sub
End Class
