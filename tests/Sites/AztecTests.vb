Imports System.Drawing
Imports ZXing
Imports Xunit

''' <summary>
''' Each test asks part 002 for an Aztec image through Fetch and reads it back with Decode, so a
''' test passes only when the page maps its query keys onto the control and the symbol still
''' decodes.
''' </summary>
Public Class AztecTests

    <Fact>
    Public Sub DataWithErrorCorrectionDecodesToIt()
        Assert.Equal("ABCDEFG1234567", Decode(Fetch("002", "D=ABCDEFG1234567&ECL=50"), BarcodeFormat.AZTEC).Text)
    End Sub

    <Fact>
    Public Sub MessageAppendIsAppended()
        Assert.Equal("ABCHello", Decode(Fetch("002", "D=ABC&MA=Hello"), BarcodeFormat.AZTEC).Text)
    End Sub

    <Fact>
    Public Sub TwoSymbolsStandSideBySide()
        Dim image = Fetch("002", "D=ABCDEFGH&NS=2")
        ' The expected texts assume the eight characters are cut into two equal parts, 0 to 4 and
        ' 4 to 8, so each half of the image holds one symbol with its own margin.
        Dim half = image.Width \ 2
        Dim left = image.Clone(New Rectangle(0, 0, half, image.Height), image.PixelFormat)
        Dim right = image.Clone(New Rectangle(half, 0, image.Width - half, image.Height), image.PixelFormat)
        Assert.Equal("ABCD", Decode(left, BarcodeFormat.AZTEC).Text)
        Assert.Equal("EFGH", Decode(right, BarcodeFormat.AZTEC).Text)
    End Sub

    <Fact>
    Public Sub ReaderInitializationStillGivesASymbol()
        Assert.Equal("ABC", Decode(Fetch("002", "D=ABC&RI=t"), BarcodeFormat.AZTEC).Text)
    End Sub

    <Fact>
    Public Sub AResolutionThatIsNotANumberIsLeftOut()
        ' "300dpi" must give the same size as no IR at all, while "300" must change it, so only a
        ' number counts as a resolution.
        Assert.Equal(Fetch("002", "D=ABC").Size, Fetch("002", "D=ABC&IR=300dpi").Size)
        Assert.NotEqual(Fetch("002", "D=ABC").Size, Fetch("002", "D=ABC&IR=300").Size)
    End Sub

End Class
