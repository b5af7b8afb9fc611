' Builds a closed two-dimensional side outline of a rotating cutting tool from its length and
' diameter values and stores it as a contour. DrawToolshapeToFile copies a ToolInfoClass record
' into shared Single fields, resets AllContours and hands the new contour to DrawToolshape.
' DrawToolshape sets a colour blend, checks the dimensions for the chosen shape type and chains
' drawing helpers. The helpers trace only the lower half, from the tip at (0,0) along X to the
' shank end at (L1,0), with Y holding the negative radius, and they pass values through shared
' scratch points and fields. MirrorProvile then closes the outline across the axis, and
' RotateProfile turns it.
Partial Public Class AlphaToolShapes
    ''' <summary>
    ''' Input record for one tool: lengths L1, L2, L3 and LAT run along the tool axis from the tip,
    ''' D1, D2, D3 and DAT are diameters, R4 is a corner radius, F1 a chamfer size, A an angle in
    ''' degrees, and aType picks the Case in DrawToolshape. Only the numeric fields and aType are
    ''' read in this class.
    ''' </summary>
    Public Class ToolInfoClass
        Public Ident As String
        Public Name As String
        Public L1 As Double
        Public L2 As Double
        Public L3 As Double
        Public LAT As Double
        Public A As Double
        Public D1 As Double
        Public D2 As Double
        Public D3 As Double
        Public DAT As Double
        Public R4 As Double
        Public F1 As Double
        Public aType As Integer
        Public Systemid As String
        Public Filepath As String
        Public Filename As String
        Public csvValues As String
    End Class

    ''' <summary>
    ''' Scratch points shared by all drawing helpers. Several helpers set only some coordinates and
    ''' rely on values left by the previous helper, so the order of helper calls matters.
    ''' </summary>
    Dim Startpoint As PointF
    Dim Centerpoint As PointF
    Dim Endpoint As PointF
    Dim Origin As PointF

    Dim DoSpecial As Boolean


    ''' <summary>
    ''' Fill colours indexed by DrawToolshape: index 2 is the base colour at position 1.0, index 1
    ''' marks the neck and taper zones, and index 0 marks the cutting length.
    ''' </summary>
    Dim ToolColors() As Color = {Color.Goldenrod, Color.Silver, Color.DimGray}

    ''' <summary>
    ''' Working dimensions as Single, copied from ToolInfoClass. DrawToolshape overwrites some of
    ''' them for certain types (for example LAT = L3), and those changes remain in place until the
    ''' next DrawToolshapeToFile call copies fresh values.
    ''' </summary>
    Public L1 As Single
    Public L2 As Single
    Public L3 As Single
    Public LAT As Single
    Public D1 As Single
    Public D2 As Single
    Public D3 As Single
    Public DAT As Single

    ''' <summary>
    ''' Radii derived from D1, D2, D3 and DAT at the start of DrawToolshape and then overridden per
    ''' type; every helper draws with these radii, not with the diameters.
    ''' </summary>
    Dim R1 As Single
    Dim R2 As Single
    Dim R3 As Single
    Dim RAT As Single
    ''' <summary>
    ''' R4 is the corner or neck radius, F1 the tip chamfer size and A the included tip angle in
    ''' degrees used by Schneide_Fasenfräser.
    ''' </summary>
    Public R4 As Single
    Public F1 As Single
    Public A As Single = 0

    ''' <summary>
    ''' Angle used by RotateProfile; DrawToolshape sets it before any helper runs.
    ''' </summary>
    Dim myRotAngle As Integer

    ''' <summary>
    ''' Loads the record into the shared fields, starts a fresh single contour in AllContours and
    ''' draws into it. It returns False when DrawToolshape reports a failed dimension check or when
    ''' an exception is caught, and True otherwise.
    ''' </summary>
    Function DrawToolshapeToFile(ByVal Values As ToolInfoClass, ByVal RotAngle As Integer) As Boolean
        Dim actColor As Color
        Try
            ShowPBOrigin = False
            ' The Double values are narrowed to Single here, so all later geometry runs in single
            ' precision.
            L1 = Values.L1
            L2 = Values.L2
            L3 = Values.L3
            LAT = Values.LAT
            D1 = Values.D1
            D2 = Values.D2
            D3 = Values.D3
            DAT = Values.DAT
            R4 = Values.R4
            F1 = Values.F1
            A = Values.A
            myRotAngle = RotAngle

            ' Clearing first guarantees that LastContour is the one contour added next, so each
            ' call holds exactly one tool outline.
            AllContours.Clear()
            AllContours.addContour(Color.Black, actColor)
            ' DrawToolshape takes the contour ByRef and appends every line and arc directly to it.
            If DrawToolshape(Values.aType, RotAngle, AllContours.LastContour) Then
            Else
                LogOutput("Create Toolshape not successfull. Please check Values")
                Return False
            End If

            Return True
        Catch ex As Exception
            ErrorReporting()
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Draws the outline for one shape type. Each Case first forces the dimensions it ignores (for
    ''' example R2 = R1), checks the relations its geometry needs, and on failure logs the values
    ''' and leaves via Exit Function, which returns the Boolean default False. A Type value not
    ''' matched by any Case draws no elements and still returns True.
    ''' </summary>
    Function DrawToolshape(ByVal Type As Integer, ByVal Angle As Integer, ByRef actContour As aContour) As Boolean
        ' Any runtime error jumps to Exit_Err, which reports it and resumes at the statement after
        ' the one that failed.
        On Error GoTo Exit_Err
        ShowPBOrigin = False

        ' Radii are taken from the current diameter fields before any Case override; Cases that
        ' later change D2 or DAT also set the matching radius themselves.
        R1 = D1 / 2
        R2 = D2 / 2
        R3 = D3 / 2
        RAT = DAT / 2

        ' Gradient stops are placed at positions given as fractions of L1. For example, L1 = 50
        ' and L2 = 20 put the cutting-length colour at 0.4. These fractions use the lengths as
        ' they are before the Case overrides below.
        Dim color_steps As New List(Of MultiColorSteps)
        color_steps.Add(New MultiColorSteps(ToolColors(2), 1.0#))
        ' A stop is added only for lengths greater than zero, so tools without a neck or taper get
        ' fewer colour bands.
        If LAT > 0 Then
            color_steps.Add(New MultiColorSteps(ToolColors(1), LAT / L1))
        End If

        If L3 > 0 Then
            color_steps.Add(New MultiColorSteps(ToolColors(1), L3 / L1))
        End If
        If L2 > 0 Then
            color_steps.Add(New MultiColorSteps(ToolColors(0), L2 / L1))
        End If
        ' The blend direction follows the rotation angle, normalised to 0–360 by GetAng360, so the
        ' bands stay aligned with the tool after RotateProfile.
        actContour.CreateFillColorBlend(color_steps, GraphCalc.GetAng360(Angle))

        myRotAngle = Angle

        ' Every drawing Case ends with MirrorProvile and then RotateProfile. Both depend on the
        ' lower half being complete and ending at (L1,0).
        Select Case Type
            Case 1
                'Schneidenform 1 = Kugelfräser
                R2 = R1
                R3 = R1
                RAT = R1
                ' The quarter arc of the ball reaches X = R1. For example, R1 = 5 with L1 = 4
                ' would put the tip arc past the shank end.
                If (R1 > L1) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : R1 > L1  --> " & _
                              "R1: " & R1.ToString & _
                              " / L1: " & L1.ToString)
                    Exit Function
                End If
                Schneide_Kugel(actContour)
                Schaft_Scharfkantig(actContour)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 2
                'Schneidenform 2 = Abgesetzter Schaftfräser
                LAT = L3
                RAT = R3
                ' Requires the ordering L2 ≤ L3 ≤ L1 and room for the shank transition after the
                ' cutting length.
                If ((L2 + R2 > L1) Or (L3 > L1) Or (L2 > L3)) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : (L2 + R2) > L1 Or L3 > L1 Or L2 < L3   --> " & _
                              "R1: " & D1.ToString & " / R2: " & R2.ToString & " / R3: " & R3.ToString & _
                              " / L1: " & L1.ToString & " / L2: " & L2.ToString & " / L3: " & L3.ToString)
                    Exit Function
                End If
                Schneide_Kugel(actContour)
                Schneide_Laenge(actContour)
                Abgesetzte_Laenge(actContour)
                Halsuebergang_R4_15(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 3
                'Schneidenform 3 = Abgesetzter und konischer Schaftfräser
                If ((R2 + L2 > L1) Or (L3 > L1) Or (L2 > L3) Or (L3 > LAT)) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : (L2 + R2) > L1 Or L3 > L1 Or L2 > L3 Or L3 > LAT    --> " & _
                              "R1: " & D1.ToString & " / R2: " & R2.ToString & " / R3: " & R3.ToString & " R-AT: " & RAT.ToString & _
                              " / L1: " & L1.ToString & " / L2: " & L2.ToString & " / L3: " & L3.ToString & " L-AT: " & LAT.ToString)
                    Exit Function
                End If
                Schneide_Kugel(actContour)
                Schneide_Laenge(actContour)
                Abgesetzte_Laenge(actContour)
                Absatz_Konik(actContour)
                Halsuebergang_R4_15(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 4
                'Schneidenform 4 = Radiusfräser
                R2 = R1
                R3 = R1
                RAT = R1
                If (R1 > L1) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : R1 > L1  --> " & _
                              "R1: " & R1.ToString & _
                              " / L1: " & L1.ToString)
                    Exit Function
                End If
                Schneide_Kugel(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 5
                'Schneidenform 5 = Abgesetzter Radiusfräser
                LAT = L3
                RAT = R3
                If ((L2 + R2 > L1) Or (L3 > L1) Or (L2 > L3)) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : (L2 + R2) > L1 Or L3 > L1 Or L2 < L3   --> " & _
                              "R1: " & D1.ToString & " / R2: " & R2.ToString & " / R3: " & R3.ToString & _
                              " / L1: " & L1.ToString & " / L2: " & L2.ToString & " / L3: " & L3.ToString)
                    Exit Function
                End If
                Schneide_Kugel(actContour)
                Schneide_Laenge(actContour)
                Abgesetzte_Laenge(actContour)
                Halsuebergang_45(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 8
                'Schneidenform 8 = Fasemesser
                LAT = L3
                DAT = D3
                RAT = R3
                ' Needs L2 ≤ L3 < L1; the chamfered tip and the cutting length must end before the
                ' shank length.
                If ((L3 < L2) Or (L1 <= L3)) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : (L2 + R2) > L1 Or L3 > L1 Or L2 < L3   --> " & _
                              "R1: " & D1.ToString & " / R2: " & R2.ToString & " / R3: " & R3.ToString & _
                              " / L1: " & L1.ToString & " / L2: " & L2.ToString & " / L3: " & L3.ToString)
                    Exit Function
                End If
                Schneide_Fase(actContour)
                Schneide_Laenge(actContour)
                Abgesetzte_Laenge(actContour)
                Halsuebergang_R4_15(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 10
                'Schneidenform 10 = Fasenfräser
                R2 = R1
                R3 = R1
                RAT = R1
                ' Schneide_Fase ends its 45° chamfer at X = F1, and Schaft_Fase starts at L1 -
                ' 0.2. For example, L1 = 10 allows F1 below 9.8.
                If (F1 >= L1 - 0.2) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : F1 >= (L1 - 0.2)   --> " & _
                          "F1: " & F1.ToString & _
                          " / L1: " & L1.ToString)
                    Exit Function
                End If
                Schneide_Fase(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 11
                'Schneidenform 11 = Fräser mit nur einer Fase
                R2 = R1
                R3 = R1
                RAT = R1
                ' Schneide_Scharfkantig also adds the cutting length to L2 through
                ' Schneide_Laenge.
                Schneide_Scharfkantig(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 12
                'Schneidenform 12 = Abgesetzter Fasenfräser
                LAT = L3
                DAT = D3
                RAT = R3
                ' The tip chamfer must fit inside the cutting length (F1 ≤ L2) as well as the
                ' usual L2 ≤ L3 < L1 ordering.
                If ((L3 < L2) Or (L1 <= L3) Or (F1 > L2)) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : (L2 + R2) > L1 Or L3 > L1 Or L2 < L3   --> " & _
                              "R1: " & D1.ToString & " / R2: " & R2.ToString & " / R3: " & R3.ToString & _
                              " / F1: " & F1.ToString & _
                              " / L1: " & L1.ToString & " / L2: " & L2.ToString & " / L3: " & L3.ToString)
                    Exit Function
                End If
                Schneide_Fase(actContour)
                Schneide_Laenge(actContour)
                Abgesetzte_Laenge(actContour)
                Halsuebergang_45(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 13
                'Schneidenform 13 = Abgesetzter Fräser mit Eckenradius
                LAT = L3
                DAT = D3
                RAT = R3
                ' R4 ≤ L2 keeps the corner radius within the cutting length.
                If ((L3 < L2) Or (L1 <= L3) Or (F1 > L2) Or (R4 > L2)) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : (L3 < L2) Or (L1 <= L3) Or (F1 > L2) Or (R4 > L2)   --> " & _
                                   "D1: " & D1.ToString & " / D2: " & D2.ToString & " / D3: " & D3.ToString & _
                                   " / R4: " & R4.ToString & _
                                   " / L1: " & L1.ToString & " / L2: " & L2.ToString & " / L3: " & L3.ToString)
                    Exit Function
                End If
                Schneide_Scharfkantig(actContour)
                Schneide_Laenge(actContour)
                Abgesetzte_Laenge(actContour)
                Halsuebergang_45(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 14
                'Schneidenform 14 = Torusfräser
                R2 = R1
                D2 = D1
                L2 = 0
                ' If R4 ≤ 0, Schneide_Torus falls back to a square tip.
                Schneide_Torus(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 15
                'Schneidenform 15 = Abgesetzter Torusfräser
                LAT = L3
                DAT = D3
                RAT = R3
                ' Corner radius and neck ordering must fit: R4 ≤ L2 ≤ L3 < L1.
                If ((L3 < L2) Or (L1 <= L3) Or (R4 > L2)) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : (L3 < L2) Or (L1 <= L3) Or (R4 > L2)   --> " & _
                                   "D1: " & D1.ToString & " / D2: " & D2.ToString & " / D3: " & D3.ToString & _
                                   " / R4: " & R4.ToString & _
                                   " / L1: " & L1.ToString & " / L2: " & L2.ToString & " / L3: " & L3.ToString)
                    Exit Function
                End If
                Schneide_Torus(actContour)
                Schneide_Laenge(actContour)
                Abgesetzte_Laenge(actContour)
                Halsuebergang_R4_15(actContour)
                Schaft_Scharfkantig(actContour)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 16
                'Schneidenform 16 = Abgesetzter konischer Torusfräser
                If ((L3 < L2) Or (L1 <= LAT) Or (LAT < L3) Or (R4 > L2)) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : (L3 < L2) Or (L1 <= LAT) Or (LAT < L3) Or (R4 > L2)   --> " & _
                                   "D1: " & D1.ToString & " / D2: " & D2.ToString & " / D3: " & D3.ToString & _
                                   " / D-AT: " & DAT.ToString & _
                                   " / R4: " & R4.ToString & _
                                   " / L1: " & L1.ToString & " / L2: " & L2.ToString & " / L3: " & L3.ToString & _
                                   " / L-AT: " & LAT.ToString)
                    Exit Function
                End If
                Schneide_Torus(actContour)
                Schneide_Laenge(actContour)
                Abgesetzte_Laenge(actContour)
                Absatz_Konik(actContour)
                Halsuebergang_R4_15(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 17
                'Schneidenform 17 = Radiusfräser mit konischem Schaft
                R2 = R1
                R3 = R1
                RAT = R1
                ' L1 < R4 would place the end of the corner arc (X = R4) beyond the shank end.
                If (L1 < R4) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : (L1 < R4)  --> " & _
                                   "D1: " & D1.ToString & " / R4: " & R4.ToString & _
                                   " / L1: " & L1.ToString)
                    Exit Function
                End If
                Schneide_Torus(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 18
                'Schneidenform 18 = Abgesetzter Radiusfräser mit konischem Schaft
                LAT = L3
                DAT = D3
                RAT = R3
                If ((L3 < L2) Or (L1 <= L3) Or (R4 > L2)) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : (L3 < L2) Or (L1 <= L3) Or (R4 > L2)   --> " & _
                                   "D1: " & D1.ToString & " / D2: " & D2.ToString & " / D3: " & D3.ToString & _
                                   " / R4: " & R4.ToString & _
                                   " / L1: " & L1.ToString & " / L2: " & L2.ToString & " / L3: " & L3.ToString)
                    Exit Function
                End If
                Schneide_Torus(actContour)
                Schneide_Laenge(actContour)
                Abgesetzte_Laenge(actContour)
                Halsuebergang_45(actContour)
                Schaft_Scharfkantig(actContour)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 19
                'Schneidenform 19 = Abgesetzter konischer Radiusfräser
                If ((L3 < L2) Or (L1 <= LAT) Or (LAT < L3) Or (R4 > L2)) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : (L3 < L2) Or (L1 <= LAT) Or (LAT < L3) Or (R4 > L2)   --> " & _
                                   "D1: " & D1.ToString & " / D2: " & D2.ToString & " / D3: " & D3.ToString & _
                                   " / D-AT: " & DAT.ToString & _
                                   " / R4: " & R4.ToString & _
                                   " / L1: " & L1.ToString & " / L2: " & L2.ToString & " / L3: " & L3.ToString & _
                                   " / L-AT: " & LAT.ToString)
                    Exit Function
                End If
                Schneide_Torus(actContour)
                Schneide_Laenge(actContour)
                Abgesetzte_Laenge(actContour)
                Absatz_Konik(actContour)
                Halsuebergang_45(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)

            Case 20
                'Schneidenform 20 = Senker
                R2 = R1
                D2 = D1
                R3 = R1
                RAT = R1
                Schneide_Fasenfräser(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 21
                'Schneidenform 21 = Abgesetzter Senker
                LAT = L3
                RAT = R3
                ' A is forced to 90°, so the cone's axial length equals R1. Abgesetzte_Laenge_45
                ' continues that 45° slope down to the neck.
                A = 90.0#
                ' D1 / 2 > L2 would put the end of the 45° cone (X = R1) beyond the cutting
                ' length.
                If ((L3 < L2) Or (L1 <= L3) Or ((D1 / 2) > L2)) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : (L3 < L2) Or (L1 <= L3) Or ((D1 / 2) > L2)   --> " & _
                                   "D1: " & D1.ToString & " / L1: " & L1.ToString & " / L2: " & L2.ToString & " / L3: " & L3.ToString)
                    Exit Function
                End If
                Schneide_Fasenfräser(actContour)
                Schneide_Laenge(actContour)
                Abgesetzte_Laenge_45(actContour)
                Halsuebergang_45(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 22
                'Schneidenform 22 = Abgesetzter Fasenfräser mit Eckenradius
                R2 = R1
                R3 = R1
                Schneide_Scharfkantig(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)
            Case 23
                'Schneidenform 23 = HSK-Bohrfutter
                L2 = L3
                LAT = L3
                D3 = D1
                R3 = R1
                DAT = R1
                RAT = R1
                ' The nose length L3 must end before the overall length L1.
                If ((L1 <= L3)) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : (L1 <= L3)   --> " & _
                              "D1: " & D1.ToString & " / L1: " & L1.ToString & " / L3: " & L3.ToString)
                    Exit Function
                End If
                Schneide_Scharfkantig(actContour)
                Abgesetzte_Laenge(actContour)
                ' A large diameter step gets the larger 6.5 radius. For example, D1 = 10 and D2 =
                ' 20 give 10 > 8, so Halsuebergang_R65_225 is used.
                If ((D2 - D1 > 8)) Then Halsuebergang_R65_225(actContour) Else Halsuebergang_R4_225(actContour)
                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)

            Case 24
                'Schneidenform 24 = Planfräser
                L3 = 0
                L2 = 0
                DoSpecial = False
                ' When the taper diameter comes within 0.4 of the shank diameter, it is snapped to
                ' the shank. For example, D2 = 20 and DAT = 19.8 > 19.6 set DAT = 20 and skip the
                ' neck transition.
                If (DAT > CSng(D2 - 0.4)) Then
                    DAT = D2
                    RAT = R2
                    DoSpecial = True
                End If

                If ((L1 <= LAT)) Then
                    LogOutput("Fehlerhafte Konturinformationen Form Typ " & Type.ToString & " : (L1 <= LAT)   --> " & _
                              "D1: " & D1.ToString & " / L1: " & L1.ToString & " / L-AT: " & LAT.ToString)
                    Exit Function
                End If
                Schneide_Scharfkantig(actContour)
                Absatz_Konik(actContour)
                ' In the special case the taper already ends at radius R2, so only the shank
                ' chamfer follows.
                If (DoSpecial = True) Then
                Else
                    If ((D2 - DAT > 8)) Then Halsuebergang_R65_225(actContour) Else Halsuebergang_R4_225(actContour)
                End If

                Schaft_Fase(actContour, 0.2)
                MirrorProvile(actContour)
                RotateProfile(actContour)
        End Select

        ' Also reached when the error handler resumes after a failing statement, so an error
        ' inside a Case does not by itself make the result False.
        Return True
Exit_Err:
        ErrorReporting()
        ' Execution continues with the statement after the one that failed, and the remaining
        ' helpers still run.
        Resume Next
    End Function

    ''' <summary>
    ''' Ball tip: a quarter arc around (R1,0) from the tip point (0,0) to (R1,-R1), where the full
    ''' radius is reached.
    ''' </summary>
    Private Sub Schneide_Kugel(ByRef actContour As aContour)
        Startpoint.X = 0
        Startpoint.Y = 0

        Endpoint.X = R1
        Endpoint.Y = -R1

        Centerpoint.X = R1
        Centerpoint.Y = 0

        ' AddArc3PtNC receives the start point, end point and centre, plus the arc radius R1.
        actContour.AddArc3PtNC(Startpoint, Endpoint, Centerpoint, R1, True, 0, 0, 0, True)
    End Sub

    ''' <summary>
    ''' Corner-radius tip: a flat face from the axis down to R4 - R1, then a quarter arc of radius
    ''' R4 ending at (R4,-R1). For example, R1 = 5 and R4 = 1 give a face to Y = -4 and an arc to
    ''' (1,-5).
    ''' </summary>
    Private Sub Schneide_Torus(ByRef actContour As aContour)
        If (R4 <= 0) Then
            Schneide_Scharfkantig(actContour)
        Else
            Startpoint.X = 0
            Startpoint.Y = 0
            Endpoint.X = 0
            ' Y = R4 - R1 is negative whenever R4 < R1, so the face runs down from the axis.
            Endpoint.Y = R4 - R1
            actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

            Startpoint.Y = Endpoint.Y
            Endpoint.X = R4
            Endpoint.Y = -R1
            Centerpoint.X = R4
            Centerpoint.Y = Startpoint.Y
            ' Startpoint.Y was set from the line's end just above, so the arc starts exactly where
            ' the face ends.
            actContour.AddArc3PtNC(Startpoint, Endpoint, Centerpoint, R4, True, 0, 0, 0, True)
        End If

        ' Continues along the cutting diameter to L2 when L2 lies beyond the end of the arc.
        Schneide_Laenge(actContour)
    End Sub

    ''' <summary>
    ''' Square tip: a flat face from the axis to radius R1, then the cutting length.
    ''' </summary>
    Private Sub Schneide_Scharfkantig(ByRef actContour As aContour)
        Startpoint.X = 0
        Startpoint.Y = 0
        Endpoint.X = 0
        Endpoint.Y = -R1
        actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

        Schneide_Laenge(actContour)
    End Sub


    ''' <summary>
    ''' Chamfered tip: the face ends F1 short of the outer radius, and a 45° line then reaches
    ''' (F1,-R1), because both legs of the chamfer equal F1.
    ''' </summary>
    Private Sub Schneide_Fase(ByRef actContour As aContour)
        ' A zero or negative chamfer size means a square tip.
        If (F1 <= 0) Then
            Schneide_Scharfkantig(actContour)
        Else
            Startpoint.X = 0
            Startpoint.Y = 0
            Endpoint.X = 0
            Endpoint.Y = F1 - R1
            actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)

            Startpoint.Y = Endpoint.Y
            Endpoint.X = F1
            Endpoint.Y = -R1
            actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)
        End If

        Schneide_Laenge(actContour)
    End Sub

    ''' <summary>
    ''' Pointed cone with included angle A: the tip line runs to radius R1 at axial distance
    ''' R1·cot(A/2). For example, A = 90 gives X = R1, and A = 120 gives about 0.577·R1.
    ''' </summary>
    Private Sub Schneide_Fasenfräser(ByRef actContour As aContour)
        ' At 180° or more the cone becomes flat, so a square face is drawn instead.
        If (A >= 180) Then
            Schneide_Scharfkantig(actContour)
        Else
            Startpoint.X = 0
            Startpoint.Y = 0
            Endpoint.Y = -R1
            ' cos/sin of the half angle is its cotangent; DegToRad converts degrees because Math
            ' expects radians.
            Endpoint.X = (Math.Cos(DegToRad(A / 2)) / Math.Sin(DegToRad(A / 2))) * R1
            actContour.addLine(Startpoint, Endpoint, True, 0, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Extends the outline along the cutting radius R1 to X = L2. Nothing is added when L2 is zero
    ''' or the tip geometry already reaches or passes L2, which keeps the outline from moving
    ''' backwards.
    ''' </summary>
    Private Sub Schneide_Laenge(ByRef actContour As aContour)
        If (L2 > 0 And (L2 > actContour.LastElement.Endpoint.X)) Then actContour.addLine(actContour.LastElement.Endpoint, _
                                                                                         New PointF(L2, -R1), False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Vertical step from the cutting radius to the neck radius R3 at X = L2, then the neck runs at
    ''' R3 to X = L3.
    ''' </summary>
    Private Sub Abgesetzte_Laenge(ByRef actContour As aContour)
        actContour.addLine(actContour.LastElement.Endpoint, New PointF(L2, -R3), False, 0, 0, 0)
        actContour.addLine(actContour.LastElement.Endpoint, New PointF(L3, -R3), False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Like Abgesetzte_Laenge, but the step from R1 to R3 is a 45° slope: the axial offset equals
    ''' the radial drop R1 - R3.
    ''' </summary>
    Private Sub Abgesetzte_Laenge_45(ByRef actContour As aContour)
        actContour.addLine(actContour.LastElement.Endpoint, New PointF(L2 + (R1 - R3), -R3), False, 0, 0, 0)
        actContour.addLine(actContour.LastElement.Endpoint, New PointF(L3, -R3), False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Taper line from the current point to (LAT,-RAT); skipped when LAT does not extend past the
    ''' neck end L3.
    ''' </summary>
    Private Sub Absatz_Konik(ByRef actContour As aContour)
        If (LAT <= L3) Then Exit Sub
        Endpoint.X = LAT
        Endpoint.Y = -RAT
        actContour.addLine(actContour.LastElement.Endpoint, Endpoint, True, 0, 0, 0)
    End Sub


    ''' <summary>
    ''' 45° line from the current point out to the shank radius R2, ending at X = LAT plus the
    ''' radial difference. For example, R2 = 5 and RAT = 3 give a point at (LAT + 2, -5).
    ''' </summary>
    Private Sub Halsuebergang_45(ByRef actContour As aContour)
        Dim RDiff As Single

        RDiff = R2 - RAT
        If (RDiff <= 0) Then
            ' A negative difference is mirrored to a positive axial offset, so the line always
            ' ends beyond LAT.
            actContour.addLine(actContour.LastElement.Endpoint, New PointF(LAT - RDiff, -R2), False, 0, 0, 0)
        Else
            actContour.addLine(actContour.LastElement.Endpoint, New PointF(LAT + RDiff, -R2), False, 0, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Square step: a vertical line from the current point straight out to the shank radius.
    ''' </summary>
    Private Sub Halsuebergang_90(ByRef actContour As aContour)
        actContour.addLine(actContour.LastElement.Endpoint, New PointF(actContour.LastElement.Endpoint.X, -R2), False, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Neck-to-shank transition: an arc of radius 4 covers up to 1 unit of the radial difference R2
    ''' - RAT, and a 15° flank covers the rest.
    ''' </summary>
    Private Sub Halsuebergang_R4_15(ByRef actContour As aContour)
        Dim d1 As Double
        Dim radius As Double
        Dim R_vorhanden As Double
        Dim R_verbleibend As Double
        Dim R_Breite As Double

        radius = 4
        R_vorhanden = 1

        ' Smaller differences are covered entirely by the arc; zero or negative ones leave the
        ' outline unchanged.
        If (R2 - RAT) < 1 Then R_vorhanden = R2 - RAT
        If (R_vorhanden <= 0) Then Exit Sub

        ' Axial length of an arc of radius 4 rising by R_vorhanden: sqrt(r² − (r − h)²). For
        ' example, h = 1 gives sqrt(16 − 9) ≈ 2.65.
        d1 = (Math.Sin(Math.Acos((radius - R_vorhanden) / radius))) * radius

        Startpoint.X = actContour.LastElement.Endpoint.X
        Startpoint.Y = actContour.LastElement.Endpoint.Y

        ' The centre lies radius units further out in -Y from the start point, so the arc bends
        ' toward the shank radius.
        Centerpoint.X = Startpoint.X
        Centerpoint.Y = Startpoint.Y - radius

        Endpoint.X = Startpoint.X + d1
        Endpoint.Y = Startpoint.Y - R_vorhanden
        actContour.AddArc3PtNC(Startpoint, Endpoint, Centerpoint, -radius, True, 0, 0, 0, True)

        'die verbleibende strecke berechnen:
        If (R2 + Endpoint.Y > 0.01) Then
            'jetzt restradius ermitteln
            R_verbleibend = R2 + Endpoint.Y
            '15°-BreitenAnteil ermitteln
            R_Breite = R_verbleibend / Math.Sin(DegToRad(15)) * Math.Cos(DegToRad(15))

            ' A flank longer than the remaining shank L1 - LAT is replaced by a vertical step. The
            ' flank length itself is the remaining height times cot 15° (about 3.73). For example,
            ' 1 unit of remaining height gives about 3.73.
            If (R_Breite > (L1 - LAT)) Then
                R_Breite = 0
            End If
        Else
            ' A remainder of 0.01 or less is closed by a vertical line to -R2.
            R_Breite = 0
        End If

        ' Ends exactly on the shank radius, whatever the arc covered, so Schaft_Fase starts from
        ' -R2.
        Endpoint.X = actContour.LastElement.Endpoint.X + R_Breite
        Endpoint.Y = -R2
        actContour.addLine(actContour.LastElement.Endpoint, Endpoint, True, 0, 0, 0)

    End Sub

    ''' <summary>
    ''' Like Halsuebergang_R4_15, but the arc takes all of the radial difference except 0.2, and
    ''' that last 0.2 is a 22.5° flank of about 0.48 axial length (0.2 × cot 22.5° ≈ 0.2 × 2.414).
    ''' </summary>
    Private Sub Halsuebergang_R4_225(ByRef actContour As aContour)
        Dim d1 As Double
        Dim radius As Double
        Dim R_vorhanden As Double
        Dim R_verbleibend As Double
        Dim R_Breite As Double


        R_vorhanden = 1
        R_verbleibend = 0.2
        radius = 4
        ' At a difference of 0.2 or less, no arc is drawn and the whole difference goes into the
        ' flank.
        If ((R2 - RAT) <= 0.2) Then
            R_vorhanden = 0
            R_verbleibend = R2 - RAT
        Else
            R_vorhanden = R2 - RAT - 0.2
        End If

        If (R_vorhanden > 0) Then
            ' For example, R2 = 4 and RAT = 2 give R_vorhanden = 1.8 and d1 = sqrt(16 − 2.2²) ≈
            ' 3.34.
            d1 = (Math.Sin(Math.Acos((radius - R_vorhanden) / radius))) * radius

            Startpoint.X = actContour.LastElement.Endpoint.X
            Startpoint.Y = actContour.LastElement.Endpoint.Y
            Centerpoint.X = Startpoint.X
            Centerpoint.Y = Startpoint.Y - radius
            Endpoint.X = Startpoint.X + d1
            Endpoint.Y = Startpoint.Y - R_vorhanden
            actContour.AddArc3PtNC(Startpoint, Endpoint, Centerpoint, -radius, True, 0, 0, 0, True)
        End If

        ' A remainder of zero or less skips the flank and closes with a vertical line to the shank
        ' radius.
        If (R_verbleibend > 0) Then
            'die verbleibende strecke berechnen:
            R_Breite = R_verbleibend / Math.Sin(DegToRad(22.5)) * Math.Cos(DegToRad(22.5))
            ' The flank is dropped when it would run past the remaining shank length L1 - LAT.
            If (R_Breite > (L1 - LAT)) Then
                R_Breite = 0
            End If

            Endpoint.X = actContour.LastElement.Endpoint.X + R_Breite
            Endpoint.Y = -R2
            actContour.addLine(actContour.LastElement.Endpoint, Endpoint, True, 0, 0, 0)
        Else
            Endpoint.X = actContour.LastElement.Endpoint.X
            Endpoint.Y = -R2
            actContour.addLine(actContour.LastElement.Endpoint, Endpoint, True, 0, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Same construction as Halsuebergang_R4_225 with a radius of 6.5, used for diameter steps
    ''' above 8. For example, R_vorhanden = 1.8 gives d1 = sqrt(42.25 − 4.7²) ≈ 4.49.
    ''' </summary>
    Private Sub Halsuebergang_R65_225(ByRef actContour As aContour)
        Dim d1 As Double
        Dim radius As Double
        Dim R_vorhanden As Double
        Dim R_verbleibend As Double
        Dim R_Breite As Double


        R_vorhanden = 1
        R_verbleibend = 0.2
        ' The larger radius makes a longer, flatter arc for the same radial rise.
        radius = 6.5
        If ((R2 - RAT) <= 0.2) Then
            R_vorhanden = 0
            R_verbleibend = R2 - RAT
        Else
            R_vorhanden = R2 - RAT - 0.2
        End If

        If (R_vorhanden > 0) Then
            d1 = (Math.Sin(Math.Acos((radius - R_vorhanden) / radius))) * radius

            Startpoint.X = actContour.LastElement.Endpoint.X
            Startpoint.Y = actContour.LastElement.Endpoint.Y

            Centerpoint.X = Startpoint.X
            Centerpoint.Y = Startpoint.Y - radius

            Endpoint.X = Startpoint.X + d1
            Endpoint.Y = Startpoint.Y - R_vorhanden
            actContour.AddArc3PtNC(Startpoint, Endpoint, Centerpoint, -radius, True, 0, 0, 0, True)
        End If

        ' The last 0.2 of the radial difference again forms a 22.5° flank of about 0.48 axial
        ' length.
        If (R_verbleibend > 0) Then
            'die verbleibende strecke berechnen:
            R_Breite = R_verbleibend / Math.Sin(DegToRad(22.5)) * Math.Cos(DegToRad(22.5))
            If (R_Breite > (L1 - LAT)) Then
                R_Breite = 0
            End If

            Endpoint.X = actContour.LastElement.Endpoint.X + R_Breite
            Endpoint.Y = -R2
            actContour.addLine(actContour.LastElement.Endpoint, Endpoint, True, 0, 0, 0)
        Else
            Endpoint.X = actContour.LastElement.Endpoint.X
            Endpoint.Y = R2
            actContour.addLine(actContour.LastElement.Endpoint, Endpoint, True, 0, 0, 0)
        End If
    End Sub

    ''' <summary>
    ''' Square shank end: a line out to (L1,-R2) followed by the end face up to the axis at (L1,0).
    ''' </summary>
    Private Sub Schaft_Scharfkantig(ByRef actContour As aContour)
        Startpoint.X = L1
        Startpoint.Y = -R2
        Endpoint.X = L1
        Endpoint.Y = 0
        actContour.addLine(actContour.LastElement.Endpoint, Startpoint, True, 0, 0, 0)
        actContour.addLine(actContour.LastElement.Endpoint, Endpoint, True, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Shank end with a 45° chamfer of size Fase: the line runs to L1 - Fase at radius R2, cuts the
    ''' corner to (L1,-R2 + Fase), then closes on the axis at (L1,0), the point MirrorProvile starts
    ''' from.
    ''' </summary>
    Private Sub Schaft_Fase(ByRef actContour As aContour, ByVal Fase As Single)
        Startpoint = actContour.LastElement.Endpoint

        Endpoint.X = L1 - Fase
        Endpoint.Y = -R2
        actContour.addLine(actContour.LastElement.Endpoint, Endpoint, True, 0, 0, 0)
        Endpoint.X = L1
        Endpoint.Y = -R2 + Fase
        actContour.addLine(actContour.LastElement.Endpoint, Endpoint, True, 0, 0, 0)
        Endpoint.X = L1
        Endpoint.Y = 0
        actContour.addLine(actContour.LastElement.Endpoint, Endpoint, True, 0, 0, 0)
    End Sub

    ''' <summary>
    ''' Closes the outline by walking the lower-half elements from last to first and appending each
    ''' one mirrored across the X axis, so the new path runs from (L1,0) back over the upper half to
    ''' the tip.
    ''' </summary>
    Private Sub MirrorProvile(ByRef actContour As aContour)
        Dim ix As Integer

        ' The loop bounds are evaluated once, so elements added inside the loop are not visited
        ' again.
        For ix = actContour.Elements.Count - 1 To 0 Step -1
            If Not actContour.Elements(ix) Is Nothing Then
                If actContour.Elements(ix).Type = ElementType.Line Then
                    ' Each mirrored line goes from the current end to the mirrored start of the
                    ' original element; in reverse order, that start is the next point on the
                    ' upper half.
                    actContour.addLine(actContour.LastElement.Endpoint, New PointF(actContour.Elements(ix).Startpoint.X, _
                                                                                   -actContour.Elements(ix).Startpoint.Y), True, 0, _
                                                                                   0, 0)
                ElseIf actContour.Elements(ix).Type = ElementType.Arc Then
                    ' Arcs are mirrored the same way, with the centre mirrored too and the
                    ' original radius kept.
                    actContour.AddArc3PtNC(actContour.LastElement.Endpoint, _
                                           New PointF(actContour.Elements(ix).Startpoint.X, _
                                                    -actContour.Elements(ix).Startpoint.Y), _
                                           New PointF(actContour.Elements(ix).Centerpoint.X, _
                                                    -actContour.Elements(ix).Centerpoint.Y), _
                                           actContour.Elements(ix).Radius, True, 0, 0, 0, True)
                End If
            End If
        Next


    End Sub

    ''' <summary>
    ''' Turns the whole profile by myRotAngle about 0,0.
    ''' </summary>
    Private Sub RotateProfile(ByRef actContour As aContour)
        ' myRotAngle is the Angle last passed to DrawToolshape, so rotation uses the same angle as
        ' the colour blend.
        GraphCalc.RotateContour(actContour, myRotAngle)
    End Sub

End Class
