' Reads barcode settings from the request parameters, applies each one to the PDF417Barcode1
' control, then renders the control to an image. The image is written as the raw response body
' with a matching content type. Most settings are guarded, so an absent or empty parameter leaves
' the control's existing value in place. The two macro flags are the exception: they are assigned
' on every request. Where two parameter names feed one property, the later block wins, so the
' short names override the long ones. Every property must be set before
' GetBitmapImageForBinaryStream runs, because the image is produced once from the state at that
' moment.
Option Explicit On 

Imports MidaDex.PDF417ServerControl

Public Class GenerateImage
    Inherits System.Web.UI.Page


#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    ''' <summary>
    ''' Runs on Init, before Load, so designer initialisation is finished by the time Page_Load
    ''' reads the parameters.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        ' code to take the values in the query string and put them into the barcode properties


        '------------------------------------------------------
        ' Data to encode
        '------------------------------------------------------
        If Request.Params.Get("Barcode") <> "" And Request.Params.Get("Barcode") <> Nothing Then
            ' A missing parameter yields Nothing, which VB string comparison treats like an empty
            ' string, so the guard passes only for a non-empty value. Request.Params searches the
            ' query string, form, cookies and server variables.
            PDF417Barcode1.DataToEncode = Request.Params.Get("Barcode")
        End If

        If Request.Params.Get("D") <> "" And Request.Params.Get("D") <> Nothing Then
            ' Runs after the Barcode block, so when both D and Barcode are sent, D's value is the
            ' one encoded.
            PDF417Barcode1.DataToEncode = Request.Params.Get("D")
        End If

        '------------------------------------------------------
        ' Image information
        '------------------------------------------------------
        If Request.Params.Get("X") <> "" And Request.Params.Get("X") <> Nothing Then
            ' X gives the X dimension in centimetres. The M block below sets it in mils, and
            ' because it runs later it takes effect if both are sent.
            PDF417Barcode1.XDimensionCM() = Request.Params.Get("X")
        End If

        If Request.Params.Get("M") <> "" And Request.Params.Get("M") <> Nothing Then
            PDF417Barcode1.XDimensionMILS() = Request.Params.Get("M")
        End If

        If Request.Params.Get("Left_Margin") <> "" And Request.Params.Get("Left_Margin") <> Nothing Then
            PDF417Barcode1.LeftMarginCM() = Request.Params.Get("Left_Margin")
        End If

        If Request.Params.Get("LM") <> "" And Request.Params.Get("LM") <> Nothing Then
            ' LM overrides Left_Margin when both are present, just as TM overrides Top_Margin
            ' below.
            PDF417Barcode1.LeftMarginCM() = Request.Params.Get("LM")
        End If

        If Request.Params.Get("Top_Margin") <> "" And Request.Params.Get("Top_Margin") <> Nothing Then
            PDF417Barcode1.TopMarginCM() = Request.Params.Get("Top_Margin")
        End If

        If Request.Params.Get("TM") <> "" And Request.Params.Get("TM") <> Nothing Then
            PDF417Barcode1.TopMarginCM() = Request.Params.Get("TM")
        End If

        If Request.Params.Get("XYR") <> "" And Request.Params.Get("XYR") <> Nothing Then
            PDF417Barcode1.XtoYRatio() = CDbl(Request.Params.Get("XYR"))
        End If

        If Request.Params.Get("COL") <> "" And Request.Params.Get("COL") <> Nothing Then
            Try
                ' Any exception from the conversion or the property is swallowed by the empty
                ' Catch. So COL=abc leaves the column count unchanged, and ECL, ROWS and IR follow
                ' the same pattern.
                PDF417Barcode1.PDFColumns() = Convert.ToInt32(Request.Params.Get("COL"))
            Catch
            End Try
        End If

        If Request.Params.Get("ECL") <> "" And Request.Params.Get("ECL") <> Nothing Then
            Try
                PDF417Barcode1.PDFErrorCorrectionLevel() = Convert.ToInt32(Request.Params.Get("ECL"))
            Catch
            End Try
        End If

        If Request.Params.Get("ROWS") <> "" And Request.Params.Get("ROWS") <> Nothing Then
            Try
                PDF417Barcode1.PDFRows() = Convert.ToInt32(Request.Params.Get("ROWS"))
            Catch
            End Try
        End If

        '------------------------------------------------------
        ' MACROS
        '------------------------------------------------------
        If Request.Params.Get("MAE") = "True" Or Request.Params.Get("MAE") = "true" Or Request.Params.Get("MAE") = "T" Or Request.Params.Get("MAE") = "t" Then
            ' Only the exact strings True, true, T and t enable macro mode. Any other value,
            ' including an absent one, turns it off, so this flag is reset on every request.
            PDF417Barcode1.MacroPDFEnable() = True
        Else
            PDF417Barcode1.MacroPDFEnable() = False
        End If

        Dim strMacroFileID As String = Request.Params.Get("MAF")
        ' Convert.ToInt32 of Nothing returns 0, so an absent MAF sets the file ID to 0. A value
        ' such as 900 fails the 0 to 899 range and leaves the property as it was.
        If Convert.ToInt32(strMacroFileID) >= 0 And Convert.ToInt32(strMacroFileID) <= 899 Then
            PDF417Barcode1.MacroPDFFileID() = Convert.ToInt32(strMacroFileID)
        End If

        Dim strMacroSegmentIndex As String = Request.Params.Get("MAS")
        ' The upper bound is exclusive, so accepted segment indexes run from 0 to 99998. As with
        ' MAF, an absent MAS gives 0.
        If Convert.ToInt32(strMacroSegmentIndex) >= 0 And Convert.ToInt32(strMacroSegmentIndex) < 99999 Then
            PDF417Barcode1.MacroPDFSegmentIndex() = Convert.ToInt32(strMacroSegmentIndex)
        End If

        If Request.Params.Get("MAL") = "True" Or Request.Params.Get("MAL") = "true" Or Request.Params.Get("MAL") = "T" Or Request.Params.Get("MAL") = "t" Then
            ' Uses the same four spellings as MAE, and anything else, including absence, marks the
            ' segment as not last.
            PDF417Barcode1.MacroPDFLastSegment() = True
        Else
            PDF417Barcode1.MacroPDFLastSegment() = False
        End If
        '------------------------------------------------------

        '------------------------------------------------------
        ' Output Information
        '------------------------------------------------------

        If Request.Params.Get("IR") <> "" And Request.Params.Get("IR") <> Nothing Then
            Try
                PDF417Barcode1.ImageResolution() = Convert.ToInt32(Request.Params.Get("IR"))
            Catch
            End Try
        End If

        If Request.Params.Get("TRN") <> "" And Request.Params.Get("TRN") <> Nothing Then
            Dim strTruncated As String = Request.Params.Get("TRN")
            ' Accepted values are Y, y, Yes, yes, True, TRUE, true, T and t. Anything else sets
            ' it false.
            If strTruncated.Equals("Y") Or strTruncated.Equals("Yes") Or strTruncated.Equals("True") Or strTruncated.Equals("TRUE") Or strTruncated.Equals("T") Or strTruncated.Equals("t") Or strTruncated.Equals("y") Or strTruncated.Equals("yes") Or strTruncated.Equals("true") Then
                PDF417Barcode1.Truncated() = True
            Else
                PDF417Barcode1.Truncated() = False
            End If
        End If

        If Request.Params.Get("PT") <> "" And Request.Params.Get("PT") <> Nothing Then
            Dim strApplyTilde As String = Request.Params.Get("PT")
            ' Matching is exact and case-sensitive against the same nine spellings as TRN. For
            ' example, YES or True! sets ApplyTilde to False.
            If strApplyTilde.Equals("Y") Or strApplyTilde.Equals("Yes") Or strApplyTilde.Equals("True") Or strApplyTilde.Equals("TRUE") Or strApplyTilde.Equals("T") Or strApplyTilde.Equals("t") Or strApplyTilde.Equals("y") Or strApplyTilde.Equals("yes") Or strApplyTilde.Equals("true") Then
                PDF417Barcode1.ApplyTilde() = True
            Else
                PDF417Barcode1.ApplyTilde() = False
            End If
        End If

        If Request.Params.Get("Rotate") <> "" And Request.Params.Get("Rotate") <> Nothing Then
            If (Request.Params.Get("Rotate").Equals("90")) Then
                ' Only exactly 90, 180 or 270 select a rotation. Any other non-empty value, such
                ' as 45 or -90, resets it to 0 degrees.
                PDF417Barcode1.RotationAngle = PDF417Barcode.RotationAngles.R90_Degrees
            ElseIf (Request.Params.Get("Rotate").Equals("180")) Then
                PDF417Barcode1.RotationAngle = PDF417Barcode.RotationAngles.R180_Degrees
            ElseIf (Request.Params.Get("Rotate").Equals("270")) Then
                PDF417Barcode1.RotationAngle = PDF417Barcode.RotationAngles.R270_Degrees
            Else
                PDF417Barcode1.RotationAngle = PDF417Barcode.RotationAngles.R0_Degrees
            End If
        End If

        If Request.Params.Get("O") <> "" And Request.Params.Get("O") <> Nothing Then
            If (Request.Params.Get("O").Equals("90")) Then
                ' O is checked after Rotate, so it overrides Rotate when both are present.
                PDF417Barcode1.RotationAngle = PDF417Barcode.RotationAngles.R90_Degrees
            ElseIf (Request.Params.Get("O").Equals("180")) Then
                PDF417Barcode1.RotationAngle = PDF417Barcode.RotationAngles.R180_Degrees
            ElseIf (Request.Params.Get("O").Equals("270")) Then
                PDF417Barcode1.RotationAngle = PDF417Barcode.RotationAngles.R270_Degrees
            Else
                PDF417Barcode1.RotationAngle = PDF417Barcode.RotationAngles.R0_Degrees
            End If
        End If

        If Request.Params.Get("MODE") <> "" And Request.Params.Get("MODE") <> Nothing Then
            Try
                ' Only 1 and 2 change the mode. Other integers fall through the Select Case with
                ' no effect, and non-numeric input is swallowed by the Catch.
                Select Case Convert.ToInt32(Request.Params.Get("MODE"))
                    Case 1
                        PDF417Barcode1.PDFMode = PDF417Barcode.PDF417Modes.Truncated
                    Case 2
                        PDF417Barcode1.PDFMode = PDF417Barcode.PDF417Modes.StandardError
                End Select
            Catch
            End Try
        End If

        '------------------------------------------------------

        '------------------------------------------------------
        ' Output format
        '------------------------------------------------------
        Dim barcodeImage As System.Drawing.Image = PDF417Barcode1.GetBitmapImageForBinaryStream()
        ' The image has already been rendered at this point, after all properties were set. FORMAT
        ' takes precedence over I, and only the exact uppercase JPEG selects JPEG, so jpeg or PNG
        ' produces a GIF.
        If Request.Params.Get("FORMAT") <> "" And Request.Params.Get("FORMAT") <> Nothing Then
            If (Request.Params.Get("FORMAT").Equals("JPEG")) Then
                Response.ContentType = "image/jpeg"
                barcodeImage.Save(Response.OutputStream, System.Drawing.Imaging.ImageFormat.Jpeg)
            Else
                Response.ContentType = "image/gif"
                barcodeImage.Save(Response.OutputStream, System.Drawing.Imaging.ImageFormat.Gif)
            End If
        ElseIf (Request.Params.Get("I") <> "" And Request.Params.Get("I") <> Nothing) Then
            If (Request.Params.Get("I").Equals("JPEG")) Then
                Response.ContentType = "image/jpeg"
                barcodeImage.Save(Response.OutputStream, System.Drawing.Imaging.ImageFormat.Jpeg)
            Else
                Response.ContentType = "image/gif"
                barcodeImage.Save(Response.OutputStream, System.Drawing.Imaging.ImageFormat.Gif)
            End If
        Else
            Response.ContentType = "image/gif"
            barcodeImage.Save(Response.OutputStream, System.Drawing.Imaging.ImageFormat.Gif)
        End If
        ' Disposed only after Save has written its bytes to the response stream, releasing the
        ' bitmap's resources at the end of the request.
        barcodeImage.Dispose()
    End Sub

End Class
