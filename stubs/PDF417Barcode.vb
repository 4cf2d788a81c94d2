' Replacement for the maker's PDF417 server control, which can't be had: ZXing.Net encodes the
' symbol and ModuleBarcodeControl draws it.
Imports System.Drawing
Imports ZXing
Imports ZXing.PDF417
Imports ZXing.PDF417.Internal

Namespace MidaDex.PDF417ServerControl

    Public Class PDF417Barcode
        Inherits ModuleBarcodeControl

        Public Enum RotationAngles
            R0_Degrees
            R90_Degrees
            R180_Degrees
            R270_Degrees
        End Enum

        Public Enum PDF417Modes
            Truncated
            StandardError
        End Enum

        Public Property RotationAngle As RotationAngles
        Public Property PDFMode As PDF417Modes = PDF417Modes.StandardError

        ''' <summary>
        ''' The row height as that many module widths.
        ''' </summary>
        Public Property XtoYRatio As Double = 3

        ''' <summary>
        ''' Data columns and rows (ZXing's Dimensions); 0 lets ZXing choose.
        ''' </summary>
        Public Property PDFColumns As Integer
        Public Property PDFRows As Integer

        ''' <summary>
        ''' ZXing's error correction level, 0 to 8.
        ''' </summary>
        Public Property PDFErrorCorrectionLevel As Integer = 2

        ''' <summary>
        ''' A compact (truncated) symbol, as is PDFMode Truncated.
        ''' </summary>
        Public Property Truncated As Boolean

        Public Property MacroPDFEnable As Boolean
        Public Property MacroPDFFileID As Integer
        Public Property MacroPDFSegmentIndex As Integer
        Public Property MacroPDFLastSegment As Boolean

        Public Function GetBitmapImageForBinaryStream() As Bitmap
            Dim hints As New Dictionary(Of EncodeHintType, Object) From {
                {EncodeHintType.ERROR_CORRECTION, PDFErrorCorrectionLevel},
                {EncodeHintType.MARGIN, 0},
                {EncodeHintType.PDF417_ASPECT_RATIO, PDF417AspectRatio.A1},
                {EncodeHintType.PDF417_COMPACT, Truncated OrElse PDFMode = PDF417Modes.Truncated},
                {EncodeHintType.PDF417_DIMENSIONS, New Dimensions(If(PDFColumns > 0, PDFColumns, 1), If(PDFColumns > 0, PDFColumns, 30), If(PDFRows > 0, PDFRows, 3), If(PDFRows > 0, PDFRows, 90))}}
            If MacroPDFEnable Then
                ' ZXing asks for a segment count, which the page doesn't give, and marks the segment whose
                ' index is the count less one as the last: the least count that holds.
                hints(EncodeHintType.PDF417_MACRO_META_DATA) = New PDF417MacroMetadata With {
                    .SegmentIndex = MacroPDFSegmentIndex, .FileId = MacroPDFFileID.ToString("000"), .IsLastSegment = MacroPDFLastSegment,
                    .SegmentCount = MacroPDFSegmentIndex + If(MacroPDFLastSegment, 1, 2)}
            End If
            Dim symbol = New PDF417Writer().encode(Tilde(DataToEncode), BarcodeFormat.PDF_417, 0, 0, hints)
            Return Draw({symbol}, XtoYRatio, RotationAngle)
        End Function

    End Class

End Namespace
