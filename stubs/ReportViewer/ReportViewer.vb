' Stand-in for the Microsoft ReportViewer WinForms control (namespace Microsoft.Reporting.WinForms)
' that CAMView's Timecalc_Report uses: ReportViewer, LocalReport and ReportParameter, with only the
' members Timecalc_Report calls. It renders no report definition: it shows the parameters' names
' and values and the picture whose path the parameter rpPicturePath holds.
Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

Namespace Microsoft.Reporting.WinForms

    Public Class ReportParameter
        Public ReadOnly Name As String
        Public ReadOnly Value As String

        Public Sub New(ByVal name As String, ByVal value As String)
            Me.Name = name
            Me.Value = value
        End Sub
    End Class

    Public Class LocalReport
        Public ReportEmbeddedResource As String
        Public EnableExternalImages As Boolean
        ''' <summary>
        ''' The parameters handed so far by name, in the order first set.
        ''' </summary>
        Public ReadOnly Parameters As New Specialized.OrderedDictionary
        Friend Event Changed()

        Public Sub SetParameters(ByVal parameter As ReportParameter)
            Parameters(parameter.Name) = parameter.Value
            RaiseEvent Changed()
        End Sub

        Public Sub SetParameters(ByVal parameters As IEnumerable(Of ReportParameter))
            For Each p As ReportParameter In parameters
                SetParameters(p)
            Next
        End Sub
    End Class

    Public Class ReportViewer
        Inherits Control

        Private WithEvents mLocalReport As New LocalReport
        Private Picture As Image

        Public Sub New()
            BackColor = Color.White
            DoubleBuffered = True
        End Sub

        Public ReadOnly Property LocalReport As LocalReport
            Get
                Return mLocalReport
            End Get
        End Property

        Public Sub RefreshReport()
            Invalidate()
        End Sub

        Private Sub mLocalReport_Changed() Handles mLocalReport.Changed
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim y As Single = 4
            Dim h As Single = Font.GetHeight(e.Graphics) + 2
            ' An own format: under Mono, DrawString without one uses the shared GenericDefault,
            ' whose line alignment the drawing code changes.
            Dim Layout As New StringFormat
            For Each k As String In mLocalReport.Parameters.Keys
                e.Graphics.DrawString(k & ": " & mLocalReport.Parameters(k), Font, Brushes.Black, 4, y, Layout)
                y += h
            Next
            Dim picPath As String = mLocalReport.Parameters("rpPicturePath")
            If mLocalReport.EnableExternalImages AndAlso picPath <> "" AndAlso File.Exists(picPath) Then
                ' Read into memory, so the program may delete or replace the file meanwhile.
                If Picture Is Nothing OrElse Not picPath.Equals(Picture.Tag) Then
                    Picture = Image.FromStream(New MemoryStream(File.ReadAllBytes(picPath)))
                    Picture.Tag = picPath
                End If
                Dim left As Single = Math.Max(250, Width \ 2)
                Dim scale As Single = Math.Min(1, Math.Min((Width - left - 4) / Picture.Width, (Height - 8) / Picture.Height))
                If scale > 0 Then e.Graphics.DrawImage(Picture, left, 4, Picture.Width * scale, Picture.Height * scale)
            End If
        End Sub
    End Class

End Namespace
