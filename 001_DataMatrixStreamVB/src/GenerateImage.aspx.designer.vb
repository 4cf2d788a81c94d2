Option Strict On
Option Explicit On


Partial Public Class GenerateImage

    '''<summary>
    '''DataMatrixBarcode1 control.
    '''</summary>
    '''<remarks>
    '''Auto-generated field.
    '''To modify move field declaration from designer file to code-behind file.
    '''</remarks>
    Protected WithEvents DataMatrixBarcode1 As Global.MidaDex.DataMatrixServerControl.DataMatrixBarcode

End Class
