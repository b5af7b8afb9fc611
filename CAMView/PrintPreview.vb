' Prints the current drawing on one page. PrintIt builds a PrintDocument and wires MyDoc_PrintPage
' to its PrintPage event. It reuses the printer settings kept from the previous call and prints
' only when the dialog returns OK. The page handler writes two header lines, then shrinks or grows
' CAMView.PBDraw to fit the space left on the page and calls FuncHintergrund.ZoomBest to re-render
' it. It draws the control's Image into that space, then restores the original size with a second
' ZoomBest.
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Module PrintPreview
    ''' <summary>
    ''' Holds the settings from the last PrintIt call, kept even when the dialog was cancelled, so
    ''' the next dialog opens on the same printer; Nothing until the first call.
    ''' </summary>
    Private aPrintSettings As PrinterSettings


    Public Sub PrintIt()
        Dim tDoc As PrintDocument
        Dim tDialog As PrintDialog
        Dim tResult As DialogResult

        tDoc = New PrintDocument

        AddHandler tDoc.PrintPage, AddressOf MyDoc_PrintPage

        'if we've done this before....
        If Not (aPrintSettings Is Nothing) Then
            tDoc.PrinterSettings = aPrintSettings
        End If

        ' Without an open file, a fixed name is used for the print job.
        If OriFilename = "" Then
            tDoc.DocumentName = "CAMView_Preview.ini"
        Else
            tDoc.DocumentName = OriFilename
        End If

        tDialog = New PrintDialog()
        tDialog.Document = tDoc
        tResult = tDialog.ShowDialog()

        If (tResult = DialogResult.OK) Then

            ' Print raises PrintPage once; HasMorePages is never set, so one page is produced.
            tDoc.Print()

        End If

        'save settings
        aPrintSettings = tDoc.PrinterSettings

    End Sub

    Private Sub MyDoc_PrintPage(ByVal sender As Object, ByVal e As Printing.PrintPageEventArgs)

        Dim newfont As System.Drawing.Font
        Dim widthcalc As Single
        Dim heightcalc As Single
        Dim left As Single
        Dim top As Single
        Dim defaultLineHeight As Single
        Dim papierbreite As Single
        Dim papierhoehe As Single

        Dim printwidth As Single
        Dim printheight As Single

        newfont = New Font("Arial", 12)


        left = e.MarginBounds.Left
        top = e.MarginBounds.Top

        ' Width and height of the printable area are swapped in landscape so the size calculations
        ' below follow the page's orientation.
        If (e.PageSettings.Landscape) Then
            papierbreite = e.PageSettings.PrintableArea.Height
            papierhoehe = e.PageSettings.PrintableArea.Width
        Else
            papierbreite = e.PageSettings.PrintableArea.Width
            papierhoehe = e.PageSettings.PrintableArea.Height
        End If

        ' Line step is the font height plus 30 %, e.g. a 20-unit font height gives 26 units
        ' between header lines.
        defaultLineHeight = _
           newfont.GetHeight(e.Graphics) * 1.3

        e.Graphics.DrawString("Vorschau erstellt mit RendaVan CAMView ", newfont, Brushes.Black, Left, top)
        top = top + defaultLineHeight

        If (OriFilename <> "") Then
            e.Graphics.DrawString("Dateiname: " & OriFilename.ToString, newfont, Brushes.Black, Left, top)
        End If
        ' Advances even without a file name, so the image always starts two lines below the top
        ' margin.
        top = top + defaultLineHeight

        widthcalc = papierbreite - e.PageSettings.Margins.Left - e.PageSettings.Margins.Right
        ' top already holds the top margin plus both header lines, so only the bottom margin is
        ' subtracted here.
        heightcalc = papierhoehe - top - e.PageSettings.Margins.Bottom

        ' Saves the on-screen size, because the control is resized for printing and must be put
        ' back afterwards.
        printwidth = CAMView.PBDraw.Width
        printheight = CAMView.PBDraw.Height

        CAMView.PBDraw.Width = widthcalc
        CAMView.PBDraw.Height = heightcalc
        ' Re-renders the drawing at the page size so that PBDraw.Image matches the target
        ' rectangle before it is drawn.
        FuncHintergrund.ZoomBest()
        e.Graphics.DrawImage(CAMView.PBDraw.Image, left, top, widthcalc, heightcalc)


        ' Restores the screen size and re-renders, so the window shows the same view as before
        ' printing.
        CAMView.PBDraw.Width = printwidth
        CAMView.PBDraw.Height = printheight
        FuncHintergrund.ZoomBest()
        newfont.Dispose()

    End Sub


End Module
