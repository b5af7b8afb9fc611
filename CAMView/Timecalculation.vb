''' <summary>
''' Estimates machining time and costs for one job. Calculate first resets the results, then walks
''' five contour collections in a fixed order. While it walks them it adds up counts, rapid travel,
''' tooling length and tooling time, and it carries the tool position in Lastpos from one collection
''' to the next. It then turns those totals into lead-in, lead-out, rapid and machine times, and
''' into machine, tooling, software and material costs, using the settings objects, which must all
''' be assigned before Calculate runs. Any exception is passed to ErrorReporting and leaves the
''' results only partly filled.
''' </summary>
Public Class Timecalculation
    '-------------------------------------------
    'SETTINGS
    '-------------------------------------------
    'Basic settings
    Public Z_Axis As Axis_Class
    ''' <summary>
    ''' Its Feedrate divides the length of elements whose start depth equals their depth.
    ''' </summary>
    Public XY_Axis As Axis_Class
    ''' <summary>
    ''' Its Feedrate divides the total rapid length to give the rapid time.
    ''' </summary>
    Public Rapid As Axis_Class
    ''' <summary>
    ''' Supplies the preparation cost, the price per square meter and the waste percentage applied
    ''' to the bounding-box area.
    ''' </summary>
    Public MaterialCost As MaterialCost_Class
    Public SoftwareCost As SoftwareCost_Class
    ''' <summary>
    ''' Supplies the lead-in and lead-out time per move, the hourly price, the per-contour and
    ''' per-element prices and the preparation cost.
    ''' </summary>
    Public MachineCost As MachineCost_Class
    Public Company As Company_Class
    '-------------------------------------------
    'RESULT
    '-------------------------------------------
    'Results
    Public CalculationResults As New CalculationResult_Class
    'helper var:
    Public Lastpos As PointF


    'Calculate All Results
    Public Sub Calculate()
        ' An exception in any step skips every later step, so totals that depend on it keep their
        ' default values.
        Try
            ' Must run first, or totals from the previous run would be added to again.
            ClearResults()

            ' The order matters because Lastpos is not reset between collections. Each
            ' collection's first rapid is measured from where the previous collection ended.
            CalculateContours(AllContours)
            ' Punched contours add lead-ins and rapids only, never tooling length or time.
            CalculatePunchContours(PunchContours)
            CalculateContours(GravContours)
            CalculateContours(LaserContours)
            CalculateContours(CNFileContours)

            ' Both lead times scale with the same count. For example, 12 moves with a LeadinTime
            ' of 5 give 12 * 5 / 60 = 1.0.
            CalculationResults.Total_LeadinTime = CalculationResults.Total_Leadin_Leadout_Count * MachineCost.LeadinTime / 60
            ' Every counted entry move is assumed to have a matching exit, so the lead-in count is
            ' reused here.
            CalculationResults.Total_LeadoutTime = CalculationResults.Total_Leadin_Leadout_Count * MachineCost.LeadoutTime / 60

            'Calculate Rapid Time
            CalculationResults.Total_RapidTime = CalculationResults.Total_RapidLength / Rapid.Feedrate

            'Calculate Machine Time
            CalculationResults.Total_MachineTime = CalculationResults.Total_ToolingTime + CalculationResults.Total_LeadinTime + CalculationResults.Total_LeadoutTime + CalculationResults.Total_RapidTime

            'Calculate Machine Cost
            CalculationResults.Total_MachineCost = CSng(CalculationResults.Total_MachineTime / 60 * MachineCost.PricePerHour + MachineCost.PreparationCost)

            'Calculate Total Contourcosts
            CalculationResults.Total_ToolingCosts = CalculationResults.Total_ToolingTime / 60 * MachineCost.PricePerHour + MachineCost.PricePerContour * CalculationResults.ContoursCount + MachineCost.PricePerElement * CalculationResults.ElementsCount

            'Calculate Machine Preparation Cost
            CalculationResults.Total_MachinePreparationCost = MachineCost.PreparationCost

            'Calculate Software Costs
            CalculationResults.Total_SoftwareCosts = SoftwareCost.PreparationCost + SoftwareCost.PricePerContour * CalculationResults.ContoursCount + SoftwareCost.PricePerElement * CalculationResults.ElementsCount

            'Calculate Bounding Rectangle
            CalculationResults.MaterialDimensions = getTotalBox()

            'Calculate Material Usage
            CalculationResults.MaterialUsage = CalculationResults.MaterialDimensions.Width * CalculationResults.MaterialDimensions.Height / 1000000.0F

            'Calculate Material Cost
            CalculationResults.MaterialCost = MaterialCost.PreparationCost + MaterialCost.PricePerSquaremeter * (CalculationResults.MaterialUsage * (1.0F + MaterialCost.WasteMaterial / 100.0F))

        Catch ex As Exception
            ' The exception itself is not passed on.
            ErrorReporting()
        End Try

    End Sub

    'Reset the result object
    Private Sub ClearResults()
        ' Replaces the object instead of zeroing its fields. Any reference to the old results held
        ' elsewhere keeps the old values.
        CalculationResults = New CalculationResult_Class
        ' Puts the tool at (0, 0), so the first rapid of the run is measured from the origin.
        Lastpos = PointF.Empty

    End Sub
    'Calculate All Contours
    Private Sub CalculateContours(ByRef ContoursToCalculate As theContours)
        ' Handles each contour in turn. A punched point adds only a lead-in and a rapid. Any other
        ' element adds a rapid only when it opens its contour, then adds its tooling length, and
        ' the time that length takes, at the axis feedrate chosen by depth.
        Try
            'Loop through all contours
            Dim count, count2 As Integer
            Dim length As Double
            Dim runtime As Double

            With CalculationResults
                'Count Contours
                .ContoursCount = .ContoursCount + ContoursToCalculate.ContoursCount

                'Calculate Contours
                For count = 0 To ContoursToCalculate.ContoursCount - 1

                    'Count Elements
                    .ElementsCount = .ElementsCount + ContoursToCalculate.Contours(count).ElementCount

                    'Calculate Elements
                    For count2 = 0 To ContoursToCalculate.Contours(count).ElementCount - 1
                        ' Points get their own branch because they have no cutting length.
                        Select Case ContoursToCalculate.Contours(count).Elements(count2).Type
                            Case ElementType.Point 'Is a punched Point
                                ' One lead-in/lead-out pair per point. Lastpos then stays on the
                                ' point.
                                .Total_Leadin_Leadout_Count += 1
                                .Total_RapidLength += CalcDist(Lastpos.X, Lastpos.Y, ContoursToCalculate.Contours(count).Elements(count2).Startpoint.X, ContoursToCalculate.Contours(count).Elements(count2).Startpoint.Y)
                                Lastpos = ContoursToCalculate.Contours(count).Elements(count2).Startpoint

                            Case Else
                                ' Only the first element of a contour starts with a rapid. Later
                                ' elements are taken to continue from the previous element's
                                ' endpoint, so a gap between them adds no rapid length.
                                If count2 = 0 Then 'Calculation of Leadin move 

                                    .Total_Leadin_Leadout_Count += 1
                                    .Total_RapidLength += CalcDist(Lastpos.X, Lastpos.Y, ContoursToCalculate.Contours(count).Elements(count2).Startpoint.X, ContoursToCalculate.Contours(count).Elements(count2).Startpoint.Y)
                                    Lastpos = ContoursToCalculate.Contours(count).Elements(count2).Startpoint

                                End If
                                ' Any element type not matched below adds zero length and zero
                                ' time, but it still moves Lastpos to its Endpoint.
                                length = 0

                                Select Case ContoursToCalculate.Contours(count).Elements(count2).Type
                                    Case ElementType.Arc '[Bogen]
                                        ' Abs makes arcs that run in either direction count with a
                                        ' positive length.
                                        length = Math.Abs(CalcArcLength(ContoursToCalculate.Contours(count).Elements(count2).Arcang, ContoursToCalculate.Contours(count).Elements(count2).Radius))

                                    Case ElementType.Bezier  '[Bezier]
                                        length = 0
                                        ' The curve is measured as a polyline from Lastpos through
                                        ' each of its Curvepoints, and Lastpos follows along until
                                        ' it is overwritten with Endpoint after the Select.
                                        For i = 0 To ContoursToCalculate.Contours(count).Elements(count2).Curvepoints.Count - 1
                                            length += CalcLineLength(Lastpos, ContoursToCalculate.Contours(count).Elements(count2).Curvepoints(i))
                                            Lastpos = ContoursToCalculate.Contours(count).Elements(count2).Curvepoints(i)

                                        Next

                                    ' Measured the same way as a Bezier, as a polyline through its
                                    ' Curvepoints.
                                    Case ElementType.Bezierspline   '[Bezierspline]
                                        length = 0
                                        For i = 0 To ContoursToCalculate.Contours(count).Elements(count2).Curvepoints.Count - 1
                                            length += CalcLineLength(Lastpos, ContoursToCalculate.Contours(count).Elements(count2).Curvepoints(i))
                                            Lastpos = ContoursToCalculate.Contours(count).Elements(count2).Curvepoints(i)

                                        Next

                                    Case ElementType.Circle '[Kreis]
                                        ' Passing 360 as the angle treats the circle as a full arc
                                        ' of the same radius.
                                        length = CalcArcLength(360, ContoursToCalculate.Contours(count).Elements(count2).Radius)

                                    ' Measured as a polyline through its Curvepoints, like the
                                    ' Bezier types.
                                    Case ElementType.Curve  '[CONT_Spline]
                                        length = 0
                                        For i = 0 To ContoursToCalculate.Contours(count).Elements(count2).Curvepoints.Count - 1
                                            length += CalcLineLength(Lastpos, ContoursToCalculate.Contours(count).Elements(count2).Curvepoints(i))
                                            Lastpos = ContoursToCalculate.Contours(count).Elements(count2).Curvepoints(i)

                                        Next

                                    Case ElementType.Line '[Strecke]
                                        length = CalcLineLength(ContoursToCalculate.Contours(count).Elements(count2).Startpoint, ContoursToCalculate.Contours(count).Elements(count2).Endpoint)

                                    ' Adds the horizontal edge at Startpoint.Y and the vertical
                                    ' edge at Endpoint.X, then doubles the sum for the perimeter.
                                    ' A 40 by 10 rectangle gives (40 + 10) * 2 = 100.
                                    Case ElementType.Rectangle '[Rechteck]
                                        length = CalcDist(ContoursToCalculate.Contours(count).Elements(count2).Startpoint.X, ContoursToCalculate.Contours(count).Elements(count2).Startpoint.Y, ContoursToCalculate.Contours(count).Elements(count2).Endpoint.X, ContoursToCalculate.Contours(count).Elements(count2).Startpoint.Y)
                                        length += CalcDist(ContoursToCalculate.Contours(count).Elements(count2).Endpoint.X, ContoursToCalculate.Contours(count).Elements(count2).Startpoint.Y, ContoursToCalculate.Contours(count).Elements(count2).Endpoint.X, ContoursToCalculate.Contours(count).Elements(count2).Endpoint.Y)
                                        length *= 2
                                End Select

                                .Total_ToolingLength += length

                                ' Any change of depth charges the whole element length at the Z
                                ' feedrate. For example, length 100 at Feedrate 50 gives 2.
                                If ContoursToCalculate.Contours(count).Elements(count2).Startdepth <> ContoursToCalculate.Contours(count).Elements(count2).Depth Then
                                    runtime = length / Z_Axis.Feedrate
                                Else
                                    ' For example, length 100 at Feedrate 1000 gives 0.1.
                                    runtime = length / XY_Axis.Feedrate
                                End If

                                .Total_ToolingTime += runtime

                                ' The next element, or the next contour's rapid, starts from here.
                                Lastpos = ContoursToCalculate.Contours(count).Elements(count2).Endpoint

                        End Select

                    Next

                Next

            End With

        Catch ex As Exception
            ' Only the rest of this collection is skipped. Calculate continues with the next
            ' collection.
            ErrorReporting()
        End Try

    End Sub
    'Calculate All Punched Contours
    Private Sub CalculatePunchContours(ByRef ContoursToCalculate As theContours)
        ' Counts every element as one hit, whatever its type, with a rapid to its start point.
        Try
            'Loop through all punched contours
            Dim count, count2 As Integer

            With CalculationResults
                'Count Contours
                .ContoursCount = .ContoursCount + ContoursToCalculate.ContoursCount

                'Calculate Contours
                For count = 0 To ContoursToCalculate.ContoursCount - 1

                    'Count Elements
                    .ElementsCount = .ElementsCount + ContoursToCalculate.Contours(count).ElementCount

                    'Calculate Elements
                    For count2 = 0 To ContoursToCalculate.Contours(count).ElementCount - 1
                        ' Unlike in CalculateContours, every element gets its own lead-in and
                        ' rapid, not just the first of each contour.
                        .Total_Leadin_Leadout_Count += 1
                        .Total_RapidLength += CalcDist(Lastpos.X, Lastpos.Y, ContoursToCalculate.Contours(count).Elements(count2).Startpoint.X, ContoursToCalculate.Contours(count).Elements(count2).Startpoint.Y)
                        ' Lastpos stays at the hit position, because a punch element adds no
                        ' tooling length.
                        Lastpos = ContoursToCalculate.Contours(count).Elements(count2).Startpoint

                    Next

                Next

            End With

        Catch ex As Exception
            ' The error ends this collection early, and Calculate then goes on to the next step.
            ErrorReporting()
        End Try

    End Sub


End Class
