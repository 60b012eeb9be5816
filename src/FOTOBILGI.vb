''' <summary>
''' A photo's size, and its capture date and camera as its Exif data gives them.
''' The file stays open until Dispose.
''' </summary>
Public Class FOTOBILGI
    Implements IDisposable

    Private ReadOnly Foto As Image

    Public Sub New(path As String)
        Foto = Image.FromFile(path)
    End Sub

    ''' <summary>Exif DateTimeOriginal; a Date whose Year is 1 when the photo has none.</summary>
    Public ReadOnly Property DateTimeOriginal As Date
        Get
            Dim Tarih As Date
            Date.TryParseExact(ExifYazi(&H9003), "yyyy:MM:dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, Tarih)
            Return Tarih
        End Get
    End Property

    Public ReadOnly Property EquipmentMaker As String
        Get
            Return ExifYazi(&H10F)
        End Get
    End Property

    Public ReadOnly Property EquipmentModel As String
        Get
            Return ExifYazi(&H110)
        End Get
    End Property

    Public ReadOnly Property Width As Integer
        Get
            Return Foto.Width
        End Get
    End Property

    Public ReadOnly Property Height As Integer
        Get
            Return Foto.Height
        End Get
    End Property

    ''' <summary>The Exif text under that tag without its closing NUL, or "" when the photo has none.</summary>
    Private Function ExifYazi(Etiket As Integer) As String
        If Array.IndexOf(Foto.PropertyIdList, Etiket) < 0 Then Return ""
        Return Text.Encoding.ASCII.GetString(Foto.GetPropertyItem(Etiket).Value).TrimEnd(Chr(0))
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Foto.Dispose()
    End Sub
End Class
