Imports System.Drawing
Imports System.IO
Imports System.Net.Http
Imports ZXing

''' <summary>
''' Asks a served site's GenerateImage.aspx for an image; start.sh sets MIDADEX_URL.
''' </summary>
Public Module Site

    Private ReadOnly Client As New HttpClient()

    ''' <summary>
    ''' The ByRef contentType and bytes are filled from each response. A status outside 2xx throws
    ''' before either is set, and without MIDADEX_URL a local default root is used.
    ''' </summary>
    Public Function Fetch(part As String, query As String, Optional ByRef contentType As String = Nothing, Optional ByRef bytes As Byte() = Nothing) As Bitmap
        Dim root = If(Environment.GetEnvironmentVariable("MIDADEX_URL"), "http://127.0.0.1:8080")
        Dim response = Client.GetAsync($"{root}/{part}/GenerateImage.aspx?{query}").Result
        response.EnsureSuccessStatusCode()
        contentType = response.Content.Headers.ContentType?.MediaType
        bytes = response.Content.ReadAsByteArrayAsync().Result
        Return New Bitmap(New MemoryStream(bytes))
    End Function

    ''' <summary>
    ''' The reader looks for the one format asked for, with TryHarder on. ZXing's Decode gives
    ''' Nothing when it finds no symbol, so a caller reading Text then throws.
    ''' </summary>
    Public Function Decode(image As Bitmap, format As BarcodeFormat) As Result
        Dim reader As New BarcodeReader()
        reader.Options.PossibleFormats = {format}
        reader.Options.TryHarder = True
        Return reader.Decode(image)
    End Function

End Module
