' Stand-in for the DXF library (netDxf-like API, namespace LXdxf) that CAMView's DXFExport uses:
' DxfDocument, Vector2 and AciColor, with only the members DXFExport calls. Save writes an ASCII
' DXF of the AutoCAD 2018 (AC1032) structure: HEADER, CLASSES, TABLES, BLOCKS, ENTITIES, OBJECTS.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports LXdxf.Entities
Imports LXdxf.Tables

Namespace LXdxf

    Public Structure Vector2
        Public X As Double
        Public Y As Double
        Public Sub New(ByVal x As Double, ByVal y As Double)
            Me.X = x
            Me.Y = y
        End Sub
    End Structure

    ''' <summary>
    ''' A colour as DXF wants it: Index is the nearest AutoCAD colour index (62), the true colour
    ''' is written as well (420).
    ''' </summary>
    Public Class AciColor
        Public ReadOnly Index As Short
        Public ReadOnly R, G, B As Byte

        ' ACI 1 to 9 and the greys 250 to 255 with their RGB values.
        Private Shared ReadOnly Palette(,) As Integer = {{1, 255, 0, 0}, {2, 255, 255, 0}, {3, 0, 255, 0}, {4, 0, 255, 255}, {5, 0, 0, 255}, {6, 255, 0, 255}, {7, 255, 255, 255}, {7, 0, 0, 0}, {8, 128, 128, 128}, {9, 192, 192, 192}, {250, 51, 51, 51}, {251, 91, 91, 91}, {252, 132, 132, 132}, {253, 173, 173, 173}, {254, 214, 214, 214}}

        Public Sub New(ByVal aColor As System.Drawing.Color)
            R = aColor.R : G = aColor.G : B = aColor.B
            Dim best As Integer = Integer.MaxValue
            ' The index is the Palette entry nearest by squared RGB distance, so only these table
            ' colours can come out. For example, orange (255,128,0) is 16384 from index 1
            ' (255,0,0) and 16129 from index 2 (255,255,0), so it becomes 2.
            For i As Integer = 0 To Palette.GetUpperBound(0)
                Dim d As Integer = (Palette(i, 1) - R) ^ 2 + (Palette(i, 2) - G) ^ 2 + (Palette(i, 3) - B) ^ 2
                If d < best Then best = d : Index = Palette(i, 0)
            Next
        End Sub

        Friend ReadOnly Property TrueColor As Integer
            Get
                Return CInt(R) * 65536 + CInt(G) * 256 + B
            End Get
        End Property
    End Class

    Public Class DxfDocument
        Public ReadOnly DrawingVariables As New Header.HeaderVariables
        Private ReadOnly Entities As New List(Of EntityObject)

        Public Sub AddEntity(ByVal entity As EntityObject)
            Entities.Add(entity)
        End Sub

        ''' <summary>
        ''' Writes the drawing to file; a non-empty comment becomes a 999 line at the top.
        ''' </summary>
        Public Sub Save(ByVal file As String, Optional ByVal comment As String = "")
            Dim w As New DxfWriter
            Dim root As String = w.NewHandle, groups As String = w.NewHandle
            Dim msRecord As String = w.NewHandle, psRecord As String = w.NewHandle

            ' Layer 0 and every layer an entity uses, once each.
            Dim layers As New List(Of String)
            layers.Add("0")
            For Each e As EntityObject In Entities
                If Not layers.Contains(e.Layer.Name) Then layers.Add(e.Layer.Name)
            Next

            w.Code(0, "SECTION") : w.Code(2, "CLASSES") : w.Code(0, "ENDSEC")

            w.Code(0, "SECTION") : w.Code(2, "TABLES")
            w.EmptyTable("VPORT")
            Dim t As String = w.BeginTable("LTYPE", 3)
            For Each lt As String In {"ByBlock", "ByLayer", "Continuous"}
                w.TableEntry("LTYPE", t, "AcDbLinetypeTableRecord", lt)
                w.Code(3, If(lt = "Continuous", "Solid line", "")) : w.Code(72, "65") : w.Code(73, "0") : w.Num(40, 0)
            Next
            w.Code(0, "ENDTAB")
            t = w.BeginTable("LAYER", layers.Count)
            For Each l As String In layers
                w.TableEntry("LAYER", t, "AcDbLayerTableRecord", l)
                ' Every layer is written with colour 7 and line type Continuous, because Layer
                ' here holds only a name.
                w.Code(62, "7") : w.Code(6, "Continuous")
            Next
            w.Code(0, "ENDTAB")
            t = w.BeginTable("STYLE", 1)
            w.TableEntry("STYLE", t, "AcDbTextStyleTableRecord", "Standard")
            w.Num(40, 0) : w.Num(41, 1) : w.Num(50, 0) : w.Code(71, "0") : w.Num(42, 2.5) : w.Code(3, "txt") : w.Code(4, "")
            w.Code(0, "ENDTAB")
            w.EmptyTable("VIEW")
            w.EmptyTable("UCS")
            t = w.BeginTable("APPID", 1)
            w.TableEntry("APPID", t, "AcDbRegAppTableRecord", "ACAD")
            w.Code(0, "ENDTAB")
            t = w.BeginTable("DIMSTYLE", 1)
            w.Code(100, "AcDbDimStyleTable") : w.Code(71, "0")
            w.Code(0, "DIMSTYLE") : w.Code(105, w.NewHandle) : w.Code(330, t)
            w.Code(100, "AcDbSymbolTableRecord") : w.Code(100, "AcDbDimStyleTableRecord") : w.Code(2, "Standard") : w.Code(70, "0")
            w.Code(0, "ENDTAB")
            t = w.BeginTable("BLOCK_RECORD", 2)
            w.TableEntry("BLOCK_RECORD", t, "AcDbBlockTableRecord", "*Model_Space", msRecord)
            w.TableEntry("BLOCK_RECORD", t, "AcDbBlockTableRecord", "*Paper_Space", psRecord)
            w.Code(0, "ENDTAB")
            w.Code(0, "ENDSEC")

            w.Code(0, "SECTION") : w.Code(2, "BLOCKS")
            For Each b As String() In {New String() {"*Model_Space", msRecord}, New String() {"*Paper_Space", psRecord}}
                w.Code(0, "BLOCK") : w.Code(5, w.NewHandle) : w.Code(330, b(1)) : w.Code(100, "AcDbEntity") : w.Code(8, "0")
                w.Code(100, "AcDbBlockBegin") : w.Code(2, b(0)) : w.Code(70, "0") : w.Num(10, 0) : w.Num(20, 0) : w.Num(30, 0)
                w.Code(3, b(0)) : w.Code(1, "")
                w.Code(0, "ENDBLK") : w.Code(5, w.NewHandle) : w.Code(330, b(1)) : w.Code(100, "AcDbEntity") : w.Code(8, "0")
                w.Code(100, "AcDbBlockEnd")
            Next
            w.Code(0, "ENDSEC")

            w.Code(0, "SECTION") : w.Code(2, "ENTITIES")
            For Each e As EntityObject In Entities
                e.Write(w, msRecord)
            Next
            w.Code(0, "ENDSEC")

            w.Code(0, "SECTION") : w.Code(2, "OBJECTS")
            w.Code(0, "DICTIONARY") : w.Code(5, root) : w.Code(330, "0") : w.Code(100, "AcDbDictionary") : w.Code(281, "1")
            w.Code(3, "ACAD_GROUP") : w.Code(350, groups)
            w.Code(0, "DICTIONARY") : w.Code(5, groups) : w.Code(330, root) : w.Code(100, "AcDbDictionary") : w.Code(281, "1")
            w.Code(0, "ENDSEC")
            w.Code(0, "EOF")

            ' The header comes last because $HANDSEED must lie above every handle given out.
            Dim h As New DxfWriter
            If comment <> "" Then h.Code(999, comment)
            h.Code(0, "SECTION") : h.Code(2, "HEADER")
            h.Code(9, "$ACADVER") : h.Code(1, DrawingVariables.AcadVerName)
            h.Code(9, "$DWGCODEPAGE") : h.Code(3, "ANSI_1252")
            h.Code(9, "$HANDSEED") : h.Code(5, w.NewHandle)
            h.Code(9, "$INSUNITS") : h.Code(70, "4")
            h.Code(0, "ENDSEC")
            ' Only the fixed sections and tables built above are written, and an exception from
            ' WriteAllText reaches the caller.
            IO.File.WriteAllText(file, h.Text & w.Text, New UTF8Encoding(False))
        End Sub
    End Class

    ''' <summary>
    ''' Group code / value pairs, numbers in invariant culture, handles in hex counting up from 1.
    ''' </summary>
    Friend Class DxfWriter
        Private ReadOnly sb As New StringBuilder
        Private LastHandle As Integer = 0

        Public Function NewHandle() As String
            LastHandle += 1
            Return LastHandle.ToString("X")
        End Function

        Public Sub Code(ByVal groupCode As Integer, ByVal value As String)
            sb.Append(groupCode.ToString(CultureInfo.InvariantCulture).PadLeft(3)).Append(vbCrLf).Append(value).Append(vbCrLf)
        End Sub

        Public Sub Num(ByVal groupCode As Integer, ByVal value As Double)
            Code(groupCode, value.ToString("0.0###############", CultureInfo.InvariantCulture))
        End Sub

        Public Function BeginTable(ByVal name As String, ByVal count As Integer) As String
            Dim h As String = NewHandle()
            Code(0, "TABLE") : Code(2, name) : Code(5, h) : Code(330, "0") : Code(100, "AcDbSymbolTable") : Code(70, count.ToString)
            Return h
        End Function

        Public Sub EmptyTable(ByVal name As String)
            BeginTable(name, 0)
            Code(0, "ENDTAB")
        End Sub

        Public Sub TableEntry(ByVal type As String, ByVal table As String, ByVal subclass As String, ByVal name As String, Optional ByVal handle As String = "")
            Code(0, type) : Code(5, If(handle = "", NewHandle(), handle)) : Code(330, table)
            Code(100, "AcDbSymbolTableRecord") : Code(100, subclass) : Code(2, name) : Code(70, "0")
        End Sub

        ''' <summary>
        ''' Common entity head; returns the entity's handle for its sub-entities.
        ''' </summary>
        Public Function EntityHead(ByVal type As String, ByVal owner As String, ByVal e As EntityObject) As String
            Dim h As String = NewHandle()
            Code(0, type) : Code(5, h) : Code(330, owner) : Code(100, "AcDbEntity") : Code(8, e.Layer.Name)
            If e.Color IsNot Nothing Then Code(62, e.Color.Index.ToString) : Code(420, e.Color.TrueColor.ToString)
            Return h
        End Function

        Public ReadOnly Property Text As String
            Get
                Return sb.ToString
            End Get
        End Property
    End Class

End Namespace

Namespace LXdxf.Header

    Public Enum DxfVersion
        AutoCad2018
    End Enum

    Public Class HeaderVariables
        Public AcadVer As DxfVersion = DxfVersion.AutoCad2018

        Friend ReadOnly Property AcadVerName As String
            Get
                ' AC1032 is returned whatever AcadVer holds, so the version written never follows
                ' AcadVer, unlike a library whose header variable decides the version.
                Return "AC1032"
            End Get
        End Property
    End Class

End Namespace

Namespace LXdxf.Tables

    Public Class Layer
        Public ReadOnly Name As String
        Public Sub New(ByVal name As String)
            Me.Name = name
        End Sub
    End Class

End Namespace
