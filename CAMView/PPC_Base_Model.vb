' Serves as a base post-processor that turns the current contour element into machine program
' text. A caller assigns the contour set and then steps through it by setting the contour and
' element numbers. The position helpers read the element at those indices, and GetX, GetY and GetZ
' also remember the last emitted coordinate so incremental output is measured from it. GetDinPos
' builds G-code style moves with G00/G01/G02/G03 and I/J centres, while GetEssiPos builds a
' compact signed-number form. The overridable header, switch and position hooks write nothing
' here, so a derived model supplies the machine-specific text, and the Init methods set its
' licence, file filter and coordinate output defaults.
Imports System.Math
Imports CAMView.GraphCalc
Imports CAMView.Utils
Imports CAMView.Vars
Imports CAMView.Vars.CoordOutputType
Imports CAMView.Reporting


Public Class PPC_Base_Model
	''' <summary>
	''' Character placed between the integer and fraction digits when positions are formatted; every
	''' coordinate getter passes it to GetPositionString.
	''' </summary>
	Private myDecSeparator As Char
    Private myZ_Axis_Direction As Integer = 1
    Private actppcName As String
    Private myLicence As Licence.LicenceType
    Private myFiletype As String
    Private myContourType As ContoursType
    ''' <summary>
    ''' Contour set being exported; every element accessor indexes into its Contours list with the
    ''' current contour and element numbers.
    ''' </summary>
    Private myContours As theContours

    ''' <summary>
    ''' Current position in the export walk; set through actContourNumber and actElementNumber
    ''' before any call that reads an element.
    ''' </summary>
    Private myContourNumber As Integer
    Private myElementNumber As Integer

    ''' <summary>
    ''' Indices of the element whose punch test answer is held in myisPunchContour; they are reset
    ''' to -1 when new contours are assigned, so they differ from any non-negative index pair.
    ''' </summary>
    Private myContourNumber_checked_last As Integer
    Private myElementNumber_checked_last As Integer
    Private myisPunchContour As Boolean
    ''' <summary>
    ''' Per-axis output settings: X, Y and Z for end points, XC and YC for arc centres, each with an
    ''' absolute or incremental mode and a rounding precision.
    ''' </summary>
    Private myTypeX_Coord As CoordinatesType = New CoordinatesType
    Private myTypeY_Coord As CoordinatesType = New CoordinatesType
    Private myTypeZ_Coord As CoordinatesType = New CoordinatesType
    Private myTypeXC_Coord As CoordinatesType = New CoordinatesType
    Private myTypeYC_Coord As CoordinatesType = New CoordinatesType
    ''' <summary>
    ''' Last position emitted on each axis; incremental X, Y and Z values are computed as the
    ''' difference from these.
    ''' </summary>
    Private myLastX_Coord As Single
    Private myLastY_Coord As Single
    Private myLastZ_Coord As Single
    ''' <summary>
    ''' Scratch values shared by the formatting methods and overwritten on each call, so results
    ''' must be taken from return values rather than from these fields.
    ''' </summary>
    Private mytmpCoord As Single
    Private mystmpCoord As String
    Private mytmpPosString As String
    Private mytmpArcDirection As Boolean
    ''' <summary>
    ''' Option codes stored as Bytes holding enum values from Vars.
    ''' </summary>
    Private mySpgType As Byte = CByte(Vars.SpgTypeType.Without_Punching_NoApSpindle)
    Private myPunchtype As Byte = CByte(Vars.PunchtypeType.Nothing)
    Private mySplitFullCircles As Byte = CByte(Vars.SplitFullCirclesType.No_Split_at_Startpoint_and_Quadrants)

    ''' <summary>
    ''' Defaults for a model with no machine specifics; the licence is picked by position from
    ''' Licence.Licences, and the file filter uses the dialog form of description, bar, pattern.
    ''' </summary>
    Public Sub New()
        DecSeparator = "."
        actppcName = "PPC_Empty_Model"
        myLicence = CType(Licence.Licences(102), Licence.LicenceType)
        myFiletype = "MPF-Datei|*.mpf"
    End Sub

    ''' <summary>
    ''' Marks dialog items 0 to 26 as visible, so the array passed in needs at least 27 entries.
    ''' </summary>
    Public Overridable Sub Init_DLG(ByRef theDlgItems() As DlgItemClass)
        For i As Integer = 0 To 26
            theDlgItems(i).visible = True
        Next
    End Sub

    ''' <summary>
    ''' Derived models override these three Init methods to set their own licence, file filter and
    ''' output defaults.
    ''' </summary>
    Public Overridable Sub Init_Licence()
        myLicence = Licence.LicenceType.CAMVIEW_Export_Trumpf_3030
    End Sub
    Public Overridable Sub Init_Filetype()
        myFiletype = "LST-Datei|*.lst"
    End Sub
    ''' <summary>
    ''' End points are written absolute and arc centres incremental, all rounded to three decimals,
    ''' and the spindle, punching and circle-splitting options go back to their no-punching,
    ''' no-split values.
    ''' </summary>
    Public Overridable Sub Init_Outputoptions()
        DecSeparator = "."
        myTypeX_Coord.OutputType = Vars.CoordOutputType.Absolute
        myTypeY_Coord.OutputType = Vars.CoordOutputType.Absolute
        myTypeZ_Coord.OutputType = Vars.CoordOutputType.Absolute
        myTypeXC_Coord.OutputType = Vars.CoordOutputType.Incremental
        myTypeYC_Coord.OutputType = Vars.CoordOutputType.Incremental
        myTypeX_Coord.Exactness = 3
        myTypeY_Coord.Exactness = 3
        myTypeZ_Coord.Exactness = 3
        myTypeXC_Coord.Exactness = 3
        myTypeYC_Coord.Exactness = 3
        SpgType = CByte(Vars.SpgTypeType.Without_Punching_NoApSpindle)
        Punchtype = CByte(Vars.PunchtypeType.Nothing)
        SplitFullCircles = CByte(Vars.SplitFullCirclesType.No_Split_at_Startpoint_and_Quadrants)
    End Sub
    ''' <summary>
    ''' Reading this property reruns CheckPunching and stores its answer, so it reflects the element
    ''' at the current indices.
    ''' </summary>
    Public ReadOnly Property isPunchContour() As Object
        Get
            myIsPunchContour = CheckPunching()
            Return myisPunchContour
        End Get
    End Property

    ''' <summary>
    ''' Coordinate settings are exposed as Object; the setters cast with CType, so a value of
    ''' another type throws InvalidCastException.
    ''' </summary>
    Public Property TypeX_Coord() As Object
        Get
            Return myTypeX_Coord
        End Get
        Set(ByVal value As Object)
            myTypeX_Coord = CType(value, Vars.CoordinatesType)
        End Set
    End Property
    Public Property TypeY_Coord() As Object
        Get
            Return myTypeY_Coord
        End Get
        Set(ByVal value As Object)
            myTypeY_Coord = CType(value, Vars.CoordinatesType)
        End Set
    End Property
    Public Property TypeZ_Coord() As Object
        Get
            Return myTypeZ_Coord
        End Get
        Set(ByVal value As Object)
            myTypeZ_Coord = CType(value, Vars.CoordinatesType)
        End Set
    End Property
    Public Property TypeXC_Coord() As Object
        Get
            Return myTypeXC_Coord
        End Get
        Set(ByVal value As Object)
            myTypeXC_Coord = CType(value, Vars.CoordinatesType)
        End Set
    End Property
    Public Property TypeYC_Coord() As Object
        Get
            Return myTypeYC_Coord
        End Get
        Set(ByVal value As Object)
            myTypeYC_Coord = CType(value, Vars.CoordinatesType)
        End Set
    End Property
    ''' <summary>
    ''' Setting LastX, LastY or LastZ moves the reference for incremental output, for example before
    ''' the first move of a program.
    ''' </summary>
    Public Property LastX_Coord() As Object
        Get
            Return myLastX_Coord
        End Get
        Set(ByVal value As Object)
            myLastX_Coord = CType(value, Single)
        End Set
    End Property
    Public Property LastY_Coord() As Object
        Get
            Return myLastY_Coord
        End Get
        Set(ByVal value As Object)
            myLastY_Coord = CType(value, Single)
        End Set
    End Property
    Public Property LastZ_Coord() As Object
        Get
            Return myLastZ_Coord
        End Get
        Set(ByVal value As Object)
            myLastZ_Coord = CType(value, Single)
        End Set
    End Property
    Public Property ppcName() As Object
        Get
            Return actppcName
        End Get
        Set(ByVal value As Object)
            actppcName = CType(value, String)
        End Set
    End Property
    Public Property DecSeparator() As Object
        Get
            Return myDecSeparator
        End Get
        Set(ByVal value As Object)
            myDecSeparator = CType(value, Char)
        End Set
    End Property
    Public Property aLicence() As Object
        Get
            Return myLicence
        End Get
        Set(ByVal value As Object)
            myLicence = CType(value, Licence.LicenceType)
        End Set
    End Property
    Public Property aFiletype() As Object
        Get
            Return myFiletype
        End Get
        Set(ByVal value As Object)
            myFiletype = CType(value, String)
        End Set
    End Property
    ''' <summary>
    ''' Replacing the contour set sets both last-checked indices to -1, so the next punch test is
    ''' evaluated afresh.
    ''' </summary>
    Public Property actContours() As Object
        Get
            Return myContours
        End Get
        Set(ByVal value As Object)
            myContours = CType(value, theContours)
            myContourNumber_checked_last = -1
            myElementNumber_checked_last = -1
        End Set
    End Property
    ''' <summary>
    ''' Both accessors need actContourNumber and actElementNumber to be valid indices into the
    ''' current contour set.
    ''' </summary>
    Public ReadOnly Property actContour() As Object
        Get
            Return myContours.Contours.Item(CInt(actContourNumber))
        End Get
    End Property
    Public ReadOnly Property actElement() As Object
        Get
            Return myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber))
        End Get
    End Property
    Public Property actContourNumber() As Object
        Get
            Return myContourNumber
        End Get
        Set(ByVal value As Object)
            myContourNumber = CType(value, Integer)
        End Set
    End Property
    Public Property actElementNumber() As Object
        Get
            Return myElementNumber
        End Get
        Set(ByVal value As Object)
            myElementNumber = CType(value, Integer)
        End Set
    End Property
    ''' <summary>
    ''' Reads the number fields directly, whereas actElement goes through the Object-typed number
    ''' properties.
    ''' </summary>
    Public ReadOnly Property actElementType() As Object
        Get
            Return myContours.Contours.Item(myContourNumber).Elements(myElementNumber).Type
        End Get
    End Property
    Private ReadOnly Property actContourType() As Object
        Get
            Return myContours.aType
        End Get
    End Property
    ''' <summary>
    ''' These setters assign the Object value straight to a Byte field through late-bound
    ''' conversion; a value that cannot become a Byte fails at runtime.
    ''' </summary>
    Public Property SpgType() As Object
        Get
            Return mySpgType
        End Get
        Set(ByVal value As Object)
            mySpgType = value
        End Set
    End Property
    Public Property Punchtype() As Object
        Get
            Return myPunchtype
        End Get
        Set(ByVal value As Object)
            myPunchtype = value
        End Set
    End Property
    Public Property tmpArcDirection() As Object
        Get
            Return mytmpArcDirection
        End Get
        Set(ByVal value As Object)
            mytmpArcDirection = value
        End Set
    End Property
    Public Property tmpPosString() As Object
        Get
            Return mytmpPosString
        End Get
        Set(ByVal value As Object)
            mytmpPosString = value
        End Set
    End Property
    Public Property tmpCoord() As Object
        Get
            Return mytmpCoord
        End Get
        Set(ByVal value As Object)
            mytmpCoord = value
        End Set
    End Property
    Public Property stmpCoord() As Object
        Get
            Return mystmpCoord
        End Get
        Set(ByVal value As Object)
            mystmpCoord = value
        End Set
    End Property
    Public Property SplitFullCircles() As Object
        Get
            Return mySplitFullCircles
        End Get
        Set(ByVal value As Object)
            mySplitFullCircles = value
        End Set
    End Property
    ''' <summary>
    ''' Hooks for the program skeleton and each kind of move; the base versions write nothing, so a
    ''' model that does not override one simply leaves that text out of Output.
    ''' </summary>
    Public Overridable Sub WriteHeader(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub WriteFooter(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub WriteMainBeforeSub(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub Start_Subprogram(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub End_Subprogram(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub WriteMainAfterSub(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub Before_Rapid_Position(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub Rapid_Position(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub After_Rapid_Position(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub Before_Rapid_Position_to_Punch(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub Rapid_Position_to_Punch(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub After_Rapid_Position_to_Punch(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub Switch_Machining_On(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub Switch_Machining_Off(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub Switch_Punching_On(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub Switch_Punching_Off(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub Before_Machining_Position(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub Machining_Position(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub After_Machining_Position(ByRef Output As System.IO.StreamWriter)
    End Sub

    Public Overridable Sub Before_Punch_Position(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub Punch_Position(ByRef Output As System.IO.StreamWriter)
    End Sub
    Public Overridable Sub After_Punch_Position(ByRef Output As System.IO.StreamWriter)
    End Sub
    ''' <summary>
    ''' Decides whether the current element is punched rather than cut, according to Punchtype.
    ''' Circles matches circle elements; Rectangles_Even matches rectangles whose width and height
    ''' agree within 0.05; Rectangles_Odd matches circles as well as such rectangles. For example a
    ''' 10 by 10.03 rectangle passes the tolerance, while 10 by 10.1 does not.
    ''' </summary>
    Public Overridable Function CheckPunching() As Boolean
        On Error GoTo L0
        ' Returns the stored answer when the indices equal the last-checked pair; right after
        ' actContours is set that pair is -1, so the first call evaluates.
        If myContourNumber_checked_last = myContourNumber And myElementNumber_checked_last = myElementNumber Then
            Return myisPunchContour
        End If
        myisPunchContour = False
        Select Case myPunchtype
            Case CInt(PunchtypeType.Nothing)
                myisPunchContour = False
            Case CInt(PunchtypeType.Circles)
                If actElementType = ElementType.Circle Then myisPunchContour = True
            Case CInt(PunchtypeType.Rectangles_Even)
                If actElementType = ElementType.Rectangle And _
                        equalLength(myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Rectangle.Width, myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Rectangle.Height, 0.05F) Then myisPunchContour = True
            Case CInt(PunchtypeType.Rectangles_Odd)
                If actElementType = ElementType.Circle Then
                    myisPunchContour = True
                ElseIf actElementType = ElementType.Rectangle And _
                equalLength(myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Rectangle.Width, myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Rectangle.Height, 0.05F) Then
                    myisPunchContour = True
                End If
            ' Unknown codes are logged and treated as not punching.
            Case Else
                logOutput("undefined PunchType: " & myPunchtype.ToString)
                myisPunchContour = False
        End Select
        Return myisPunchContour
' Error handler: reports the error and resumes at the statement after the one that failed.
L0:
        ErrorReporting()
        Resume Next
    End Function
    ''' <summary>
    ''' In incremental mode the value is the distance from the last emitted X, e.g. LastX 10 and Pos
    ''' 15 give 5, and LastX then becomes 15. Since LastX is updated on every call, asking twice for
    ''' the same point yields 0 the second time in incremental mode.
    ''' </summary>
    Public Overridable Function GetX(ByVal Pos As Single) As String
        tmpCoord = Pos
        If TypeX_Coord.OutputType = CoordOutputType.Incremental Then tmpCoord -= LastX_Coord
        LastX_Coord = Pos
        Return GetPositionString(GetMachinePosition_X(tmpCoord, TypeX_Coord.Exactness), DecSeparator, "")
    End Function
    ''' <summary>
    ''' Same as GetX for the Y axis, with its own LastY reference.
    ''' </summary>
    Public Overridable Function GetY(ByVal Pos As Single) As String
        tmpCoord = Pos
        If TypeY_Coord.OutputType = CoordOutputType.Incremental Then tmpCoord -= LastY_Coord
        LastY_Coord = Pos
        Return GetPositionString(GetMachinePosition_Y(tmpCoord, TypeY_Coord.Exactness), DecSeparator, "")
    End Function
    ''' <summary>
    ''' Unlike X and Y there is no machine-position mapping: the value is rounded to the Z precision
    ''' and its sign flipped, so Pos 2.5 in absolute mode with precision 3 is formatted from -2.5.
    ''' </summary>
    Public Overridable Function GetZ(ByVal Pos As Single) As String
        tmpCoord = Pos
        If TypeZ_Coord.OutputType = CoordOutputType.Incremental Then tmpCoord -= LastZ_Coord
        LastZ_Coord = Pos
        Return GetPositionString(CSng(Math.Round(tmpCoord, TypeZ_Coord.Exactness)) * -1, DecSeparator, "")
    End Function
    ''' <summary>
    ''' Centre coordinates never touch LastX; in incremental mode they are measured from the current
    ''' element's start point, e.g. start X 10 and centre X 12 give 2, the offset of the centre from
    ''' the arc start.
    ''' </summary>
    Public Overridable Function GetXC(ByVal Pos As Single) As String
        tmpCoord = Pos
        If TypeXC_Coord.OutputType = CoordOutputType.Incremental Then
            tmpCoord -= myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Startpoint.X
            Return GetPositionString(GetRelativeMachinePosition_X(tmpCoord, TypeXC_Coord.Exactness), DecSeparator, "")
        Else
            Return GetPositionString(GetMachinePosition_X(tmpCoord, TypeXC_Coord.Exactness), DecSeparator, "")
        End If
    End Function
    ''' <summary>
    ''' Y counterpart of GetXC, measured from the element's start Y in incremental mode.
    ''' </summary>
    Public Overridable Function GetYC(ByVal Pos As Single) As String
        tmpCoord = Pos
        If TypeYC_Coord.OutputType = CoordOutputType.Incremental Then
            tmpCoord -= myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Startpoint.Y
            Return GetPositionString(GetRelativeMachinePosition_Y(tmpCoord, TypeYC_Coord.Exactness), DecSeparator, "")
        Else
            Return GetPositionString(GetMachinePosition_Y(tmpCoord, TypeYC_Coord.Exactness), DecSeparator, "")
        End If
    End Function
    ''' <summary>
    ''' A negative Arcang means counterclockwise; zero or positive is treated as clockwise.
    ''' </summary>
    Public Overridable Function isArcdirection_CW() As Boolean
        tmpArcDirection = False
        If myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Arcang < 0 Then
            tmpArcDirection = False
        Else
            tmpArcDirection = True
        End If

        Return CBool(tmpArcDirection)
    End Function
    ''' <summary>
    ''' With toStartpoint a rapid G00 move to the element start is built; otherwise a feed move to
    ''' the end point, G02 for clockwise and G03 for counterclockwise arcs and circles, G01 for all
    ''' other types. Each call moves the incremental reference through GetX and GetY, so calls must
    ''' follow the order in which the machine makes the moves.
    ''' </summary>
    Public Overridable Function GetDinPos(ByVal toStartpoint As Boolean) As String
        tmpPosString = ""
        If toStartpoint Then
            tmpPosString &= "G00 X" & GetX(myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Startpoint.X)
            tmpPosString &= " Y" & GetY(myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Startpoint.Y)
        Else
            If actElementType = ElementType.Arc Or actElementType = ElementType.Circle Then
                If isArcdirection_CW() Then
                    tmpPosString &= "G02 "
                Else
                    tmpPosString &= "G03 "
                End If
            Else
                tmpPosString &= "G01"
            End If
            tmpPosString &= " X" & GetX(myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Endpoint.X)
            tmpPosString &= " Y" & GetY(myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Endpoint.Y)
            If actElementType = ElementType.Arc Or actElementType = ElementType.Circle Then
                tmpPosString &= " I" & GetXC(myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Centerpoint.X)
                tmpPosString &= " J" & GetYC(myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Centerpoint.Y)
            End If
        End If
        Return CStr(tmpPosString)
    End Function
    ''' <summary>
    ''' Builds the position as signed numbers run together without letters: X then Y, and for arcs
    ''' and circles also the centre X and Y and a final plus for clockwise or minus for
    ''' counterclockwise.
    ''' </summary>
    Public Overridable Function GetEssiPos(ByVal toStartpoint As Boolean) As String

        tmpPosString = ""

        If toStartpoint Then
            stmpCoord = GetX(myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Startpoint.X)
            ' A sign is forced onto each number so the fields can be told apart, e.g. 12.5 becomes
            ' +12.5 while -3 stays -3.
            If Left(stmpCoord, 1) <> "+" And Left(stmpCoord, 1) <> "-" Then stmpCoord = "+" & stmpCoord
            tmpPosString &= stmpCoord
            stmpCoord = GetY(myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Startpoint.Y)
            If Left(stmpCoord, 1) <> "+" And Left(stmpCoord, 1) <> "-" Then stmpCoord = "+" & stmpCoord
            tmpPosString &= stmpCoord
        Else
            stmpCoord = GetX(myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Endpoint.X)
            If Left(stmpCoord, 1) <> "+" And Left(stmpCoord, 1) <> "-" Then stmpCoord = "+" & stmpCoord
            tmpPosString &= stmpCoord
            stmpCoord = GetY(myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Endpoint.Y)
            If Left(stmpCoord, 1) <> "+" And Left(stmpCoord, 1) <> "-" Then stmpCoord = "+" & stmpCoord
            tmpPosString &= stmpCoord
            If actElementType = ElementType.Arc Or actElementType = ElementType.Circle Then
                stmpCoord = GetXC(myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Centerpoint.X)
                If Left(stmpCoord, 1) <> "+" And Left(stmpCoord, 1) <> "-" Then stmpCoord = "+" & stmpCoord
                tmpPosString &= stmpCoord
                stmpCoord = GetYC(myContours.Contours.Item(CInt(actContourNumber)).Elements(CInt(actElementNumber)).Centerpoint.Y)
                If Left(stmpCoord, 1) <> "+" And Left(stmpCoord, 1) <> "-" Then stmpCoord = "+" & stmpCoord
                tmpPosString &= stmpCoord
                If isArcdirection_CW() Then
                    tmpPosString &= "+"
                Else
                    tmpPosString &= "-"
                End If

            End If

        End If
        Return CStr(tmpPosString)
    End Function


End Class
