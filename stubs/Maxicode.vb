' Stand-in for the maker's MaxiCode server control, which can't be had: no served package writes
' MaxiCode, so it draws no symbol, only a blank white image of MaxiCode's nominal size.
Imports System.Drawing

Namespace MidaDex.MaxicodeServerControl

    Public Enum RotationAngles
        Degrees0
        Degrees90
        Degrees180
        Degrees270
    End Enum

    Public Enum EncodingModes
        ModeTwo = 2
        ModeThree
        ModeFour
        ModeFive
        ModeSix
    End Enum

    Public Class Maxicode
        Inherits BarcodeControl

        Public Property ZipCode As String
        Public Property CountryCode As String
        Public Property ServiceClass As String
        Public Property RotationAngle As RotationAngles
        Public Property EncodingMode As EncodingModes = EncodingModes.ModeTwo

        ''' <summary>
        ''' A blank symbol area of about 1.11 by 1.054 inch at ImageResolution.
        ''' </summary>
        Public Function GetBitmapImageForBinaryStream() As Bitmap
            Dim image As New Bitmap(CInt(1.11 * ImageResolution), CInt(1.054 * ImageResolution))
            Using g = Graphics.FromImage(image)
                g.Clear(Color.White)
            End Using
            Return Finish(image, RotationAngle)
        End Function

    End Class

End Namespace
