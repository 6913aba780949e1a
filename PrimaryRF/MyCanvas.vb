''' <summary>
''' An off-screen bitmap of the given size and a Graphics that draws on it, cleared to the given
''' colour. Usgform draws once while it is being made, before it sets the size, so a size of 0
''' gives a bitmap of one pixel.
''' </summary>
Public Class MyCanvas
    Public Mybmp As Bitmap
    Public MyGraphic As Graphics

    Public Sub New(ByVal Width As Single, ByVal Height As Single, ByVal BackColors As Color)
        Mybmp = New Bitmap(Math.Max(1, CInt(Width)), Math.Max(1, CInt(Height)))
        MyGraphic = Graphics.FromImage(Mybmp)
        MyGraphic.Clear(BackColors)
    End Sub
End Class
