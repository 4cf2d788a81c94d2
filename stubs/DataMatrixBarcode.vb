' Replacement for the maker's Data Matrix server control, which can't be had: ZXing.Net encodes
' the symbol and ModuleBarcodeControl draws it.
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports ZXing
Imports ZXing.Datamatrix
Imports ZXing.Datamatrix.Encoder

Namespace MidaDex.DataMatrixServerControl

    Public Class DataMatrixBarcode
        Inherits ModuleBarcodeControl

        Public Enum RotationAngles
            Rotate0
            Rotate90
            Rotate180
            Rotate270
        End Enum

        ''' <summary>
        ''' The encodation the symbol starts in, ZXing's 0 to 4.
        ''' </summary>
        Public Enum EncodingModes
            ASCII
            C40
            TextProcessor
            X12
            EDIFact
        End Enum

        ''' <summary>
        ''' The smallest symbol with at least these rows and columns: square, or rectangular for RowR.
        ''' </summary>
        Public Enum PreferredFormats
            Automatic
            Row10Col10
            Row10Col12
            Row10Col14
            Row12Col12
            Row12Col14
            Row12Col16
            Row14Col14
            Row14Col16
            Row14Col18
            Row16Col16
            Row16Col18
            Row16Col20
            Row18Col18
            Row18Col20
            Row20Col20
            Row20Col22
            Row20Col24
            Row22Col22
            Row22Col24
            Row24Col24
            Row26Col26
            Row26Col32
            Row26Col36
            Row32Col32
            RowR5Col21
            RowR5Col33
            RowR7Col31
            RowR9Col31
            RowR11Col27
            RowR13Col43
        End Enum

        Public Property RotationAngle As RotationAngles
        Public Property EncodingMode As EncodingModes
        Public Property PreferredFormat As PreferredFormats

        Public Function GetBitmapImageForBinaryStream() As Bitmap
            Dim hints As New Dictionary(Of EncodeHintType, Object) From {{EncodeHintType.DATA_MATRIX_DEFAULT_ENCODATION, CInt(EncodingMode)}}
            Dim size = Regex.Match(PreferredFormat.ToString(), "^Row(R?)(\d+)Col(\d+)$")
            If size.Success Then
                hints(EncodeHintType.DATA_MATRIX_SHAPE) = If(size.Groups(1).Value = "R", SymbolShapeHint.FORCE_RECTANGLE, SymbolShapeHint.FORCE_SQUARE)
                hints(EncodeHintType.MIN_SIZE) = New Dimension(CInt(size.Groups(3).Value), CInt(size.Groups(2).Value))
            End If
            Dim symbol = New DataMatrixWriter().encode(Tilde(DataToEncode), BarcodeFormat.DATA_MATRIX, 0, 0, hints)
            Return Draw({symbol}, 1, RotationAngle)
        End Function

    End Class

End Namespace
