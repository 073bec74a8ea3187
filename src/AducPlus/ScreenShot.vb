#Region "Imports"

Imports System
Imports System.Drawing
Imports System.Windows.Forms
#End Region

Namespace AducPlus
''' <summary>
''' Copies the primary screen into a new bitmap.
''' </summary>
Public Class ScreenShot
#Region "Function"
  Public Function GetImage() As Bitmap
    Dim oBounds As Rectangle = Screen.PrimaryScreen.Bounds
    Dim oImage As New Bitmap(oBounds.Width, oBounds.Height)
    Using oGraphics As Graphics = Graphics.FromImage(oImage)
      oGraphics.CopyFromScreen(oBounds.Location, Point.Empty, oBounds.Size)
    End Using
    Return oImage
  End Function
#End Region

End Class
End Namespace
