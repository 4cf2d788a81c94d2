Imports System.Drawing.Imaging

''' <summary>
''' Page that writes a MaxiCode image to the response from values in Request.Params, which covers
''' the query string, form fields, cookies and server variables.
''' </summary>
Public Class GenerateImage
  Inherits System.Web.UI.Page

  Protected WithEvents Maxicode1 As MidaDex.MaxicodeServerControl.Maxicode

#Region " Web Form Designer Generated Code "

    '''<summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

  End Sub

  Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
    ' CODEGEN: This method call is required by the Web Form Designer
    ' Do not modify it using the code editor.
    InitializeComponent()
  End Sub

#End Region

  ''' <summary>
  ''' Reads the barcode settings from the request and streams the image.
  ''' </summary>
  ''' <param name="sender">sender</param>
  ''' <param name="e">e</param>
  Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Put user code to initialize the page here

    ' Valid parameters check
    If (Not (Request.Params.Get("Barcode")) = "" And Not (Request.Params.Get("Barcode")) = Nothing) Then
      ' Each setting is applied only when its parameter is present and non-empty. Otherwise the
      ' control keeps the value it already has.
      Me.Maxicode1.DataToEncode = Request.Params.Get("Barcode")
    End If
    If (Not (Request.Params.Get("PC")) = "" And Not (Request.Params.Get("PC")) = Nothing) Then
      Me.Maxicode1.ZipCode = Request.Params.Get("PC")
    End If
    If (Not (Request.Params.Get("CO")) = "" And Not (Request.Params.Get("CO")) = Nothing) Then
      Me.Maxicode1.CountryCode = Request.Params.Get("CO")
    End If
    If (Not (Request.Params.Get("SC")) = "" And Not (Request.Params.Get("SC")) = Nothing) Then
      Me.Maxicode1.ServiceClass = Request.Params.Get("SC")
    End If
    If (Not (Request.Params.Get("PT")) = "" And Not (Request.Params.Get("PT")) = Nothing) Then
      ' select parameter
      Dim tildeValue As String = Request.Params.Get("PT")
        ' Only these seven exact spellings turn tildes on. Any other value, such as "YES" or
        ' "1", turns them off.
        If (tildeValue.Equals("Y") Or tildeValue.Equals("Yes") Or tildeValue.Equals("True") Or tildeValue.Equals("TRUE") Or tildeValue.Equals("true") Or tildeValue.Equals("yes") Or tildeValue.Equals("y")) Then
          Me.Maxicode1.ApplyTilde = True
        Else
          Me.Maxicode1.ApplyTilde = False
        End If
    End If
    If (Not (Request.Params.Get("IR")) = "" And Not (Request.Params.Get("IR")) = Nothing) Then
        Try
            ' A non-numeric or out-of-range value, such as "abc", throws here and is swallowed,
            ' so the resolution stays unchanged.
            Me.Maxicode1.ImageResolution = Convert.ToInt32(Request.Params.Get("IR"))
        Catch
        End Try
    End If
    If (Not (Request.Params.Get("Rotate")) = "" And Not (Request.Params.Get("Rotate")) = Nothing) Then
      ' Rotate must match "90", "180" or "270" exactly. Any other value, such as "45", gives 0
      ' degrees.
      If Request.Params.Get("Rotate").Equals("90") Then
        Maxicode1.RotationAngle = MidaDex.MaxicodeServerControl.RotationAngles.Degrees90
      Else
        If Request.Params.Get("Rotate").Equals("180") Then
          Maxicode1.RotationAngle = MidaDex.MaxicodeServerControl.RotationAngles.Degrees180
        Else
          If Request.Params.Get("Rotate").Equals("270") Then
            Maxicode1.RotationAngle = MidaDex.MaxicodeServerControl.RotationAngles.Degrees270
          Else
            Maxicode1.RotationAngle = MidaDex.MaxicodeServerControl.RotationAngles.Degrees0
          End If
        End If
      End If
    End If
      If (Not (Request.Params.Get("MODE")) = "" And Not (Request.Params.Get("MODE")) = Nothing) Then
          Try
              ' An unlisted number, such as "7", and a non-integer, such as "2.5", both fall
              ' back to mode two.
              Select Case Convert.ToInt32(Request.Params.Get("MODE"))
                  Case 2
                      Me.Maxicode1.EncodingMode = MidaDex.MaxicodeServerControl.EncodingModes.ModeTwo
                  Case 3
                      Me.Maxicode1.EncodingMode = MidaDex.MaxicodeServerControl.EncodingModes.ModeThree
                  Case 4
                      Me.Maxicode1.EncodingMode = MidaDex.MaxicodeServerControl.EncodingModes.ModeFour
                  Case 5
                      Me.Maxicode1.EncodingMode = MidaDex.MaxicodeServerControl.EncodingModes.ModeFive
                  Case 6
                      Me.Maxicode1.EncodingMode = MidaDex.MaxicodeServerControl.EncodingModes.ModeSix
                  Case Else
                      Me.Maxicode1.EncodingMode = MidaDex.MaxicodeServerControl.EncodingModes.ModeTwo
              End Select
          Catch
              Me.Maxicode1.EncodingMode = MidaDex.MaxicodeServerControl.EncodingModes.ModeTwo
          End Try
      End If
      ' The image is rendered last, so every setting above is already applied when the bitmap is
      ' made.
      Dim barcodeImage As System.Drawing.Image = Me.Maxicode1.GetBitmapImageForBinaryStream
      barcodeImage.Save(Response.OutputStream, ImageFormat.Jpeg)
      barcodeImage.Dispose()
  End Sub

End Class
