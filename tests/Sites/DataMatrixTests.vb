Imports ZXing
Imports Xunit

''' <summary>
''' Part 001 serves Data Matrix, and Fetch hands back the content type through its ByRef argument so
''' the tests can check the image format as well as the decoded text.
''' </summary>
Public Class DataMatrixTests

    <Fact>
    Public Sub DataGivesAGifThatDecodesToIt()
        Dim type As String = Nothing
        Dim image = Fetch("001", "D=Some%20text", type)
        Assert.Equal("image/gif", type)
        Assert.Equal("Some text", Decode(image, BarcodeFormat.DATA_MATRIX).Text)
    End Sub

    <Theory>
    <InlineData("FORMAT=JPEG")>
    <InlineData("I=JPEG")>
    Public Sub JpegIsAskedForByFormatOrI(query As String)
        Dim type As String = Nothing
        Fetch("001", query, type)
        Assert.Equal("image/jpeg", type)
    End Sub

    <Fact>
    Public Sub DWinsOverBarcode()
        Assert.Equal("second", Decode(Fetch("001", "Barcode=first&D=second"), BarcodeFormat.DATA_MATRIX).Text)
    End Sub

    <Fact>
    Public Sub OWinsOverRotateAndTurnsTheImage()
        ' PFMT 25 is expected to give a rectangle wider than high, so a quarter turn must swap
        ' width and height. Rotate=180 alone would keep the sides, so the swap shows that O was
        ' used.
        Dim upright = Fetch("001", "D=ABC&PFMT=25")
        Dim turned = Fetch("001", "D=ABC&PFMT=25&Rotate=180&O=90")
        Assert.True(upright.Width > upright.Height)
        Assert.Equal(upright.Width, turned.Height)
        Assert.Equal(upright.Height, turned.Width)
        Assert.Equal("ABC", Decode(turned, BarcodeFormat.DATA_MATRIX).Text)
    End Sub

    <Fact>
    Public Sub AnEmptyParameterLeavesTheValue()
        ' An empty D leaves the data from Barcode in place instead of encoding an empty string.
        Assert.Equal("first", Decode(Fetch("001", "Barcode=first&D="), BarcodeFormat.DATA_MATRIX).Text)
    End Sub

End Class
