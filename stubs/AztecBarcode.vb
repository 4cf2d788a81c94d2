' Replacement for the maker's Aztec server control, which can't be had: ZXing.Net encodes the
' symbols and ModuleBarcodeControl draws them.
Imports System.Drawing
Imports ZXing
Imports ZXing.Aztec

Namespace MidaDex.AztecServerControl

    Public Class AztecBarcode
        Inherits ModuleBarcodeControl

        Public Enum RotationAngles
            NoAztecRotation
            RotateAztec90degrees
            RotateAztec180degrees
            RotateAztec270degrees
        End Enum

        Public Property RotationAngle As RotationAngles

        ''' <summary>
        ''' The data is split into this many parts, one symbol each, drawn side by side.
        ''' </summary>
        Public Property NumberOfSymbols As Integer = 1

        ''' <summary>
        ''' ZXing's error correction percentage; Aztec computes at least 23%.
        ''' </summary>
        Public Property ErrorCorrectionLevel As Integer = 23

        ''' <summary>
        ''' Kept only: ZXing.Net writes no reader initialization flag and no structured-append header.
        ''' </summary>
        Public Property ReaderInitialization As Boolean

        ''' <summary>
        ''' Appended to the data.
        ''' </summary>
        Public Property MessageAppend As String = ""

        Public Function GetBitmapImageForBinaryStream() As Bitmap
            Dim text = Tilde(DataToEncode & MessageAppend)
            Dim count = Math.Max(1, Math.Min(NumberOfSymbols, text.Length))
            Dim hints As New Dictionary(Of EncodeHintType, Object) From {{EncodeHintType.ERROR_CORRECTION, ErrorCorrectionLevel}}
            Dim start = Function(i As Integer) i * text.Length \ count
            Dim symbols = Enumerable.Range(0, count).Select(
                Function(i) New AztecWriter().encode(text.Substring(start(i), start(i + 1) - start(i)), BarcodeFormat.AZTEC, 0, 0, hints))
            Return Draw(symbols.ToArray(), 1, RotationAngle)
        End Function

    End Class

End Namespace
