''' <summary>
''' Result totals: contour and element counts, lengths, times and costs for tooling, lead-ins and
''' lead-outs, rapid moves, machine use and preparation, plus material usage, bounds and cost. Plain
''' fields with no logic.
''' </summary>
Public Class CalculationResult_Class
    Public ContoursCount As Integer
    Public ElementsCount As Integer
    Public Total_ToolingLength As Double
    Public Total_ToolingCosts As Double
    Public Total_Leadin_Leadout_Count As Double
    Public Total_LeadinTime As Double
    Public Total_LeadoutTime As Double
    Public Total_ToolingTime As Double
    Public Total_RapidLength As Double
    Public Total_RapidTime As Double
    Public Total_MachineTime As Double
    Public Total_MachineCost As Single
    Public Total_MachinePreparationTime As Double
    Public Total_MachinePreparationCost As Single
    Public MaterialUsage As Single
    Public MaterialDimensions As RectangleF
    Public MaterialCost As Single

    Public Total_SoftwareCosts As Single
End Class
