' Serves a Data Matrix barcode as a raw image in the HTTP response rather than as an HTML page.
' Page_Load reads settings from the request parameters and applies each non-empty one to the
' page's DataMatrixBarcode1 control. It then asks that control for a bitmap and writes the bitmap
' to Response.OutputStream as GIF or JPEG. Several settings accept both a long and a short
' parameter name. For data, margins and rotation the short name is tested later, so it overrides
' the long one when both are sent.
Imports MidaDex.DataMatrixServerControl

Public Class GenerateImage
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs at the Init stage, before Page_Load, and only calls the designer's InitializeComponent,
    ''' which is empty here.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Every block below follows one pattern: a parameter that is missing or empty leaves the
    ''' control's current value untouched, so a request changes only the options it names.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Add your input parameters as values to the barcode.

        'Put user code to initialize the page here

        If Not Request.Params.Get("Barcode") = "" And _
            Not Request.Params.Get("Barcode") Is Nothing Then
            ' Request.Params.Get joins repeated keys with commas, so "?Barcode=A&Barcode=B"
            ' encodes the single string "A,B".
            DataMatrixBarcode1.DataToEncode = Request.Params.Get("Barcode")
        End If

        If Not Request.Params.Get("D") = "" And _
            Not Request.Params.Get("D") Is Nothing Then
            ' D is checked after Barcode, so "?Barcode=A&D=B" encodes "B".
            DataMatrixBarcode1.DataToEncode = Request.Params.Get("D")
        End If

        'X-Dimension
        If Not Request.Params.Get("X") = "" And _
            Not Request.Params.Get("X") Is Nothing Then
            ' X and M assign two separate properties rather than one, so a request may send both;
            ' which one the control honours is decided inside the control, not here.
            DataMatrixBarcode1.XDimensionCM = Request.Params.Get("X")
        End If

        If Not Request.Params.Get("M") = "" And _
            Not Request.Params.Get("M") Is Nothing Then
            DataMatrixBarcode1.XDimensionMILS = Request.Params.Get("M")
        End If

        'Margins
        If Not Request.Params.Get("Left_Margin") = "" And _
            Not Request.Params.Get("Left_Margin") Is Nothing Then
            DataMatrixBarcode1.LeftMarginCM = Request.Params.Get("Left_Margin")
        End If

        If Not Request.Params.Get("LM") = "" And _
            Not Request.Params.Get("LM") Is Nothing Then
            ' LM is read after Left_Margin, so when both arrive the LM value is the one left on
            ' the control.
            DataMatrixBarcode1.LeftMarginCM = Request.Params.Get("LM")
        End If

        If Not Request.Params.Get("Top_Margin") = "" And _
            Not Request.Params.Get("Top_Margin") Is Nothing Then
            DataMatrixBarcode1.TopMarginCM = Request.Params.Get("Top_Margin")
        End If

        If Not Request.Params.Get("TM") = "" And _
            Not Request.Params.Get("TM") Is Nothing Then
            ' TM overrides Top_Margin in the same way, because it is read second.
            DataMatrixBarcode1.TopMarginCM = Request.Params.Get("TM")
        End If

        If Not Request.Params.Get("IR") = "" And _
            Not Request.Params.Get("IR") Is Nothing Then
            Try
                ' Both the conversion and the assignment sit inside the Try. A non-numeric or
                ' overflowing value such as "abc" or "99999999999" is therefore ignored, and the
                ' earlier resolution stays. Convert.ToInt32 tolerates surrounding whitespace, so "
                ' 300" sets 300.
                DataMatrixBarcode1.ImageResolution = Convert.ToInt32(Request.Params.Get("IR"))
            Catch
            End Try
        End If

        If Not Request.Params.Get("PT") = "" And _
            Not Request.Params.Get("PT") Is Nothing Then

            ' Only an absent or empty PT leaves ApplyTilde at the control's existing setting; any
            ' value that is sent forces the flag one way or the other.
            Dim TildeValue As String = Request.Params.Get("PT")
            ' Matching is exact and case-sensitive, so only Y, Yes, True, TRUE, T, t, true, yes
            ' and y turn tilde handling on. Anything else, including "YES" or "N", turns it off.
            If TildeValue.Equals("Y") Or TildeValue.Equals("Yes") Or _
                TildeValue.Equals("True") Or TildeValue.Equals("TRUE") Or _
                TildeValue.Equals("T") Or TildeValue.Equals("t") Or _
                TildeValue.Equals("true") Or TildeValue.Equals("yes") Or _
                TildeValue.Equals("y") Then
                DataMatrixBarcode1.ApplyTilde = True
            Else
                DataMatrixBarcode1.ApplyTilde = False
            End If

        End If

        If Not Request.Params.Get("Rotate") = "" And _
            Not Request.Params.Get("Rotate") Is Nothing Then
            ' The comparison is exact string equality, so "90.0", " 90" or "-90" all reach the
            ' Else branch. That branch resets the rotation to Rotate0 instead of keeping the
            ' previous angle.
            If Request.Params.Get("Rotate").Equals("90") Then
                DataMatrixBarcode1.RotationAngle = _
                    DataMatrixBarcode.RotationAngles.Rotate90
            ElseIf Request.Params.Get("Rotate").Equals("180") Then
                DataMatrixBarcode1.RotationAngle = _
                    DataMatrixBarcode.RotationAngles.Rotate180
            ElseIf Request.Params.Get("Rotate").Equals("270") Then
                DataMatrixBarcode1.RotationAngle = _
                    DataMatrixBarcode.RotationAngles.Rotate270
            Else
                DataMatrixBarcode1.RotationAngle = _
                    DataMatrixBarcode.RotationAngles.Rotate0
            End If
        End If

        If Not Request.Params.Get("O") = "" And _
            Not Request.Params.Get("O") Is Nothing Then
            ' O uses the same mapping as Rotate but is evaluated afterwards, so "?Rotate=90&O=180"
            ' yields Rotate180 and O sent alone behaves exactly like Rotate.
            If Request.Params.Get("O").Equals("90") Then
                DataMatrixBarcode1.RotationAngle = _
                    DataMatrixBarcode.RotationAngles.Rotate90
            ElseIf Request.Params.Get("O").Equals("180") Then
                DataMatrixBarcode1.RotationAngle = _
                    DataMatrixBarcode.RotationAngles.Rotate180
            ElseIf Request.Params.Get("O").Equals("270") Then
                DataMatrixBarcode1.RotationAngle = _
                    DataMatrixBarcode.RotationAngles.Rotate270
            Else
                DataMatrixBarcode1.RotationAngle = _
                    DataMatrixBarcode.RotationAngles.Rotate0
            End If
        End If

        'Encode Mode
        If Not Request.Params.Get("MODE") = "" And _
            Not Request.Params.Get("MODE") Is Nothing Then

            Try
                ' Codes 0 to 4 select the listed encodings. Any other integer, such as 7 or -1,
                ' ends in EDIFact through Case Else. So does text that does not parse, such as
                ' "C40", through the Catch. Unlike IR, a bad MODE therefore never leaves the
                ' control's previous mode in place.
                Select Case Convert.ToInt32(Request.Params.Get("MODE"))
                    Case 0
                        DataMatrixBarcode1.EncodingMode = _
                            DataMatrixBarcode.EncodingModes.ASCII
                    Case 1
                        DataMatrixBarcode1.EncodingMode = _
                            DataMatrixBarcode.EncodingModes.C40
                    Case 2
                        DataMatrixBarcode1.EncodingMode = _
                            DataMatrixBarcode.EncodingModes.TextProcessor
                    Case 3
                        DataMatrixBarcode1.EncodingMode = _
                            DataMatrixBarcode.EncodingModes.X12
                    Case 4
                        DataMatrixBarcode1.EncodingMode = _
                            DataMatrixBarcode.EncodingModes.EDIFact
                    Case Else
                        DataMatrixBarcode1.EncodingMode = _
                            DataMatrixBarcode.EncodingModes.EDIFact
                End Select
            Catch
                ' This is reached when Convert.ToInt32 throws on bad format or overflow. It uses
                ' the same fallback as Case Else, so unparseable and out-of-range codes behave
                ' alike.
                DataMatrixBarcode1.EncodingMode = _
                    DataMatrixBarcode.EncodingModes.EDIFact
            End Try
        End If

        'Preferred Format
        If Not Request.Params.Get("PFMT") = "" And _
            Not Request.Params.Get("PFMT") Is Nothing Then

            Try
                ' The code is a positional index. 0 is Automatic, 1 to 24 run through the
                ' row/column sizes from Row10Col10 up to Row32Col32, and 25 to 30 are the RowR
                ' entries. For example, PFMT=4 gives Row12Col12 and PFMT=24 gives Row32Col32.
                ' Inserting a new case in the middle would shift the meaning of every later number
                ' for existing callers.
                Select Case Convert.ToInt32(Request.Params.Get("PFMT"))
                    Case 0
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Automatic
                    Case 1
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row10Col10
                    Case 2
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row10Col12
                    Case 3
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row10Col14
                    Case 4
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row12Col12
                    Case 5
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row12Col14
                    Case 6
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row12Col16
                    Case 7
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row14Col14
                    Case 8
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row14Col16
                    Case 9
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row14Col18
                    Case 10
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row16Col16
                    Case 11
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row16Col18
                    Case 12
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row16Col20
                    Case 13
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row18Col18
                    Case 14
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row18Col20
                    Case 15
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row20Col20
                    Case 16
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row20Col22
                    Case 17
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row20Col24
                    Case 18
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row22Col22
                    Case 19
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row22Col24
                    Case 20
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row24Col24
                    Case 21
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row26Col26
                    Case 22
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row26Col32
                    Case 23
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row26Col36
                    Case 24
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Row32Col32
                    Case 25
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.RowR5Col21
                    Case 26
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.RowR5Col33
                    Case 27
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.RowR7Col31
                    Case 28
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.RowR9Col31
                    Case 29
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.RowR11Col27
                    Case 30
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.RowR13Col43
                    ' Any integer outside 0 to 30, such as 31, falls back to Automatic, and the
                    ' Catch below does the same for text that does not parse.
                    Case Else
                        DataMatrixBarcode1.PreferredFormat = _
                            DataMatrixBarcode.PreferredFormats.Automatic
                End Select
            Catch
                DataMatrixBarcode1.PreferredFormat = _
                    DataMatrixBarcode.PreferredFormats.Automatic
            End Try
        End If

        ' Every setting is applied before this call, and only the Image it returns is written to
        ' the response below.
        Dim barcodeImage As System.Drawing.Image = DataMatrixBarcode1.GetBitmapImageForBinaryStream
        ' FORMAT is tested before I, so here, unlike the pairs above, the long name wins:
        ' "?FORMAT=JPEG&I=GIF" gives JPEG. Only the exact text "JPEG" selects JPEG. "jpeg", "JPG"
        ' or "PNG" all produce GIF, as does sending neither parameter.
        If Not Request.Params.Get("FORMAT") = "" And _
            Not Request.Params.Get("FORMAT") Is Nothing Then
            If Request.Params.Get("FORMAT").Equals("JPEG") Then
                ' The content type is set before Save writes any bytes, so the header sent to the
                ' client matches the encoding that follows.
                Response.ContentType = "image/jpeg"
                barcodeImage.Save(Response.OutputStream, System.Drawing.Imaging.ImageFormat.Jpeg)
            Else
                Response.ContentType = "image/gif"
                barcodeImage.Save(Response.OutputStream, System.Drawing.Imaging.ImageFormat.Gif)
            End If
        ElseIf Not Request.Params.Get("I") = "" And _
            Not Request.Params.Get("I") Is Nothing Then

            If Request.Params.Get("I").Equals("JPEG") Then
                Response.ContentType = "image/jpeg"
                barcodeImage.Save(Response.OutputStream, System.Drawing.Imaging.ImageFormat.Jpeg)
            Else
                Response.ContentType = "image/gif"
                barcodeImage.Save(Response.OutputStream, System.Drawing.Imaging.ImageFormat.Gif)
            End If
        Else
            ' With no format parameter at all, the response defaults to GIF.
            Response.ContentType = "image/gif"
            barcodeImage.Save(Response.OutputStream, System.Drawing.Imaging.ImageFormat.Gif)
        End If
        ' Dispose releases the resources held by the bitmap once its bytes have been copied into
        ' the response stream.
        barcodeImage.Dispose()

    End Sub
End Class
