''' <summary>
''' An off-screen bitmap of the given size and a Graphics that draws on it, cleared to the given
''' colour.
''' </summary>
Public Class MyCanvas
    Public Mybmp As Bitmap
    Public MyGraphic As Graphics

    Public Sub New(ByVal Width As Single, ByVal Height As Single, ByVal BackColors As Color)
        Mybmp = New Bitmap(CInt(Width), CInt(Height))
        MyGraphic = Graphics.FromImage(Mybmp)
        MyGraphic.Clear(BackColors)
    End Sub
End Class
