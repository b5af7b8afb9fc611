' Module Vars keeps program-wide state here: picture box bitmaps and zoom factors, program and
' drawing states, file names, the colour-tagged contour collections, machine origin and axis
' directions, and the active cursor kind. Because these are module fields, every part of the
' program reads and writes the same instances. CursorTypesClass loads custom cursor files once
' when it is constructed. SetCursor then applies them to the CAMView form and its PBDraw control
' and records the choice in PBCursor. CoordValueClass pairs a point with a width.
Imports System.IO

Partial Module Vars
    ' Variablen
    ' Picturebox
    Public PBPicture As Bitmap
    Public Oripic As Bitmap
    Public PBPreviewImage As Bitmap
    Public PBScale As Double
    Public PBScaleKlick As Single = 1.5
    Public PBScaleWheel As Single = 1.2
    Public PBSize As System.Drawing.Size
    Public PBScalePosition As PointF
    Public PBPictureVisible As Boolean

    ' System
    Public RegFolder As String = "Software\CamView"
    Public CoordList As New List(Of CoordValueClass)
    Public PGMState As PGMStateEnum
    Public DrawState As DrawStateEnum
    Public PBSelectPoints As Boolean

    Public Filename As String
    Public OriFilename As String

    Public PBDrawCursors() As Cursor

    'Language
    Public ActLanguage As String = "DE"

    ''' <summary>
    ''' Every setting is held as a string; Dims stays Nothing until an array is assigned.
    ''' </summary>
    Public Class Calculation_Settings
        Public Vars_Available As Boolean = False
        Public RasterX As String = ""
        Public RasterY As String = ""
        Public ConverterType As String = ""

        Public AutomaticDimension As Boolean = False
        Public DimMin As String = ""
        Public DimMax As String = ""
        Public Dims() As String

        Public BorderTop As String = ""
        Public BorderBottom As String = ""
        Public BorderLeft As String = ""
        Public BorderRight As String = ""
    End Class

    Public ActSetting As New Calculation_Settings

    'Application Scale
    Public AppScale As Single = 1

    Public Class CoordinatesType
        Private myOutputType As Byte = 1
        Private myExactness As Byte = 3

        ''' <summary>
        ''' Declared without a type, so this is Object. The setter converts the value to Byte at run
        ''' time, and a value outside 0 to 255 or one that is not numeric raises an error.
        ''' </summary>
        Public Property OutputType
            Get
                Return myOutputType
            End Get
            Set(value)
                myOutputType = value
            End Set
        End Property

        Public Property Exactness
            Get
                Return myExactness
            End Get
            Set(value)
                myExactness = value
            End Set
        End Property
    End Class

    'Contours
    Public PBForeground As Bitmap
    ''' <summary>
    ''' Each collection is created with a colour and its ContoursType; CutoutContour and
    ''' CutToSizeContour share Magenta.
    ''' </summary>
    Public AllContours As New theContours(Color.Black, ContoursType.AllContours)
    Public GravContours As New theContours(Color.Blue, ContoursType.GravContours)
    Public LaserContours As New theContours(Color.Red, ContoursType.LaserContours)
    Public PunchContours As New theContours(Color.Green, ContoursType.PunchContours)
    Public PreviewContour As New theContours(Color.Gray, ContoursType.PreviewContour)
    Public CutoutContour As New theContours(Color.Magenta, ContoursType.CutoutContour)
    Public IniFileContours() As theContours
    Public CNFileContours As New theContours(Color.Plum, ContoursType.NcFileContour)
    Public CutToSizeContour As New theContours(Color.Magenta, ContoursType.tmpContour)

    Public PBOrigin As PointF
    Public ShowPBOrigin As Boolean

    'New Cursor System
    Public CursorTypes As New CursorTypesClass

    Public PBCursor As EnumCursorTypes

    ''' <summary>
    ''' Every cursor starts as a system cursor (Busy as WaitCursor), so a missing .cur file leaves
    ''' the default arrow for that kind.
    ''' </summary>
    Public Class CursorTypesClass
        Private P2BStandard As Cursor = Cursors.Default
        Private P2BCross As Cursor = Cursors.Default
        Private P2BCrossSelect As Cursor = Cursors.Default
        Private P2BPipette As Cursor = Cursors.Default
        Private P2BBusy As Cursor = Cursors.WaitCursor

        ''' <summary>
        ''' Each file is checked with File.Exists before loading. If an existing file fails to load,
        ''' the error is reported and construction continues, leaving that cursor at its default.
        ''' </summary>
        Public Sub New()
            On Error GoTo errhand
            If File.Exists(Application.StartupPath & "\cursors\Cross.cur") Then
                P2BCross = New Cursor(Application.StartupPath & "\cursors\Cross.cur")
            End If
            If File.Exists(Application.StartupPath & "\cursors\CrossSelect.cur") Then
                P2BCrossSelect = New Cursor(Application.StartupPath & "\cursors\CrossSelect.cur")
            End If
            If File.Exists(Application.StartupPath & "\cursors\Pipette.cur") Then
                P2BPipette = New Cursor(Application.StartupPath & "\cursors\Pipette.cur")
            End If
            Exit Sub
errhand:
            ErrorReporting()
            Resume Next
        End Sub

        ''' <summary>
        ''' For every kind except Busy, the form gets the standard cursor and PBDraw gets the chosen
        ''' one. Busy changes only the form, so PBDraw keeps its previous cursor.
        ''' </summary>
        Public Sub SetCursor(ByVal aCursor As EnumCursorTypes)
            Try
                Select Case aCursor
                    Case EnumCursorTypes.Standard
                        My.Forms.CAMView.Cursor = P2BStandard
                        My.Forms.CAMView.PBDraw.Cursor = P2BStandard
                    Case EnumCursorTypes.Cross
                        My.Forms.CAMView.Cursor = P2BStandard
                        My.Forms.CAMView.PBDraw.Cursor = P2BCross
                    Case EnumCursorTypes.CrossSelect
                        My.Forms.CAMView.Cursor = P2BStandard
                        My.Forms.CAMView.PBDraw.Cursor = P2BCrossSelect
                    Case EnumCursorTypes.Pipette
                        My.Forms.CAMView.Cursor = P2BStandard
                        My.Forms.CAMView.PBDraw.Cursor = P2BPipette
                    Case EnumCursorTypes.Busy
                        My.Forms.CAMView.Cursor = P2BBusy
                End Select
                ' Reached only if no exception occurred above, so PBCursor is not updated when
                ' setting a cursor fails.
                PBCursor = aCursor
            Catch ex As Exception
                ErrorReporting()
            End Try
        End Sub
    End Class

    ''' <summary>
    ''' The parameterless constructor sets Width to -1, while the point constructor defaults it to 0
    ''' and narrows the Double to Single.
    ''' </summary>
    Public Class CoordValueClass
        Private myPoint As PointF
        Private myWidth As Single

        Public Sub New()
            With Me
                .Point = New PointF
            End With
            Width = -1
        End Sub

        Public Sub New(ByVal aPoint As PointF, Optional ByVal Width As Double = 0)
            myPoint = aPoint
            myWidth = CSng(Width)
        End Sub

        Public Property Point As PointF
            Get
                Return myPoint
            End Get
            Set(value As PointF)
                myPoint = value
            End Set
        End Property

        Public Property Width As Single
            Get
                Return myWidth
            End Get
            Set(value As Single)
                myWidth = value
            End Set
        End Property

        ''' <summary>
        ''' X and Y write into the private field in place; Point returns a copy of the structure, so
        ''' setting a single coordinate through it would not change this object.
        ''' </summary>
        Public Property X As Single
            Get
                Return myPoint.X
            End Get
            Set(value As Single)
                myPoint.X = value
            End Set
        End Property

        Public Property Y As Single
            Get
                Return myPoint.Y
            End Get
            Set(value As Single)
                myPoint.Y = value
            End Set
        End Property
    End Class

    Public MachineOrigin As PointF
    Public tmpMachineOrigin As PointF
    Public X_Axis_Direction As Integer = 1
    Public Y_Axis_Direction As Integer = 1
    ''' <summary>
    ''' Declared without a type, so this is Object and is Nothing until assigned.
    ''' </summary>
    Public MachineOriginPosition
    ''' <summary>
    ''' A single shared instance, so every caller works on the same element list.
    ''' </summary>
    Public SplineConvert As New SplineConvertClass

    'Defined Colors
    Public DefinedColors As New ColorDefinitionList

    Public IsDemoMode As Boolean = True
    Public Ini_FontFamily As System.Drawing.FontFamily = New FontFamily("Microsoft Sans Serif")
    Public Ini_FontColor As Color = Color.Black
    Public Ini_FontScale As Integer = 100

    Public Enum SpgTypeType
        Without_Punching_NoApSpindle = 0
    End Enum

    Public Enum PunchtypeType
        [Nothing] = 0
        Circles
        Rectangles_Even
        Rectangles_Odd
    End Enum

    ''' <summary>
    ''' The value is the number of pieces ConvertCircleToArcs splits a full circle into; values up to 1 do not split.
    ''' </summary>
    Public Enum SplitFullCirclesType
        No_Split_at_Startpoint_and_Quadrants = 0
    End Enum
End Module
