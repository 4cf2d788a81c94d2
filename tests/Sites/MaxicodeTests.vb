Imports System.Drawing
Imports Xunit

''' <summary>
''' The MaxiCode control is a stand-in that draws a blank symbol area, so only size and turn show.
''' </summary>
Public Class MaxicodeTests

    <Fact>
    Public Sub AnswersWithJpegBytesSizedByTheResolution()
        Dim bytes As Byte() = Nothing
        Dim image = Fetch("003", "Barcode=TEST&PC=152382802&CO=840&SC=1&MODE=2&IR=300", Nothing, bytes)
        Assert.Equal({&HFF, &HD8}, bytes.Take(2).ToArray())
        Assert.Equal(New Size(333, 316), image.Size)
    End Sub

    <Theory>
    <InlineData("Rotate=90", 316, 333)>
    <InlineData("Rotate=45", 333, 316)>
    <InlineData("IR=abc", 107, 101)>
    Public Sub RulesShowInTheSize(query As String, width As Integer, height As Integer)
        Dim image = Fetch("003", If(query.StartsWith("IR"), query, "IR=300&" & query))
        Assert.Equal(New Size(width, height), image.Size)
    End Sub

End Class
