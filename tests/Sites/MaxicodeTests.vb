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
    <InlineData("IR=300&Rotate=90", 316, 333)>
    <InlineData("IR=300&Rotate=45", 333, 316)>
    <InlineData("IR=abc", 107, 101)>
    Public Sub RulesShowInTheSize(query As String, width As Integer, height As Integer)
        Assert.Equal(New Size(width, height), Fetch("003", query).Size)
    End Sub

End Class
