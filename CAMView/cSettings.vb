Public Class cSettings
    ''' <summary>
    ''' Values of DrawingFunctions.Cutout_Type: none, and 1 for a rectangle as in Cutout_Properties.
    ''' </summary>
    Public Enum CutoutMode
        nonea = 0
        Rechteck = 1
    End Enum
End Class
