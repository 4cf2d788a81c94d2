' Replacement, not the maker's code: what the replaced server controls of parts 001-004 share,
' the data with its tildes and the drawing of a symbol into a bitmap.
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Web.UI
Imports ZXing.Common

Namespace MidaDex

    ''' <summary>
    ''' A server control that renders no markup, so the page's response holds only image bytes.
    ''' </summary>
    Public MustInherit Class BarcodeControl
        Inherits Control

        Public Property DataToEncode As String = "MidaDex"
        Public Property ImageResolution As Integer = 96
        Public Property ApplyTilde As Boolean

        ''' <summary>
        ''' The text to encode: with ApplyTilde on, ~ and three digits stand for the character of that code.
        ''' </summary>
        Protected Function Tilde(text As String) As String
            If Not ApplyTilde Then Return text
            Return Regex.Replace(text, "~(\d{3})", Function(m) ChrW(CInt(m.Groups(1).Value)))
        End Function

        ''' <summary>
        ''' Turns the image clockwise by that many quarter turns and stamps it with ImageResolution.
        ''' </summary>
        Protected Function Finish(image As Bitmap, quarterTurns As Integer) As Bitmap
            image.RotateFlip(CType(quarterTurns, RotateFlipType))
            image.SetResolution(ImageResolution, ImageResolution)
            Return image
        End Function

    End Class

    ''' <summary>
    ''' A control that draws modules: one module is XDimensionCM wide at ImageResolution dots per inch,
    ''' and the margins stand around and between the symbols.
    ''' </summary>
    Public MustInherit Class ModuleBarcodeControl
        Inherits BarcodeControl

        Public Property XDimensionCM As Double = 0.1
        Public Property LeftMarginCM As Double = 0.2
        Public Property TopMarginCM As Double = 0.2

        Public Property XDimensionMILS As Double
            Get
                Return XDimensionCM / 0.00254
            End Get
            Set(value As Double)
                XDimensionCM = value * 0.00254
            End Set
        End Property

        Private Function Pixels(cm As Double) As Integer
            Return CInt(Math.Round(cm / 2.54 * ImageResolution))
        End Function

        ''' <summary>
        ''' Draws the symbols side by side, each row of modules rowHeight module widths high.
        ''' </summary>
        Protected Function Draw(symbols As BitMatrix(), rowHeight As Double, quarterTurns As Integer) As Bitmap
            Dim moduleWidth = Math.Max(1, Pixels(XDimensionCM))
            Dim moduleHeight = Math.Max(1, CInt(Math.Round(moduleWidth * rowHeight)))
            Dim left = Pixels(LeftMarginCM), top = Pixels(TopMarginCM)
            Dim width = left, height = 0
            For Each symbol In symbols
                width += symbol.Width * moduleWidth + left
                height = Math.Max(height, symbol.Height * moduleHeight)
            Next
            Dim image As New Bitmap(width, height + 2 * top)
            Using g = Graphics.FromImage(image)
                g.Clear(Color.White)
                Dim x = left
                For Each symbol In symbols
                    For row = 0 To symbol.Height - 1
                        For column = 0 To symbol.Width - 1
                            If symbol(column, row) Then g.FillRectangle(Brushes.Black, x + column * moduleWidth, top + row * moduleHeight, moduleWidth, moduleHeight)
                        Next
                    Next
                    x += symbol.Width * moduleWidth + left
                Next
            End Using
            Return Finish(image, quarterTurns)
        End Function

    End Class

End Namespace
