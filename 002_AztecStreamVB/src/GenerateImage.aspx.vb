Public Class GenerateImage
    Inherits System.Web.UI.Page

    Protected WithEvents AztecBarcode1 As MidaDex.AztecServerControl.AztecBarcode

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following procedure is required by the Web Form Designer
    'It can be modified using the Web Form Designer.  
    'Do not modify it using the code editor.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Handles the parameters passed in the query string and sets the public properties for AztecBarcode1 Server Control

        'GenerateImage.aspx works with query string parameters to generate the requested
        'image from the Server Control. Existing parameter values will always OVERWRITE the
        'settings of the control declaration: GenerateImage.aspx?param=value&param=value....
        'Note that the parameters begin with a "?" question mark and are separated
        'by an ampersand "&" sign.
        'The parameter names are NOT CASE SENSITIVE and may be passed in the
        'url string using upper or lower case... or both.
        'ex:  GenerateImage.aspx?X=0.02&M=8
        'ex:  GenerateImage.aspx?x=0.02&m=8
        'ex:  GenerateImage.aspx?x=0.02&M=8

        'The following are the PARAMETERS that set properties of AztecBarcode1 Server Control

        '[Parameter]        Property
        ' Barcode, D        DataToEncode                    The data to encode in the Aztec symbol.
        ' X                 XDimensionCM                    X dimension in centimeters.
        ' M                 XDimensionMILS                  X dimension in mils.
        ' Left_Margin, LM   LeftMarginCM                    Moves the barcode away from the left side
        '                                                   of the image. If not needed, set it = 0.
        ' Top_Margin, TM    TopMarginCM                     Moves the barcode away from the top side
        '                                                   of the image. If not needed, set it = 0.
        ' NS                NumberOfSymbols                 Number of Aztec symbols.
        ' ECL               ErrorCorrectionLevel            Error correction level.
        ' RI                ReaderInitialization            Y, Yes, y, yes, T, t, True, TRUE, true
        '                                                   set it to True, any other value to False.
        ' MA                MessageAppend                   Message appended to the data.
        ' IR                ImageResolution                 Image resolution, a whole number.
        ' PT                ApplyTilde                      Y, Yes, y, yes, T, t, True, TRUE, true
        '                                                   set it to True, any other value to False.
        ' Rotate, O         RotationAngle                   90, 180 or 270; any other value gives no rotation.
        ' FORMAT, I         (image format)                  JPEG; any other value gives GIF.

        If Request.Params.Get("Barcode") <> "" And Request.Params.Get("Barcode") <> Nothing Then
            AztecBarcode1.DataToEncode = Request.Params.Get("Barcode")
        End If

        If Request.Params.Get("D") <> "" And Request.Params.Get("D") <> Nothing Then
            AztecBarcode1.DataToEncode = Request.Params.Get("D")
        End If

        'X: X dimension in centimeters
        If Request.Params.Get("X") <> "" And Request.Params.Get("X") <> Nothing Then
            AztecBarcode1.XDimensionCM = Request.Params.Get("X")
        End If

        'M: X dimension in mils
        If Request.Params.Get("M") <> "" And Request.Params.Get("M") <> Nothing Then
            AztecBarcode1.XDimensionMILS = Request.Params.Get("M")
        End If

        'Margins
        If Request.Params.Get("Left_Margin") <> "" And Request.Params.Get("Left_Margin") <> Nothing Then
            AztecBarcode1.LeftMarginCM = Request.Params.Get("Left_Margin")
        End If

        If Request.Params.Get("LM") <> "" And Request.Params.Get("LM") <> Nothing Then
            AztecBarcode1.LeftMarginCM = Request.Params.Get("LM")
        End If

        If Request.Params.Get("Top_Margin") <> "" And Request.Params.Get("Top_Margin") <> Nothing Then
            AztecBarcode1.TopMarginCM = Request.Params.Get("Top_Margin")
        End If

        If Request.Params.Get("TM") <> "" And Request.Params.Get("TM") <> Nothing Then
            AztecBarcode1.TopMarginCM = Request.Params.Get("TM")
        End If

        'NS: Number of Aztec symbols
        'ex:
        '<img src="generateimage.aspx?X=.06&M=12&D=DSFSDFSD0SDFSDFS0DFDS0FSD0FSDSDLSDDSDLSSD&NS=3" />
        If Request.Params.Get("NS") <> "" And Request.Params.Get("NS") <> Nothing Then
            AztecBarcode1.NumberOfSymbols = Convert.ToInt32(Request.Params.Get("NS"))
        End If

        'ECL: Error Correction Level
        'Error Correction Level is a percentage of the amount of data 
        'that can be corrected. Aztec code always computes at least 
        '23% error compensation on data. The user can choose an error 
        'compensation larger than 23% at the cost of decreased 
        'information capacity of a symbol.
        'ex:
        '<img src="generateimage.aspx?D=ABCDEFG1234567&ECL=50" />
        If Request.Params.Get("ECL") <> "" And Request.Params.Get("ECL") <> Nothing Then
            AztecBarcode1.ErrorCorrectionLevel = Convert.ToInt32(Request.Params.Get("ECL"))
        End If

        'RI: ReaderInitialization
        'Valid parameters for True: Y, Yes, y, yes, T, t, True, TRUE, true
        'Any other value sets it to False.
        If Request.Params.Get("RI") <> "" And Request.Params.Get("RI") <> Nothing Then
            With Request.Params.Get("RI")
                If .Equals("Y") Or .Equals("Yes") Or .Equals("True") Or .Equals("TRUE") Or .Equals("T") Or .Equals("t") Or .Equals("true") Or .Equals("yes") Or .Equals("y") Then
                    AztecBarcode1.ReaderInitialization = True
                Else
                    AztecBarcode1.ReaderInitialization = False
                End If
            End With
        End If

        'MA: MessageAppend
        'ex:
        '<img src="generateimage.aspx?D=ABCDEFG1234567&ri=t&ma=Hello" />
        If Request.Params.Get("MA") <> "" And Request.Params.Get("MA") <> Nothing Then
            AztecBarcode1.MessageAppend = Request.Params.Get("MA")
        End If

        'IR: Image Resolution
        'ex:
        '<img src="generateimage.aspx?D=ABCDEFG1234567&IR=1200" />
        If Request.Params.Get("IR") <> "" And Request.Params.Get("IR") <> Nothing Then
            Try
                AztecBarcode1.ImageResolution = Convert.ToInt32(Request.Params.Get("IR"))
            Catch
                System.Diagnostics.Debug.Write("Invalid entry for Image Resolution parameter")
            End Try

        End If

        'PT: ApplyTilde
        'Valid parameters for True: Y, Yes, y, yes, T, t, True, TRUE, true
        'Any other value sets it to False.
        If Request.Params.Get("PT") <> "" And Request.Params.Get("PT") <> Nothing Then
            With Request.Params.Get("PT")
                If .Equals("Y") Or .Equals("Yes") Or .Equals("True") Or .Equals("TRUE") Or .Equals("T") Or .Equals("t") Or .Equals("true") Or .Equals("yes") Or .Equals("y") Then
                    AztecBarcode1.ApplyTilde = True
                Else
                    AztecBarcode1.ApplyTilde = False
                End If
            End With
        End If

        'Rotate / O (Orientation)
        'Rotates the symbol relative to its normal presentation:
        '90 = 90-degree rotation
        '180 = 180-degree rotation
        '270 = 270-degree rotation
        'Any other value gives no rotation.
        If Request.Params.Get("Rotate") <> "" And Request.Params.Get("Rotate") <> Nothing Then
            If Request.Params.Get("Rotate").Equals("90") Then
                AztecBarcode1.RotationAngle = MidaDex.AztecServerControl.AztecBarcode.RotationAngles.RotateAztec90degrees

            ElseIf Request.Params.Get("Rotate").Equals("180") Then
                AztecBarcode1.RotationAngle = MidaDex.AztecServerControl.AztecBarcode.RotationAngles.RotateAztec180degrees

            ElseIf Request.Params.Get("Rotate").Equals("270") Then
                AztecBarcode1.RotationAngle = MidaDex.AztecServerControl.AztecBarcode.RotationAngles.RotateAztec270degrees
            Else
                AztecBarcode1.RotationAngle = MidaDex.AztecServerControl.AztecBarcode.RotationAngles.NoAztecRotation
            End If
        End If

        If Request.Params.Get("O") <> "" And Request.Params.Get("O") <> Nothing Then
            If Request.Params.Get("O").Equals("90") Then
                AztecBarcode1.RotationAngle = MidaDex.AztecServerControl.AztecBarcode.RotationAngles.RotateAztec90degrees

            ElseIf Request.Params.Get("O").Equals("180") Then
                AztecBarcode1.RotationAngle = MidaDex.AztecServerControl.AztecBarcode.RotationAngles.RotateAztec180degrees

            ElseIf Request.Params.Get("O").Equals("270") Then
                AztecBarcode1.RotationAngle = MidaDex.AztecServerControl.AztecBarcode.RotationAngles.RotateAztec270degrees
            Else
                AztecBarcode1.RotationAngle = MidaDex.AztecServerControl.AztecBarcode.RotationAngles.NoAztecRotation
            End If

        End If

        'FORMAT / I: Image file format
        'JPEG gives a JPEG image; any other value, or none, gives a GIF image.
        Dim barcodeImage As System.Drawing.Image = AztecBarcode1.GetBitmapImageForBinaryStream
        If Request.Params.Get("FORMAT") <> "" And Request.Params.Get("FORMAT") <> Nothing Then
            If Request.Params.Get("FORMAT").Equals("JPEG") Then
                Response.ContentType = "image/jpeg"
                barcodeImage.Save(Response.OutputStream, System.Drawing.Imaging.ImageFormat.Jpeg)
            Else
                Response.ContentType = "image/gif"
                barcodeImage.Save(Response.OutputStream, System.Drawing.Imaging.ImageFormat.Gif)
            End If
        ElseIf Request.Params.Get("I") <> "" And Request.Params.Get("I") <> Nothing Then
            If Request.Params.Get("I").Equals("JPEG") Then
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
        barcodeImage.Dispose()

    End Sub

End Class
