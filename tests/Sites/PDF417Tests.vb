Imports System.Drawing
Imports ZXing
Imports ZXing.PDF417
Imports Xunit

Public Class PDF417Tests

    <Fact>
    Public Sub DataDecodesToIt()
        Assert.Equal("PDF417 TEST", Decode(Fetch("004", "D=PDF417%20TEST"), BarcodeFormat.PDF_417).Text)
    End Sub

    ''' <summary>
    ''' At 254 dpi and 0.02 cm a module is 2 pixels, and a row 3 modules: a symbol of c columns
    ''' is 17 (c + 4) + 1 modules wide and r rows 3 r modules high.
    ''' </summary>
    <Fact>
    Public Sub ColumnsAndRowsAreTheOnesAskedFor()
        Dim image = Fetch("004", "D=PDF417%20TEST&COL=4&ROWS=20&ECL=3&IR=254&X=0.02&LM=0&TM=0")
        Assert.Equal(New Size(2 * (17 * (4 + 4) + 1), 2 * 3 * 20), image.Size)
    End Sub

    <Theory>
    <InlineData("MAF=123", "123")>
    <InlineData("MAF=900", "000")>
    Public Sub MacroGivesSegmentAndFileId(query As String, fileId As String)
        Dim result = Decode(Fetch("004", "D=PDF417%20TEST&MAE=T&MAS=5&" & query), BarcodeFormat.PDF_417)
        Dim macro = CType(result.ResultMetadata(ResultMetadataType.PDF417_EXTRA_METADATA), PDF417ResultMetadata)
        Assert.Equal(5, macro.SegmentIndex)
        Assert.Equal(fileId, macro.FileId)
    End Sub

    <Fact>
    Public Sub TruncatedIsNarrower()
        Assert.True(Fetch("004", "D=PDF417%20TEST&COL=4&TRN=Y").Width < Fetch("004", "D=PDF417%20TEST&COL=4").Width)
    End Sub

End Class
