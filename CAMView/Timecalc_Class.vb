''' <summary>
''' Plain data holders for one calculation profile. Calculation_Settings_Class bundles a name,
''' material, software and machine cost blocks, three axis blocks (Z, XY, rapid) and company address
''' fields, each created with its field defaults. The report form fills these blocks from XML files
''' and hands them to the time calculation. The defaults here are what the built-in profile at index
''' 0 uses.
''' </summary>
Public Class Axis_Class
    Public Velocity As Single = 1.0
    Public Feedrate As Single = 1000.0
End Class

Public Class MaterialCost_Class
    Public PreparationCost As Single = 0.0
    Public PricePerSquaremeter As Single = 60.0
    Public WasteMaterial As Single = 10.0
    Public Printout As Boolean = True
End Class

Public Class SoftwareCost_Class
    Public PreparationCost As Single = 0.0
    Public PricePerContour As Single = 0.0
    Public PricePerElement As Single = 0.001
    Public Printout As Boolean = True
End Class

Public Class MachineCost_Class
    Public MachineName As String = "LX-Defaultmachine"
    Public PreparationCost As Single = 10.0
    Public PricePerContour As Single = 0.0
    Public PricePerElement As Single = 0.0
    ''' <summary>
    ''' Hourly rate; profile files supply a per-minute price that is multiplied by 60 before it is
    ''' stored here.
    ''' </summary>
    Public PricePerHour As Single = 120.0   'Euro/h
    Public LeadinTime As Single = 1.0
    Public LeadoutTime As Single = 0.0
    Public Printout As Boolean = True
End Class

Public Class Company_Class
    Public Name As String = "RendaVan UG"
    Public Adress1 As String = "RendaVan UG"
    Public Adress2 As String = "Beispielweg 1"
    Public Adress3 As String = "12345 Beispielstadt"
    Public Homepage As String = "www.rendavan.example"
End Class

Public Class Calculation_Settings_Class
    Public Name As String = "LX-Default"
    Public MaterialCosts As New MaterialCost_Class
    Public SoftwareCosts As New SoftwareCost_Class
    Public MachineCosts As New MachineCost_Class
    Public Z_Axis As New Axis_Class
    Public XY_Axis As New Axis_Class
    Public Rapid As New Axis_Class
    Public Company As New Company_Class
End Class
