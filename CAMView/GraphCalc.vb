Module GraphCalc
    '+-------------------------------------------------------------------------+
    '|                              calc_intersections                         |
    '+-------------------------------------------------------------------------+
    Public Sub calc_intersections(ByRef elt1 As aElement, ByRef elt2 As aElement, ByRef nbi As Integer, ByRef gap1() As Boolean, ByRef gap2() As Boolean, ByRef xi As Double, ByRef yi As Double, ByRef xii As Double, ByRef yii As Double)
        '-----------------------parametres d'entree et de sortie------------------------------
        ' elt1 - element courant
        ' elt2 - element pour lequel on cherche l'intersection avec elt1
        ' parametres de sortie
        ' nbi  - nombre de points d'intersection (0, 1 ou 2)
        ' xi, yi, xii, yii - coordonnees des points d'intersection
        ' gap1() - table des booleens indiquant si l'intersection est vraie ou fausse
        '          pour le premier element
        ' gap2() - table des booleens indiquant si l'intersection est vraie ou fausse
        '          pour le deuxieme element
        Try
            '------------------------------------Initialisations-----------------------------------
            nbi = 0  'valeurs par defaut du nombre d'intersections
            ' Layout of the flags: gap1(k) and gap2(k) tell whether the first and second
            ' intersection lie within element k (1 or 2). The arrays need an upper bound of at
            ' least 2; index 0 is not used.
            gap1(1) = False
            gap2(1) = False
            gap1(2) = False
            gap2(2) = False
            xi = 0
            yi = 0
            xii = 0
            yii = 0

            '---------------Calcul des parametres intrinseques des elements-----------
            'donnees pour le premier element
            Dim x1 As Double = elt1.Startpoint.X
            Dim y1 As Double = elt1.Startpoint.Y
            Dim dx1, dy1, lg1, xc1, yc1, r1 As Double
            Dim x2p As Double = elt1.Endpoint.X
            Dim y2p As Double = elt1.Endpoint.Y
            Dim gi, gtg, gtg1, gtg2 As Boolean

            Dim gd1 As Boolean = (elt1.Radius = 0.0)

            If gd1 Then
                dx1 = x2p - x1
                dy1 = y2p - y1
                lg1 = Math.Sqrt(dx1 * dx1 + dy1 * dy1)
                dx1 = dx1 / lg1
                dy1 = dy1 / lg1
            Else
                xc1 = elt1.Centerpoint.X
                yc1 = elt1.Centerpoint.Y
                r1 = elt1.Radius
            End If

            'test de superposition

            If Math.Abs(x1 - x2p) < 0.01 And Math.Abs(y1 - y2p) < 0.01 Then
                ' This exception and the ones below are caught by the Catch at the end, so the
                ' caller gets nbi=0 with all flags False and all coordinates 0.
                Throw New Exception("Lines are overlapping. Undefined number of intersections ;)")
            End If
            ' idem pour les arcs

            If r1 <> 0.0 And ((Math.Abs(x1 - xc1) < 0.01 And Math.Abs(y1 - yc1) < 0.01) Or (Math.Abs(x2p - xc1) < 0.01 And Math.Abs(y2p - yc1) < 0.01)) Then
                Throw New Exception("Arcs are overlapping. Undefined number of intersections ;)")
            End If

            'donnees pour le deuxieme element
            Dim x2 As Double = elt2.Startpoint.X
            Dim y2 As Double = elt2.Startpoint.Y
            Dim dx2, dy2, lg2, xc2, yc2, r2 As Double
            Dim x3p As Double = elt2.Endpoint.X
            Dim y3p As Double = elt2.Endpoint.Y
            ' A radius of exactly 0 marks a line; anything else is treated as an arc.
            Dim gd2 As Boolean = (elt2.Radius = 0.0)

            ' initialisation

            If gd2 Then
                dx2 = x3p - x2
                dy2 = y3p - y2
                lg2 = Math.Sqrt(dx2 * dx2 + dy2 * dy2)
                dx2 = dx2 / lg2
                dy2 = dy2 / lg2
            Else
                xc2 = elt2.Centerpoint.X
                yc2 = elt2.Centerpoint.Y
                r2 = elt2.Radius
            End If

            'test de recouvrement

            If Math.Abs(x2 - x3p) < 0.01 And Math.Abs(y2 - y3p) < 0.01 Then
                ' A second element with both end points within 0.01 returns with nbi=0 and all
                ' flags False.
                Exit Sub ' pas de recouvrement possible pour une droite de longueur nulle
            End If

            ' permet de vérifier que les deux rayons ne sont pas nul

            If r2 <> 0.0 And ((Math.Abs(x2 - xc2) < 0.01 And Math.Abs(y2 - yc2) < 0.01) Or (Math.Abs(x3p - xc2) < 0.01 And Math.Abs(y3p - yc2) < 0.01)) Then
                Throw New Exception("Arc with Radius near Zero. No calculation possible;)")
            End If

            '---------------Calcul des points d'intersection-----------------------
            'iteration sur les differents cas de figures

            'cas a: deux droites

            If gd1 And gd2 Then
                ' Two lines give at most one point, so nbi is 0 or 1.
                Intersection_Line_Line(x1, y1, dx1, dy1, lg1, x2, y2, dx2, dy2, lg2, xi, yi, gi, gtg1, gtg2)
                nbi = 0
                If gi Then
                    nbi = 1
                End If
                gap1(1) = gtg1
                gap1(2) = gtg2

            Else
                If gd1 And Not gd2 Then
                    '-----------------------cas b: droite/cercle-----------------------------------
                    Intersection_Line_Circle(x1, y1, dx1, dy1, xc2, yc2, r2, xi, yi, xii, yii, gi, gtg)

                ElseIf gd2 And Not gd1 Then
                    '-----------------------cas b: cercle/droite-----------------------------------
                    Intersection_Line_Circle(x2, y2, dx2, dy2, xc1, yc1, r1, xi, yi, xii, yii, gi, gtg)

                Else
                    '-----------------------cas d: cercle/cercle-----------------------------------
                    Dim xp0 As Double = 0
                    Dim yp0 As Double = 0
                    Dim gc As Boolean = False
                    Intersection_Circle_Circle(xc1, yc1, r1, xc2, yc2, r2, xp0, yp0, gc, xi, yi, xii, yii, gi, gtg)

                End If

                ' A tangent point counts once, even though both output pairs are filled.
                nbi = 0
                If gi Then
                    ' deux points d'intersection possible
                    nbi = 2
                    ' cas d'un point d'intersection
                    If gtg Then nbi = 1
                End If

                '------------------ controle des gaps et recouvrement------------------------------
                '-----rectification de la table d'intersection -----------------------------------
                ' il faut verifier que l'intersection c'est bien faite avant la fin de la droite
                ' et avant le debut 
                ' on perd un peu de temps avec le calcul de distance mais on ne trouve pas 
                ' plus simple
                'element 1
                If gd1 Then
                    ' droite
                    If nbi >= 1 Then gap1(1) = (Math.Abs(Math.Sqrt((x1 - xi) * (x1 - xi) + (y1 - yi) * (y1 - yi)) + Math.Sqrt((x2p - xi) * (x2p - xi) + (y2p - yi) * (y2p - yi)) - lg1) < 0.01)
                    ' A point is within a segment when its distance to the start plus its distance
                    ' to the end equals the length within 0.01. Example: for segment (0,0)-(10,0),
                    ' the point (4,0) gives 4+6-10=0 (inside) and (12,0) gives 12+2-10=4
                    ' (outside).
                    If nbi = 2 Then gap2(1) = (Math.Abs(Math.Sqrt((x1 - xii) * (x1 - xii) + (y1 - yii) * (y1 - yii)) + Math.Sqrt((x2p - xii) * (x2p - xii) + (y2p - yii) * (y2p - yii)) - lg1) < 0.01)
                Else
                    ' cercle
                    If nbi >= 1 Then gap1(1) = gapcone(xc1, yc1, x1, y1, x2p, y2p, xi, yi, r1)
                    ' The signed radius is passed as gapcone's direction argument.
                    If nbi = 2 Then gap2(1) = gapcone(xc1, yc1, x1, y1, x2p, y2p, xii, yii, r1)
                End If
                'element 2
                If gd2 Then
                    If nbi >= 1 Then gap1(2) = (Math.Abs(Math.Sqrt((x2 - xi) * (x2 - xi) + (y2 - yi) * (y2 - yi)) + Math.Sqrt((x3p - xi) * (x3p - xi) + (y3p - yi) * (y3p - yi)) - lg2) < 0.01)
                    If nbi = 2 Then gap2(2) = (Math.Abs(Math.Sqrt((x2 - xii) * (x2 - xii) + (y2 - yii) * (y2 - yii)) + Math.Sqrt((x3p - xii) * (x3p - xii) + (y3p - yii) * (y3p - yii)) - lg2) < 0.01)
                Else
                    ' cercle 
                    If nbi >= 1 Then gap1(2) = gapcone(xc2, yc2, x2, y2, x3p, y3p, xi, yi, r2)
                    If nbi = 2 Then gap2(2) = gapcone(xc2, yc2, x2, y2, x3p, y3p, xii, yii, r2)
                End If
            End If

        Catch ex As Exception
            ' context: procedure GraphicCalc.calc_intersecions
            ErrorReporting()
        End Try
    End Sub
    Private Sub Intersection_Line_Line(ByRef x1 As Double, ByRef y1 As Double, ByRef dx1 As Double, ByRef dy1 As Double, ByRef lg1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef dx2 As Double, ByRef dy2 As Double, ByRef lg2 As Double, ByRef xi As Double, ByRef yi As Double, ByRef gi As Boolean, ByRef gap1 As Boolean, ByRef gap2 As Boolean)

        ' calcul des coefficient
        On Error GoTo L0

        ' The directions are unit vectors, so det is the sine of the angle between the lines;
        ' below 0.0001 they are treated as parallel.
        Dim det As Double = dy1 * dx2 - dx1 * dy2

        ' determinant nul 
        gi = (Math.Abs(det) > 0.0001)
        If gi Then
            ' droites non paralleles
            Dim l1 As Double = ((y2 - y1) * dx2 - (x2 - x1) * dy2) / det
            ' l1 and l2 are distances along each line from its start, because the directions are
            ' unit vectors. Example: starts (0,0) and (3,-2), directions (1,0) and (0,1), give
            ' det=-1, l1=3, l2=2 and the point (3,0).
            Dim l2 As Double = ((x1 - x2) * dy1 - (y1 - y2) * dx1) / det
            ' les droites ne sont pas paralleles
            ' on calcule maintenant si il y a un point d'intersection
            ' pour cela il suffit que que les variations de longueur suivant dx1 et dy2 
            ' soient positives et inferieures aux longueurs totales
            ' le point d'intersection doit etre entre le point de depart et le point d'arrivee

            'l1 est la variable de position du 1er element (de 0 => lg1 = De 0 => 1)
            ' idem pour element 2

            xi = x1 + l1 * dx1
            yi = y1 + l1 * dy1
            '----------------------------------------------------------------------
            ' calcul du gap
            gap1 = (l1 <= lg1 And l1 >= 0)
            ' The point is on a segment only when its distance parameter lies in 0..length, ends
            ' included.
            gap2 = (l2 <= lg2 And l2 >= 0)

        Else
            ' For parallel lines gi is False, and the two on-segment flags are not written.
            xi = x1
            yi = y1
        End If
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub
    '+-------------------------------------------------------------------------+
    '|               Intersection_Line_Circle (module MT5)                     |
    '+-------------------------------------------------------------------------+
    Public Sub Intersection_Line_Circle(ByRef x0 As Double, ByRef y0 As Double, ByRef dx As Double, ByRef dy As Double, ByRef xctr As Double, ByRef yctr As Double, ByRef ray As Double, ByRef xi As Double, ByRef yi As Double, ByRef xii As Double, ByRef yii As Double, ByRef gi As Boolean, ByRef gtg As Boolean)
        '------------------------------parametres d'entree et de sortie--------------------
        'parametres d'entree:
        'x0, y0 - coordonnees du point de depart de la droite
        'dx, dy - coordonnees du vecteur directeur (cosinus et sinus directeurs da la droite)
        'parametres de sortie:
        'xi, yi(xii, yii) - coordonnees du point d'intersection (ou des 2 points d'intersection)
        'gtg - booleen indiquant que la droite peut-etre tangente au cercle
        On Error GoTo L0
        '----------------------------------initialisations-----------------------------------
        Dim yf As Double
        ' When there is no intersection the outputs are left untouched, so they keep whatever the
        ' caller set (zeros in calc_intersections).
        Dim hc As Double
        Dim d1 As Double

        '------------------calcul des 2 extremites de la normale a partir du centre----------
        d1 = dx * (x0 - xctr) + dy * (y0 - yctr)

        ' d1 (line above) is the signed distance along the unit direction from the foot of the
        ' perpendicular to the line start. yf is the signed perpendicular distance from the centre
        ' to the line. Both need dx,dy of length 1.
        yf = dx * (y0 - yctr) - dy * (x0 - xctr)


        'bugtg 2.2c
        gtg = Math.Abs(Math.Abs(ray) - Math.Abs(yf)) < 0.001
        'fin de bugtg

        gi = Math.Abs(yf) <= Math.Abs(ray) Or gtg

        '---------------recherche d'eventuelle intersectionde la perpendiculaire avec le cercle----
        hc = Math.Abs(ray * ray - yf * yf)

        '------------------deuxieme test gap-----------------------------------------------
        If Not gi Then Exit Sub

        '-----------------calcul des coordonnees du(des) point(s) d'intersection----------------------
        hc = Math.Sqrt(hc)
        ' The start point is at foot + d1*(dx,dy), so giving hc the sign of d1 makes xi,yi the
        ' intersection nearer the line start.
        If d1 < 0 Then
            hc = -hc
        End If
        ' For a tangent line both outputs become the foot of the perpendicular. Applying Abs to hc
        ' above keeps the square root defined when |yf| is slightly larger than the radius.
        If gtg Then
            hc = 0.0
        End If
        ' Example: start (-10,0), direction (1,0), centre (0,3), radius 5. Then d1=-10, yf=-3 and
        ' hc=-4, giving xi,yi=(-4,0) and xii,yii=(4,0).
        xi = xctr - yf * dy + hc * dx
        yi = yctr + yf * dx + hc * dy
        xii = xctr - yf * dy - hc * dx
        yii = yctr + yf * dx - hc * dy
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub
    '+-------------------------------------------------------------------------+
    '|                        Intersection_Circle_Circle                       |
    '+-------------------------------------------------------------------------+
    Private Sub Intersection_Circle_Circle(ByRef xc1 As Double, ByRef yc1 As Double, ByRef r1 As Double, ByRef xc2 As Double, ByRef yc2 As Double, ByRef r2 As Double, ByRef x0 As Double, ByRef y0 As Double, ByRef gcas1 As Boolean, ByRef xi1 As Double, ByRef yi1 As Double, ByRef xi2 As Double, ByRef yi2 As Double, ByRef gi As Boolean, ByRef gtg As Boolean)
        '-----------------------------parametres d'entree et de sortie-------------------------------
        'parametres d'entree:
        'xc1, yc1, r1, xc2, yc2, r2 - caracteristiques (centre et rayon) des cercles d'intersection
        '  on est sur que les rayon avec une valeur absolue strictement positive
        ' - donc ils sont bien définit par rapport à leur centre
        'gcas1 - flag d'inversion des points d'intesectionau cas ou on a fait une permutation
        ' circulaire des arguments dans la fonction appelante
        'x0, y0 - point permettant de trancher quel point est le plus proche de l'extremite de l'array
        'parametres de sortie
        'xi1, yi1, xi2, yi2 - points d'intersection
        'gi - flag indiquant si l'intersection a eu lieu
        'gtg - flag de tangence de deux cercles
        On Error GoTo L0
        '---------------------------------initialisations---------------------------------------------
        Dim dist, cost, sint As Double
        Dim dx, dy, sinth, costh, r01, r02 As Double
        Dim dint, dext, ux1, uy1, ux2, uy2 As Double
        Dim gas As Boolean
        ' Only the absolute radii are used for the geometry. The signed r1 is still passed to
        ' gapcone, where its sign selects the arc direction.
        r01 = Math.Abs(r1)
        r02 = Math.Abs(r2)

        '----------------------------- calcul de la distance ---------------------------------------
        disdir(xc1, yc1, xc2, yc2, dist, cost, sint)

        ' Tangent when the centre distance equals r1+r2 or |r1-r2| to within 0.001. The circles
        ' meet when |r1-r2| <= distance <= r1+r2, and the next statement accepts tangency even
        ' slightly outside that range.
        gtg = (Math.Abs(dist - r01 - r02) < 0.001 Or Math.Abs(dist - Math.Abs(r02 - r01)) < 0.001)
        'bugtg 2.2c
        gi = gtg Or (dist <= r01 + r02 And dist >= Math.Abs(r02 - r01))
        'fin bugtg

        '-----------------------test de la coincidence à la tangence des centres avec de long arc---
        ' prb En cas de coincidence de centre (dist=0) r1 et r2 egal

        If equalp(r01, r02) And equalp(dist, 0.0) Then gi = False

        '------------------------------------test gap---------------------------------------------
        If Not gi Then Exit Sub

        '-----------------calcul si on a une tangence -----------------------------------------------
        If gtg Then
            ' For tangency the single contact point lies on the line of centres. sinth = 1 places
            ' it towards centre 2. sinth = -1 places it on the far side, which happens only when
            ' circle 1 is the smaller one and lies inside circle 2 (internal tangency: dint below
            ' dext).
            sinth = 1.0
            If r01 < r02 Then
                dint = Math.Abs(Math.Abs(r02 - r01) - dist)
                dext = Math.Abs(Math.Abs(r02) + Math.Abs(r01)) - dist
                If Math.Abs(dint - dext) > 0.0001 And dint < dext Then ' equality problem
                    sinth = -1.0
                End If
            End If

            costh = 0.0
        Else
            '------------------ appel du calcul de l'angle par rapport au cosinus------------------
            ang3cote(r02, r01, dist, sinth, costh)
        End If

        '---------------calcul des points de tangence-------------------------------------------------
        ux2 = r01 * (cost * sinth - sint * costh)
        ' ang3cote writes the cosine into sinth and the sine into costh of the angle at centre 1
        ' facing r02. Call that angle a, and let f be the direction from centre 1 to centre 2.
        ' With the line above, this puts point 2 at angle f+a; the next two lines put point 1 at
        ' f-a. Both lie at distance r01 from centre 1, mirrored about the line of centres.
        uy2 = r01 * (sint * sinth + cost * costh)
        ux1 = r01 * (cost * sinth + sint * costh)
        uy1 = r01 * (sint * sinth - cost * costh)
        dx = x0 - xc1
        dy = y0 - yc1
        ' Example: centres (0,0) and (6,0) with both radii 5. ang3cote gives cosine 0.6 and sine
        ' 0.8, so point 1 is (3,-4) and point 2 is (3,4).
        xi1 = xc1 + ux1
        yi1 = yc1 + uy1
        xi2 = xc1 + ux2
        yi2 = yc1 + uy2

        'determine si les calculs se sont fait avant ou apres 
        'permutation circulaire

        If (gcas1) Then
            ' The sign of the cross product between the centre-line direction and (x0,y0) minus
            ' centre 1 tells which side of the line of centres x0,y0 lies on; a true result swaps
            ' the two points.
            gas = cost * dy - sint * dx >= 0
        Else
            ' l'inverse si c'est pas un recalcul 
            gas = gapcone(xc1, yc1, x0, y0, xi1, yi1, xi2, yi2, r1)
        End If

        ' Swapping only reorders the outputs; the two points themselves are unchanged.
        If gas Then
            xi1 = xc1 + ux2
            yi1 = yc1 + uy2
            xi2 = xc1 + ux1
            yi2 = yc1 + uy1
        End If
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub
    '+-------------------------------------------------------------------------+
    '|                              ang3cote                                  |
    '+-------------------------------------------------------------------------+
    Private Sub ang3cote(ByRef oppose As Double, ByRef adj1 As Double, ByRef adj2 As Double, ByRef cosang As Double, ByRef sinang As Double)
        '------------------------------parametres d'entree et de sortie-------------------------------
        'parametres d'entree:
        'oppose - longueur de coté oppose
        'adj1, adj2 - longueur des cotes adjacents
        'parametres de sortie:
        'cosang, sinang - cosinus et sinus de l'angle en face du coté oppose
        On Error GoTo L0
        '---------------------------------initialisations---------------------------------------------
        Dim p, s2, s, t, t2 As Double

        '-------------------------------------cacul de s et de t---------------------------------------
        p = (oppose + adj1 + adj2) / 2.0
        ' Finds the angle facing the side "oppose" from the three side lengths. p is the
        ' half-perimeter and s2 is the squared radius of the inscribed circle. s2/s equals s, so t
        ' is that radius. t2 = t / (p - oppose) is the tangent of half the angle, and the two
        ' lines below use the half-angle formulas. Example with sides 5, 3, 4 and oppose 5: p=6,
        ' s2=1, t2=1, so the cosine is 0 and the sine is 1, a right angle.
        s2 = (p - oppose) * (p - adj1) * (p - adj2) / p
        s = Math.Sqrt(s2)
        ' A zero-area triangle makes s zero and s2/s undefined, so tangent circles must not reach
        ' this routine; the caller handles them in its own branch.
        t = (s + s2 / s) / 2.0
        t2 = t / (p - oppose)

        '-----------------------formule du cosinus et du sinus-----------------------
        cosang = (1.0 - t2 * t2) / (1.0 + t2 * t2)
        sinang = 2.0 * t2 / (1.0 + t2 * t2)
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Equal within 0.15, strictly.
    ''' </summary>
    Function equalp(ByRef a As Double, ByRef b As Double) As Boolean
        ' renvoie VRAI si a = b (+/- 0,15)
        On Error GoTo L0
        equalp = (Math.Abs(a - b) < 0.15)
        Exit Function
L0:
        ErrorReporting()
        Resume Next
    End Function
    Function equalp(ByRef a As Single, ByRef b As Single) As Boolean
        ' renvoie VRAI si a = b (+/- 0,15)
        On Error GoTo L0
        equalp = (Math.Abs(a - b) < 0.15)
        Exit Function
L0:
        ErrorReporting()
        Resume Next
    End Function
    '+-------------------------------------------------------------------------+
    '|                            gapcone                                      |
    '+-------------------------------------------------------------------------+
    Private Function gapcone(ByRef xc As Double, ByRef yc As Double, ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef x As Double, ByRef y As Double, ByRef trigo As Double) As Boolean
        '-----------------------------parametres d'entree et de sortie-------------------------------
        'parametres d'entree:
        'xc, yc - coordonnees du centre du cercle
        'x1, y1, x2, y2 - coordonnees des points extremites de l'arc
        ' x, y - coordonnees des points ou on cherche si on est dans l'arc
        '       ( ici on a le point initiale dans le sense aiguile d'une montre)
        'trigo - sens de travail die l arc par rapport au sens trigonometrique
        '       ( donne un signe algebrique )
        'parametre de sortie
        'gapcone - booleen indiquant si le point appartient a l'arc
        On Error GoTo L0
        '--------------------coefficient du centre aux extremites du cercle--------------
        Dim d1, d2, d3, s, s1, s2 As Double
        ' Tests, with 2-D cross products of the vectors from the centre, on which side of the
        ' start radius and end radius the point lies. Only the sign of trigo matters; a trigo of 0
        ' makes the result always True.
        Dim det, c1, c2, v As Double
        d1 = x - xc
        d2 = y - yc
        s = x1 - xc
        s1 = y1 - yc
        s2 = x2 - xc
        d3 = y2 - yc
        det = s * d3 - s2 * s1
        c1 = s * d2 - d1 * s1
        c2 = s2 * d2 - d1 * d3

        '-----------------------------------------test-------------------------------------------
        If det * c1 >= 0.0 Then
            v = -c2 * trigo
        Else
            v = c1 * trigo
        End If
        ' A point exactly on a bounding radius gives a zero cross product and counts as inside.
        gapcone = v >= 0.0
        Exit Function
L0:
        ErrorReporting()
        Resume Next
    End Function
    '+-------------------------------------------------------------------------+
    '|                              disdir                                     |
    '+-------------------------------------------------------------------------+
    Private Sub disdir(ByRef x1 As Double, ByRef y1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef dist As Double, ByRef dx As Double, ByRef dy As Double)
        '------------------------------parametres d'entree et de sortie-------------------------------
        'parametres d'entree:
        'x1, y1, x2, y2 - coordonees cartesiennes des deux points
        'parametres de sortie:
        'dist - distance absolue entre les points
        'dx, dy - cosinus et sinus directeur de la demi-droite joignat les deux points
        On Error GoTo L0
        '---------------------------------------initialisations---------------------------
        dx = x2 - x1
        dy = y2 - y1

        '--------------calcul de la distance absolue entre les deux points-------------------------
        Dim d As Double = dx * dx + dy * dy
        ' When the squared distance is below 0.01 (a distance under 0.1), dist becomes 0 and dx,dy
        ' stay as the raw, unnormalised difference.
        If Math.Abs(d) < 0.01 Then
            dist = 0.0
        Else
            dist = Math.Sqrt(d)
            dx = dx / dist
            dy = dy / dist
        End If
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Result in radians within (-pi, pi]. A zero vector gives 0, and |dx| under 1e-7 gives +/-pi/2
    ''' by the sign of dy.
    ''' </summary>
    Public Function atan2(ByVal dy As Double, ByVal dx As Double) As Double
        On Error GoTo L0
        'return result rad
        If Math.Abs(dx) < 0.0000001 And Math.Abs(dy) < 0.0000001 Then
            atan2 = 0
        ElseIf Math.Abs(dx) < 0.0000001 Then
            If dy < 0 Then
                atan2 = -Math.PI / 2
            Else
                atan2 = Math.PI / 2
            End If
        Else
            atan2 = Math.Atan(dy / dx)
            If dx < 0 And dy < 0 Then
                atan2 = atan2 - Math.PI
            ElseIf dx < 0 And dy >= 0 Then
                atan2 = atan2 + Math.PI
            End If
        End If
        Return atan2
L0:
        ErrorReporting()
        Resume Next
    End Function
    ''' <summary>
    ''' Takes x before y, the reverse of atan2, and returns degrees in (-180, 180]. Both components
    ''' within 0.01 give 0.
    ''' </summary>
    Public Function atan2b(ByVal x As Double, ByVal y As Double) As Double
        On Error GoTo L0
        'return result rad
        If Math.Abs(x) <= 0.01 And Math.Abs(y) <= 0.01 Then
            atan2b = 0
        Else
            atan2b = atan2(y, x)
            atan2b = atan2b / Math.PI * 180
        End If
        Exit Function
L0:
        ErrorReporting()
        Resume Next
    End Function
    ''' <summary>
    ''' Maps into [0, 360]; 360 itself is kept. Example: -30 gives 330.
    ''' </summary>
    Public Function GetAng360(ByVal Angle As Double) As Double
        On Error GoTo L0
        While Angle < 0
            Angle += 360
        End While
        While Angle > 360
            Angle -= 360
        End While
        Return Angle
L0:
        ErrorReporting()
        Resume Next
    End Function
    Public Function GetAng3PT(ByVal Pt1 As PointF, ByVal pt2 As PointF, ByVal pt3 As PointF) As Double
        On Error GoTo L0
        ' Any two points closer than 1e-5 give 0.
        If GetDistance(Pt1, pt3) < 0.00001 Or GetDistance(Pt1, pt2) < 0.00001 Or GetDistance(pt2, pt3) < 0.00001 Then
            Return 0
        End If
        Dim a As Double
        ' The difference between the heading from pt2 to pt3 and the heading from pt1 to pt2. Each
        ' heading is in [0,360], so the result lies in [-360,360] and is not normalised. Example:
        ' (0,0),(1,0),(1,1) give 90.
        a = GetAng360((atan2b(pt3.X - pt2.X, pt3.Y - pt2.Y))) - GetAng360((atan2b(pt2.X - Pt1.X, pt2.Y - Pt1.Y)))

        Return a
L0:
        ErrorReporting()
        Resume Next
    End Function
    Public Function GetDistance(ByVal a As PointF, ByVal b As PointF) As Single
        Try
            Return CType(Math.Sqrt(Math.Pow(a.X - b.X, 2) + Math.Pow(a.Y - b.Y, 2)), Single)
        Catch ex As Exception
            ErrorReporting()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Returns the point at distance dis from the element start (ext True) or back from its end
    ''' (ext False). For arcs the sign of r sets the direction of travel.
    ''' </summary>
    Public Sub pluselt(ByVal dis As Double, ByVal ext As Boolean, ByVal x1 As Double, ByVal y1 As Double, ByVal x2 As Double, ByVal y2 As Double, ByVal r As Double, ByVal xc As Double, ByVal yc As Double, ByRef xs As Double, ByRef ys As Double)
        On Error GoTo L0
        Dim l2, dx2, dy2, teta, delta As Double
        If r = 0 Then
            'droite
            dx2 = x2 - x1 : dy2 = y2 - y1
            l2 = Math.Sqrt(dx2 * dx2 + dy2 * dy2)
            ' delta is a fraction of the segment length. Example: segment (0,0)-(10,0) with dis 2
            ' gives (2,0) with ext and (8,0) without.
            delta = dis / l2
            If ext Then
                xs = delta * dx2 + x1
                ys = delta * dy2 + y1
            Else
                xs = -delta * dx2 + x2
                ys = -delta * dy2 + y2
            End If

        Else
            'arc
            If ext Then
                delta = dis / r
                teta = atan2(y1 - yc, x1 - xc)
            Else
                delta = -dis / r
                teta = atan2(y2 - yc, x2 - xc)
            End If
            ' Adding 2*pi only moves teta into [0, 2*pi); the cosine and sine are unchanged.
            If teta < 0 Then teta = teta + 6.283185307179586
            xs = xc + Math.Cos(delta + teta) * Math.Abs(r)
            ys = yc + Math.Sin(delta + teta) * Math.Abs(r)
        End If
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub
    Public Sub ConvertCurveToArcs_old(ByVal acurve As aElement, ByRef ResContour As aContour, Optional ByVal Exactness As Single = 0.2)
        On Error GoTo L0
        Dim aPath As New Drawing2D.GraphicsPath
        Dim apoint, aCenterpoint, bezierpoint As PointF
        Dim pts() As PointF
        Dim i As Integer
        Dim arcradius As Double
        Dim gp_x, gp_y As Double
        'gp_x is the coordinate of the point before the arc
        'gp_y is the coordinate of the point after the arc
        If acurve.Type = ElementType.Curve Then
            aPath.AddCurve(acurve.Curvepoints)
            aPath.Flatten(New Drawing2D.Matrix, Exactness)
            pts = aPath.PathPoints

            pts(0) = acurve.Curvepoints.First
            pts(pts.Count - 1) = acurve.Curvepoints.Last
            If pts.Count > 2 Then
                For i = 0 To pts.Count - 3
                    If CalcArc3Pt(pts(i), pts(i + 1), pts(i + 2), aCenterpoint, arcradius, gp_y, gp_x) Then
                        ResContour.addArc2Pt(pts(i), pts(i + 2), aCenterpoint, arcradius, acurve.Depth, acurve.LineWidth, 0)
                        i += 1
                    Else
                        ResContour.addLine(pts(i), pts(i + 1), Not acurve.Depth = 0, acurve.LineWidth, 0, 0)
                    End If
                Next
                If i < pts.Count - 2 Then
                    ResContour.addLine(pts(i), pts(i + 1), Not acurve.Depth = 0, acurve.LineWidth, 0, 0)
                End If
            Else
                ResContour.addLine(pts(0), pts(1), Not acurve.Depth = 0, acurve.LineWidth, 0, 0)
            End If

        Else
            ResContour.addPoint(apoint)
            ResContour.Elements(ResContour.ElementCount - 1) = acurve
        End If
        Exit Sub
L0:
        ErrorReporting()
        Resume Next

    End Sub
    Public Sub ConvertBezierToArcs_old(ByRef Points() As PointF, ByRef ResContour As aContour, Optional ByVal exactness As Single = 0.2F)
        Dim aPath As New Drawing2D.GraphicsPath
        Dim apoint, aCenterpoint, bezierpoint As PointF
        Dim pts() As PointF
        Dim gp_x, gp_y As Double
        Dim arcradius As Double
        'gp_x is the coordinate of the point before the arc
        'gp_y is the coordinate of the point after the arc
        Try
            If UBound(Points) >= 3 Then
                aPath.AddBeziers(Points)
                aPath.Flatten()
                pts = aPath.PathPoints

                pts(0) = Points.First
                pts(pts.Count - 1) = Points.Last

                If pts.Count > 2 Then
                    For i As Integer = 0 To pts.Count - 3
                        If CalcArc3Pt(pts(i), pts(i + 1), pts(i + 2), aCenterpoint, arcradius, gp_y, gp_x) Then
                            ResContour.addArc2Pt(pts(i), pts(i + 1), aCenterpoint, arcradius, 0, 0, 0)
                        Else
                            ResContour.addLine(pts(i), pts(i + 1), False, 0, 0, 0)
                        End If
                        If i = aPath.PointCount - 3 Then
                            If CalcArc3Pt(pts(i), pts(i + 1), pts(i + 2), aCenterpoint, arcradius, gp_y, gp_x) Then
                                ResContour.addArc2Pt(pts(i + 1), pts(i + 2), aCenterpoint, arcradius, 0, 0, 0)
                            Else
                                ResContour.addLine(pts(i + 1), pts(i + 2), False, 0, 0, 0)
                            End If
                        End If
                    Next
                Else
                    ResContour.addLine(pts(0), pts(1), False, 0, 0, 0)
                End If

            ElseIf UBound(Points) = 2 Then
                ResContour.addLine(Points(0), Points(1), False, 0, 0, 0)
            End If
        Catch ex As Exception
            ' context: procedure Graphiccalc.ConvertBeziertoarcs
            ErrorReporting()
        End Try


    End Sub
    ''' <summary>
    ''' Turns every element of the contour by Angle about 0,0, the way RotatePoints turns points.
    ''' Arcs turn their centre, Rectangle and start angle with it.
    ''' </summary>
    Public Sub RotateContour(ByRef actContour As aContour, ByVal Angle As Single)
        Dim pts() As PointF

        If Angle = 0 Then Exit Sub
        For Each Elmt As aElement In actContour.Elements
            If Not Elmt Is Nothing Then
                pts = {Elmt.Startpoint, Elmt.Endpoint, Elmt.Centerpoint}
                RotatePoints(pts, New PointF(0, 0), Angle)
                Elmt.Startpoint = pts(0)
                Elmt.Endpoint = pts(1)
                If Elmt.Type = ElementType.Arc Then
                    Elmt.Centerpoint = pts(2)
                    Elmt.Startang = GetAng360(Elmt.Startang - Angle)
                    Elmt.Rectangle.Location = New PointF(pts(2).X - Math.Abs(Elmt.Radius), pts(2).Y - Math.Abs(Elmt.Radius))
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The points are changed in place in the array.
    ''' </summary>
    Public Sub RotatePoints(ByRef points() As PointF, ByVal Origin As PointF, ByVal Angle As Single)
        On Error GoTo L0
        Dim x, y As Single
        Dim i As Integer
        Dim rang As Single = Single.Parse(Angle) * Math.PI / 180
        ' With a the angle in radians, each point relative to Origin becomes (x*cos a + y*sin a,
        ' y*cos a - x*sin a). Example: a = 90 degrees turns (1,0) into (0,-1).
        Dim sinang As Single = Math.Sin(rang), cosang As Single = Math.Cos(rang)
        For i = 0 To points.Count - 1

            x = points(i).X - Origin.X : y = points(i).Y - Origin.Y

            points(i).X = (x * cosang) + (y * sinang) + Origin.X
            points(i).Y = (-x * sinang) + (y * cosang) + Origin.Y

        Next
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub
    Public Function IsEqualPoint(ByVal pt1 As PointF, ByVal pt2 As PointF, ByVal theta As Single) As Boolean
        'cherche si les 2 points sont confondus avec theta pres     

        If GraphCalc.GetDistance(pt1, pt2) < theta Then
            Return True
        End If
        Return False
    End Function
    Public Sub EqualPointGetDistance(ByRef pt1 As PointF, ByRef pt2 As PointF, ByVal theta As Single)
        'cherche si les 2 points sont confondus avec theta pres
        On Error GoTo L0

        ' Two points closer than theta (strictly) are both moved to their midpoint.
        If GraphCalc.IsEqualPoint(pt1, pt2, theta) Then
            pt1.X = (pt1.X + pt2.X) / 2
            pt2.X = pt1.X
            pt1.Y = (pt1.Y + pt2.Y) / 2
            pt2.Y = pt1.Y
        End If
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub
    Public Sub ConvertCurveToArcs(ByVal acurve As aElement, ByRef ResContour As aContour, Optional ByVal Exactness As Single = 0.2)
        On Error GoTo L0
        Dim aPath As New Drawing2D.GraphicsPath
        If acurve.Type = ElementType.Curve Then
            aPath.AddCurve(acurve.Curvepoints)
            ' After AddCurve the path holds the cardinal spline as chained cubic Bezier points: n
            ' curve points give 1+3(n-1) path points, and segment i uses pts(3i) to pts(3i+3).
            Dim pts() As PointF = aPath.PathPoints
            Dim BezierPointArray() As PointF
            For i As Integer = 0 To acurve.Curvepoints.Length - 2
                ReDim BezierPointArray(3)
                For j As Integer = 0 To 3
                    BezierPointArray(j) = pts(i * 3 + j)
                Next
                ConvertBezierToArcs(BezierPointArray, ResContour, acurve.Depth, acurve.LineWidth, Exactness)
            Next
        End If
        ' The path is local, so it is released here.
        aPath.Reset()
        aPath.Dispose()
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub
    Public Sub ConvertBezierSplineToArcs(ByVal abezierspline As aElement, ByRef rescontour As aContour, Optional ByVal Exactness As Single = 0.2)
        On Error GoTo L0
        Dim BezierPointArray() As PointF
        Dim pts() As PointF

        If abezierspline.Type = ElementType.Bezierspline Then
            pts = abezierspline.Curvepoints
            For i As Integer = 0 To (abezierspline.Curvepoints.Length - 1) \ 3 - 1
                ' Segment i takes Curvepoints 3i to 3i+3, which assumes a chained Bezier layout of
                ' 1+3k points.
                ReDim BezierPointArray(3)
                For j As Integer = 0 To 3
                    BezierPointArray(j) = pts(i * 3 + j)
                Next
                ConvertBezierToArcs(BezierPointArray, rescontour, abezierspline.Depth, abezierspline.LineWidth, Exactness)
            Next
        End If
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' These are module-level and shared between calls. The SplineConvert elements hold indices
    ''' into mypoints, so mypoints must stay unchanged until those elements have been emitted.
    ''' </summary>
    Private apath As New Drawing2D.GraphicsPath
    Private mypoints() As PointF
    Public Sub ConvertBezierToArcs(ByRef Points() As PointF, ByRef ResContour As aContour, ByVal actDepth As Single, ByVal actLinewidth As Single, Optional ByVal Exactness As Single = 0.1F)
        On Error GoTo L0
        Dim gp_x As Integer
        Dim gp_y, bulge As Single
        Dim newelt As Integer
        Dim k As Integer = 0
        gp_x = 0
        gp_y = 0
        bulge = 0
        apath.AddBezier(Points(0), Points(1), Points(2), Points(3))
        ' The curve is flattened ten times finer than the arc-fit tolerance. With the default 0.1,
        ' the flattening uses 0.01 and points may stray 0.05 from a fitted arc.
        apath.Flatten(New Drawing2D.Matrix, Exactness / 10)
        mypoints = apath.PathPoints
        ' The end points are pinned to the exact Bezier ends, so adjacent segments stay joined.
        mypoints(0) = Points(0)
        mypoints(mypoints.Count - 1) = Points(3)
        SplineConvert.Clear()
        ' With only two flattened points a single line is added directly; SplineConvert stays
        ' empty, so the loop below adds nothing.
        If mypoints.Count > 2 Then
            newelt = SplineConvert.Addelement
            SplineConvert.Elements(newelt).Startpoint = 0
            SplineConvert.Elements(newelt).Sequence = newelt
            SplineConvert.Elements(newelt).Type = ElementType.Splinepoints
            SplineConvert.Elements(newelt).Endpoint = mypoints.Count - 1
            FindMaximumOnElement(mypoints, newelt)
            ' FindArcsInElement returns the same index after a split, so the first half is checked
            ' again. ElementsCount grows with each insert, and the loop ends once every element is
            ' a line or an arc.
            Do While k < SplineConvert.ElementsCount
                k = FindArcsInElement(mypoints, k, Exactness)
            Loop
        Else
            ResContour.addLine(mypoints(0), mypoints(1), False, actDepth, actLinewidth, 0)
        End If
        ' Only Line and Arc elements are emitted; all other element types are skipped.
        For k = 0 To SplineConvert.ElementsCount - 1
            If SplineConvert.Elements(k).Type = ElementType.Line Then
                ResContour.addLine(mypoints(SplineConvert.Elements(k).Startpoint), mypoints(SplineConvert.Elements(k).Endpoint), False, actDepth, actLinewidth, 0)
            ElseIf SplineConvert.Elements(k).Type = ElementType.Arc Then
                ResContour.addArc2Pt(mypoints(SplineConvert.Elements(k).Startpoint), mypoints(SplineConvert.Elements(k).Endpoint), SplineConvert.Elements(k).Centerpoint, SplineConvert.Elements(k).Radius, actDepth, actLinewidth, 0)
            End If
        Next
        ' Resetting leaves the shared path empty for the next call.
        apath.Reset()
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub
    Public Function FindArcsInElement(ByRef points() As PointF, ByVal ElementToCheck As Integer, Optional ByVal Exactness As Single = 0.1F) As Integer
        On Error GoTo L0
        ' Returns the next element to check: ElementToCheck+1 normally, or ElementToCheck itself
        ' after a split.
        Dim j As Integer = ElementToCheck + 1
        Dim result As Boolean
        FindMaximumOnElement(points, ElementToCheck)
        If SplineConvert.Elements(ElementToCheck).Type = ElementType.Splinepoints Then
            ' A maximum at an end point means there is no interior bulge, so the element is a
            ' line. A zero-span element is marked with Sequence -1 instead.
            If SplineConvert.Elements(ElementToCheck).Maximum = SplineConvert.Elements(ElementToCheck).Startpoint Then
                'This element seems to be a line. Line up points 1 and 2
                If SplineConvert.Elements(ElementToCheck).Startpoint <> SplineConvert.Elements(ElementToCheck).Endpoint Then
                    SplineConvert.Elements(ElementToCheck).Type = ElementType.Line
                Else
                    SplineConvert.Elements(ElementToCheck).Sequence = -1
                End If
            End If
            If SplineConvert.Elements(ElementToCheck).Maximum = SplineConvert.Elements(ElementToCheck).Endpoint Then
                'This element seems to be a line. Line up points 1 and 2
                If SplineConvert.Elements(ElementToCheck).Startpoint <> SplineConvert.Elements(ElementToCheck).Endpoint Then
                    SplineConvert.Elements(ElementToCheck).Type = ElementType.Line
                Else
                    SplineConvert.Elements(ElementToCheck).Sequence = -1
                End If
            End If
            ' A three-point arc needs at least one point strictly between start and end.
            If SplineConvert.Elements(ElementToCheck).Startpoint < SplineConvert.Elements(ElementToCheck).Endpoint - 1 Then
                result = CalcArc3Pt(points(SplineConvert.Elements(ElementToCheck).Startpoint), points(SplineConvert.Elements(ElementToCheck).Maximum), points(SplineConvert.Elements(ElementToCheck).Endpoint), SplineConvert.Elements(ElementToCheck).Centerpoint, SplineConvert.Elements(ElementToCheck).Radius, SplineConvert.Elements(ElementToCheck).Startang, SplineConvert.Elements(ElementToCheck).Arcang)
                If result Then
                    If Points_on_Circle(points, SplineConvert.Elements(ElementToCheck).Startpoint, SplineConvert.Elements(ElementToCheck).Endpoint, SplineConvert.Elements(ElementToCheck).Centerpoint, SplineConvert.Elements(ElementToCheck).Radius, Exactness / 2) Then
                        SplineConvert.Elements(ElementToCheck).Type = ElementType.Arc
                    Else
                        ' After the insert, this element ends at the maximum and the next one
                        ' starts there.
                        SplineConvert.InsertElement(ElementToCheck)
                        SplineConvert.Elements(ElementToCheck).Endpoint = SplineConvert.Elements(ElementToCheck).Maximum
                        SplineConvert.Elements(ElementToCheck + 1).Startpoint = SplineConvert.Elements(ElementToCheck).Maximum
                        j = ElementToCheck
                    End If
                Else
                    SplineConvert.Elements(ElementToCheck).Type = ElementType.Line
                End If
            Else
                If SplineConvert.Elements(ElementToCheck).Startpoint <> SplineConvert.Elements(ElementToCheck).Endpoint Then
                    SplineConvert.Elements(ElementToCheck).Type = ElementType.Line
                Else
                    SplineConvert.Elements(ElementToCheck).Sequence = -1
                End If
            End If
        End If
        Return j
L0:
        ErrorReporting()
        Resume Next
    End Function
    ''' <summary>
    ''' Distance to the infinite line through the two points, not clamped to the segment. The tests
    ''' against vertical and horizontal lines use exact float equality.
    ''' </summary>
    Function GetDistPointFromLine(ByVal Xpt As Single, ByVal Ypt As Single, ByVal StartX As Single, ByVal StartY As Single, ByVal EndX As Single, ByVal EndY As Single) As Single
        'Return the distance between a ppint and a line between x1/y1 and x2/y2
        'A bit redundant from CalcDistPointLine
        Dim slope, yinterc, IntersectX, IntersectY As Double
        Dim yp2, xp2 As Single
        Dim gi As Boolean
        Try
            If EndX = StartX Then
                If EndY = StartY Then
                    Return CalcDist(Xpt, Ypt, StartX, StartY)
                Else
                    Return Math.Abs(Xpt - StartX)
                End If
            Else
                If EndY = StartY Then
                    Return Math.Abs(Ypt - StartY)
                Else
                    slope = (EndY - StartY) / (EndX - StartX)   ' Determine slope of line
                    ' Perpendiculer slope = -1 / slope
                    yinterc = Ypt - (-1 / slope) * Xpt          'YInterc = y - mx
                    ' A second point on the perpendicular through the given point. The
                    ' intersection with the line is the foot of the perpendicular. Example: line
                    ' (0,0)-(2,2) and point (2,0) give the foot (1,1) and distance 1.414.
                    xp2 = Xpt + 1
                    yp2 = -1 / slope * xp2 + yinterc
                    Intersection_Line_Line_simple(Xpt, Ypt, xp2 - Xpt, yp2 - Ypt, StartX, StartY, EndX - StartX, EndY - StartY, IntersectX, IntersectY, gi)
                    Return CalcDist(Xpt, Ypt, IntersectX, IntersectY)
                End If

            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
        Return 0
    End Function


    ''' <summary>
    ''' IntersectionPoint is written only on the general branch; in the vertical, horizontal and
    ''' single-point cases it keeps its previous value.
    ''' </summary>
    Function GetDistPointFromLine(ByVal Xpt As Single, ByVal Ypt As Single, ByVal StartX As Single, ByVal StartY As Single, ByVal EndX As Single, ByVal EndY As Single, ByRef IntersectionPoint As PointF) As Single
        'Return the distance between a point and a line between x1/y1 and x2/y2
        'A bit redundant from CalcDistPointLine
        Dim slope, yinterc, IntersectX, IntersectY As Double
        Dim yp2, xp2 As Single
        Dim gi As Boolean
        Try
            If EndX = StartX Then
                If EndY = StartY Then
                    Return CalcDist(Xpt, Ypt, StartX, StartY)
                Else
                    Return Math.Abs(Xpt - StartX)
                End If
            Else
                If EndY = StartY Then
                    Return Math.Abs(Ypt - StartY)
                Else
                    slope = (EndY - StartY) / (EndX - StartX)   ' Determine slope of line
                    ' Perpendiculer slope = -1 / slope
                    yinterc = Ypt - (-1 / slope) * Xpt          'YInterc = y - mx
                    xp2 = Xpt + 1
                    yp2 = -1 / slope * xp2 + yinterc
                    Intersection_Line_Line_simple(Xpt, Ypt, xp2 - Xpt, yp2 - Ypt, StartX, StartY, EndX - StartX, EndY - StartY, IntersectX, IntersectY, gi)
                    IntersectionPoint.X = IntersectX
                    IntersectionPoint.Y = IntersectY
                    Return CalcDist(Xpt, Ypt, IntersectX, IntersectY)
                End If

            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
        Return 0
    End Function

    ''' <summary>
    ''' The directions need not be unit vectors. l1 is measured in multiples of (dx1,dy1), and the
    ''' 0.0001 parallel limit scales with their lengths.
    ''' </summary>
    Private Sub Intersection_Line_Line_simple(ByRef x1 As Double, ByRef y1 As Double, ByRef dx1 As Double, ByRef dy1 As Double, ByRef x2 As Double, ByRef y2 As Double, ByRef dx2 As Double, ByRef dy2 As Double, ByRef xi As Double, ByRef yi As Double, ByRef gi As Boolean)
        ' calcul des coefficient
        Dim det As Double
        On Error GoTo L0
        det = dy1 * dx2 - dx1 * dy2

        ' determinant nul 
        gi = (Math.Abs(det) > 0.0001)
        If gi Then
            ' droites non paralleles
            Dim l1 As Double = ((y2 - y1) * dx2 - (x2 - x1) * dy2) / det
            ' les droites ne sont pas paralleles
            ' on calcule maintenant le point d'intersection

            'l1 est la variable de position du 1er element

            xi = x1 + l1 * dx1
            yi = y1 + l1 * dy1
        Else
            xi = x1
            yi = y1
        End If
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub

    ''' <summary>
    ''' Measures each interior point's distance to the chord. The first point where the distance
    ''' starts to fall becomes Maximum. If the distance later rises again, the element is split at
    ''' the point before, and the scan continues on the new element and its own chord.
    ''' </summary>
    Public Sub FindMaximumOnElement(ByRef Points() As PointF, ByVal ElementToCheck As Integer)
        On Error GoTo L0
        Dim i As Integer = 0
        Dim Dist, LastDist As Single
        Dist = 0
        LastDist = 0
        ' -1 means no maximum found; such elements are turned into lines below.
        SplineConvert.Elements(ElementToCheck).Maximum = -1
        'Check if that arc is bigger than 2 points (more than an ordinary line)
        If SplineConvert.Elements(ElementToCheck).Endpoint - SplineConvert.Elements(ElementToCheck).Startpoint >= 2 Then

            For ccount As Integer = SplineConvert.Elements(ElementToCheck).Startpoint + 1 To SplineConvert.Elements(ElementToCheck).Endpoint - 1
                'Scan through the points between the first and the last point and calculate the distance
                'of the points to a line between the first and the last point
                'Find the first maximum
                Dist = GetDistPointFromLine(Points(ccount).X, Points(ccount).Y, Points(SplineConvert.Elements(ElementToCheck).Startpoint).X, Points(SplineConvert.Elements(ElementToCheck).Startpoint).Y, Points(SplineConvert.Elements(ElementToCheck).Endpoint).X, Points(SplineConvert.Elements(ElementToCheck).Endpoint).Y)
                'See if the distance reaches a maximumg
                If i = 0 Then
                    ' The distance must fall strictly, so a flat run is not taken as a maximum
                    ' until it falls. Example: distances 0.2, 0.5, 0.4 put Maximum at the 0.5
                    ' point.
                    If Dist < LastDist Then
                        'we have found a maximum (distance stops to increase)
                        'Break the arc into two arcs
                        SplineConvert.Elements(ElementToCheck).Maximum = ccount - 1
                        i = 1
                    End If
                Else
                    'find other maximum
                    If Dist > LastDist Then
                        'we have found another maximum (distance stops to increase)
                        'Break the arc into two arcs
                        'Comment: ElementsCount is changed!
                        ElementToCheck += 1
                        ' ElementToCheck is a local copy, so moving it only affects this scan; the
                        ' caller's index still points at the first part.
                        SplineConvert.InsertElement(ElementToCheck)
                        SplineConvert.Elements(ElementToCheck).Startpoint = ccount - 1
                        SplineConvert.Elements(ElementToCheck).Sequence = ElementToCheck
                        SplineConvert.Elements(ElementToCheck).Type = ElementType.Splinepoints
                        SplineConvert.Elements(ElementToCheck).Endpoint = SplineConvert.Elements(ElementToCheck - 1).Endpoint
                        SplineConvert.Elements(ElementToCheck - 1).Endpoint = ccount - 1
                        i = 0
                    End If
                End If
                LastDist = Dist
            Next
            If SplineConvert.Elements(ElementToCheck).Maximum <= 0 Then
                'No maximum found
                SplineConvert.Elements(ElementToCheck).Type = ElementType.Line
            End If
        Else
            SplineConvert.Elements(ElementToCheck).Type = ElementType.Line
        End If
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub
    Public Function Points_on_Circle(ByRef points() As PointF, ByVal First As Integer, ByVal Last As Integer, ByVal Centerpoint As PointF, ByVal Radius As Double, ByVal Tolerance As Double) As Boolean
        On Error GoTo L0
        'Scans through the points given in points[], starting at First and ending at Last
        'and checks if all points are on a circle with Centerpoint X,Y and Radius r with a deviation
        'of maximum t
        For i As Integer = First To Last
            ' The check runs from First to Last, both included; First > Last returns True.
            If Not Point_on_Circle(points(i), Centerpoint, Radius, Tolerance) Then
                Return False
            End If
        Next
        Return True
L0:
        ErrorReporting()
        Resume Next
    End Function
    ''' <summary>
    ''' A point counts as on the circle when its distance from the centre differs from |Radius| by
    ''' at most Tolerance.
    ''' </summary>
    Public Function Point_on_Circle(ByVal point As PointF, ByVal Centerpoint As PointF, ByVal Radius As Double, ByVal Tolerance As Double) As Boolean
        On Error GoTo L0
        'Checks if the point pt with X and Y coordinates is on a circle with Centerpoint X,Y and Radius r with t tolerance
        '
        If Math.Abs(Math.Abs(CalcDist(point.X, point.Y, Centerpoint.X, Centerpoint.Y)) - Math.Abs(Radius)) > Tolerance Then
            Return False
        End If
        Return True
L0:
        ErrorReporting()
        Resume Next
    End Function
    Public Function Point_on_Circle(ByVal Xp As Double, ByVal Yp As Double, ByVal Centerpoint As PointF, ByVal Radius As Double, ByVal Tolerance As Double) As Boolean
        On Error GoTo L0
        'Checks if the point Xp, Yp is on a circle with Centerpoint X,Y and Radius r with t tolrance
        '
        If Math.Abs(Math.Abs(CalcDist(Xp, Yp, Centerpoint.X, Centerpoint.Y)) - Math.Abs(Radius)) > Tolerance Then
            Return False
        End If
        Return True
L0:
        ErrorReporting()
        Resume Next
    End Function

    ''' <summary>
    ''' Compares absolute values, so -3 and 3 are equal.
    ''' </summary>
    Function equalLength(ByRef a As Double, ByRef b As Double, Optional ByVal precision As Double = 0.05) As Boolean
        On Error GoTo L0
        equalLength = (Math.Abs(Math.Abs(a) - Math.Abs(b)) < Math.Abs(precision))
        Exit Function
L0:
        ErrorReporting()
        Resume Next
    End Function
    Function equalLength(ByRef a As Single, ByRef b As Single, Optional ByVal precision As Single = 0.05) As Boolean
        On Error GoTo L0
        equalLength = (Math.Abs(Math.Abs(a) - Math.Abs(b)) < Math.Abs(precision))
        Exit Function
L0:
        ErrorReporting()
        Resume Next
    End Function
    Public Sub RecalcArc(ByRef Startpoint As PointF, ByRef Endpoint As PointF, ByRef Radius As Single, ByRef Centerpoint As PointF, Optional ByVal HighPrecision As Boolean = False)
        ' Recalculation of ARC
        On Error GoTo L0
        Dim tmpcos, tmpsin, tmpdist, coef, tolerance As Single
        coef = 1.0F
        tolerance = 0.1
        If HighPrecision Then tolerance = 0.005
        ' A start and end this close are treated as a full circle. The centre is moved along the
        ' line from the start through the old centre so that it lies |Radius| from the start. The
        ' radius is then recomputed and is always positive.
        If GraphCalc.IsEqualPoint(Startpoint, Endpoint, tolerance) Then
            'circle
            tmpcos = Startpoint.X - Centerpoint.X
            tmpsin = Startpoint.Y - Centerpoint.Y
            tmpdist = CType(Math.Sqrt(tmpcos * tmpcos + tmpsin * tmpsin), Single)
            tmpcos = tmpcos / tmpdist
            tmpsin = tmpsin / tmpdist
            Centerpoint.X = Startpoint.X - tmpcos * Math.Abs(Radius)
            Centerpoint.Y = Startpoint.Y - tmpsin * Math.Abs(Radius)
            Radius = CalcLineLength(Centerpoint, Startpoint)
        Else
            coef = 1.0F
            ' The sign of the incoming radius is kept on the recomputed radius.
            If Radius < 0.0F Then coef = -1.0F
            tmpcos = (Endpoint.X - Startpoint.X)
            tmpsin = Endpoint.Y - Startpoint.Y
            tmpdist = tmpcos * tmpcos + tmpsin * tmpsin
            Dim xMid As Single = (Endpoint.X + Startpoint.X) / 2
            Dim yMid As Single = (Endpoint.Y + Startpoint.Y) / 2
            Dim xOld As Single = Centerpoint.X
            ' The x of the old centre projected onto the perpendicular bisector of the chord.
            ' Example: chord (0,0)-(2,0) with old centre x 1.1 gives x 1.
            Centerpoint.X = (Centerpoint.X * tmpsin * tmpsin + xMid * tmpcos * tmpcos + (yMid - Centerpoint.Y) * tmpcos * tmpsin) / tmpdist
            Centerpoint.Y = (Centerpoint.Y * tmpcos * tmpcos + yMid * tmpsin * tmpsin + (xMid - xOld) * tmpcos * tmpsin) / tmpdist
            Radius = coef * CalcLineLength(Centerpoint, Startpoint)
        End If
        Exit Sub
L0:
        ErrorReporting()
        Resume Next
    End Sub

End Module
