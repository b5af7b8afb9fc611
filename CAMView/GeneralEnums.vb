' Declares the shared enumerations. Module Vars holds the coordinate output mode, origin
' positions, cursor kinds, drawing states and program states. At namespace level sit the contour
' groups, machine commands, dialog item keys and value kinds, geometry element kinds, kerf side
' and the inside/outside marker. Members without explicit values are numbered from zero in
' declaration order, so reordering them changes every stored or compared numeric value.
Partial Module Vars

    Public Enum CoordOutputType
        Incremental
        Absolute
    End Enum

    Public Enum OriginPosition
        TopLeft
        TopCenter
        TopRight
        CenterLeft
        CenterCenter
        CenterRight
        BottomLeft
        BottomCenter
        BottomRight
        FreePosition
    End Enum

    ''' <summary>
    ''' CursorTypesClass.SetCursor maps each member to a loaded cursor, and Busy changes only the
    ''' form cursor.
    ''' </summary>
    Public Enum EnumCursorTypes
        Standard
        Cross
        CrossSelect
        Pipette
        Busy
    End Enum

    Public Enum DrawStateEnum
        NoAction
        Line
        Box
        Multiline
        Circle1Pt
        Circle2Pt
        Circle3Pt
        Arc3Pt
        Spline
        Text
        Cutout
        CutToSize
        Curve
        SpecOrigin
        SelectContour
        SelectElement
        SelectColor
    End Enum

    Public Enum PGMStateEnum
        NoAction
        Preview
        Use
        MovePic
        Zoom
    End Enum
End Module

'All contours
Public Enum ContoursType
    ''' <summary>
    ''' Each theContours collection in Vars is built with one of these values, and CutToSizeContour
    ''' uses tmpContour.
    ''' </summary>
    AllContours
    GravContours
    LaserContours
    PunchContours
    PreviewContour
    CutoutContour
    tmpContour
    NcFileContour
End Enum

Public Enum CommandsType
    Heightcontrol_On
    Heightcontrol_Off
    Switch_Tool
    Switch_Speed
    Machine_Stop
    Start_Cut
    Stop_Cut
    Waittime
    NewPartMarker
    Do_Piercing
    Do_PlasmaPiercing
    UseHeightControlAsProgrammed
End Enum

Public Enum DlgItemTypeEnum
    asString
    asInteger
    asSingle
End Enum

Public Enum DlgItems
    Toolnumber
    RotSpeed
    Origin_X
    Origin_Y
    Thick_Succerplate
    Thick_Mountingplate
    Feed_XY
    Plate_X
    Plate_Y
    Plate_Z
    Tool_Angle
    Retract
    Rapidmoveheight
    Start_Rapid
    End_Rapid
    Start_Cut
    End_Cut
    Write_ZVal
    Scaling
    Leadinlength
    Offset_BX
    Offset_BY
    Quantity
    Feed_Z
    Millstepdepth
    Direction_Z
    File_Split
    CoolLine
    ProgramNumber
    TechnoTable
End Enum

Public Enum ElementType
    Point
    Line
    Arc
    Rectangle
    Circle
    Bezier
    Curve
    Bezierspline
    Splinepoints
    Text
    Command
    RapidMovement
    Comment
    Drill
End Enum

Public Enum KerfType
    KerfLeft
    KerfRight
    NoKerf
End Enum

Public Enum OutsideType
    ''' <summary>
    ''' Values are set explicitly: Inside and Outside have opposite signs, and NotDefined is zero,
    ''' which is what an unassigned field of this type holds.
    ''' </summary>
    NotDefined = 0
    Inside = -1
    Outside = 1
End Enum
