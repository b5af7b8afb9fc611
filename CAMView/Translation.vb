' Translates the user interface by looking up each control's Tag in an XML file under the
' application's Resources folder and replacing the control's text and tooltip with the entry for
' the current language. InitTranslation loads the document once and then InitTexts walks the main
' form's menu, tool strips and group boxes before calling the per-form routines. GetText and
' GetToolTip build the path Translations/<tag>/<language> and read the Text or Tooltip attribute,
' falling back to a default. Each routine catches its own exceptions and calls ErrorReporting.
Imports System.Xml
Imports Microsoft.VisualBasic

Module Translation
    ''' <summary>
    ''' Shared parsed document. If Load throws, the field still holds the new empty document, so
    ''' later lookups return their defaults and no reload is tried.
    ''' </summary>
    Dim TextDoc As XmlDocument
    Public Sub InitTranslation()
        Try
            InitTextDoc()
            InitTexts()
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub
    Private Sub InitTextDoc()
        Try
            ' The file is read only on the first call; later calls reuse the parsed document.
            If TextDoc Is Nothing Then
                TextDoc = New XmlDocument
                TextDoc.Load(Application.StartupPath & "\Resources\Translate.xml")
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub
    Public Sub InitTexts()
        Try
            Dim oitem
            ' Items are late bound. Only top-level menu items and their direct dropdown items are
            ' visited here.
            For Each oitem In CAMView.MenuStrip1.Items
                SetTooltip(oitem)
                SetText(oitem)
                For Each citem In oitem.dropdownitems
                    SetTooltip(citem)
                    SetText(citem)
                Next
            Next
            ' The group box gets its caption, and each child goes through Translate_Childform,
            ' which also handles nested group boxes and menu strips.
            SetText(CAMView.GBEigenschaften)
            For Each childitem In CAMView.GBEigenschaften.Controls
                Translate_Childform(childitem)
            Next
            ' Only the caption of this group is set here; its controls are not visited.
            SetText(CAMView.GBKoordinaten)
            For Each oitem In CAMView.TSAnpassen.Items
                SetTooltip(oitem)
                SetText(oitem)
            Next
            For Each oitem In CAMView.TSAnsicht.Items
                SetTooltip(oitem)
                SetText(oitem)
            Next
            For Each oitem In CAMView.TSBearbeiten.Items
                SetTooltip(oitem)
                SetText(oitem)
            Next
            For Each oitem In CAMView.TSBemassung.Items
                SetTooltip(oitem)
                SetText(oitem)
            Next
            For Each oitem In CAMView.TSFile.Items
                SetTooltip(oitem)
                SetText(oitem)
            Next
            For Each oitem In CAMView.TSHintergrund.Items
                SetTooltip(oitem)
                SetText(oitem)
            Next
            For Each oitem In CAMView.TSPlatzieren.Items
                SetTooltip(oitem)
                SetText(oitem)
            Next
            For Each oitem In CAMView.TSPlatzieren.Items
                SetTooltip(oitem)
                SetText(oitem)
            Next
            For Each oitem In CAMView.TSZeichnen.Items
                SetTooltip(oitem)
                SetText(oitem)
            Next
            ' These forms may not exist yet, so each routine checks for Nothing first.
            Translate_DrawingProperties()
            Translate_CoordinateForm()
            Translate_ImportSettings()
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub
    ''' <summary>
    ''' GetText is called with an empty default to test whether a translation exists, so an
    ''' untranslated tag keeps the control's current text. For example, tag "T12" with no entry for
    ''' the language returns "" and the text stays unchanged.
    ''' </summary>
    Private Sub SetText(ByRef oitem As Object)
        Try
            If oitem.tag <> "" And oitem.tag IsNot Nothing Then
                If GetText(oitem.tag, "") <> "" Then
                    oitem.text = GetText(oitem.tag)
                End If
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern as SetText, but for ToolTipText. It is only called for menu and tool strip
    ''' items.
    ''' </summary>
    Private Sub SetTooltip(ByRef oitem As Object)
        Try
            If oitem.tag <> "" And oitem.tag IsNot Nothing Then
                If GetToolTip(oitem.tag, "") <> "" Then
                    oitem.tooltiptext = GetToolTip(oitem.tag)
                End If
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    Public Sub Translate_DrawingProperties()
        Try
            ' Covers the form's direct controls plus those inside gpText; other containers on the
            ' form are not visited.
            If CAMView.Drawform IsNot Nothing Then
                For Each oitem In CAMView.Drawform.Controls
                    SetText(oitem)
                Next
                For Each oitem In CAMView.Drawform.gpText.Controls
                    SetText(oitem)
                Next
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
    End Sub
    Public Sub Translate_CoordinateForm()
        Try
            If CAMView.Coordform IsNot Nothing Then
                For Each oitem In CAMView.Coordform.Controls
                    SetText(oitem)
                Next
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub
    Public Sub Translate_ImportSettings()
        Try
            If CAMView.Import_Esab_Essi IsNot Nothing Then
                For Each oitem In CAMView.Import_Esab_Essi.Controls
                    SetText(oitem)
                Next
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub

    ''' <summary>
    ''' Menu strips are handled two levels deep, and group boxes by recursion. The checks compare
    ''' exact type names, so a class derived from MenuStrip or GroupBox is not recognized.
    ''' </summary>
    Public Sub Translate_Childform(ByRef aForm As Object)
        Try
            If aForm IsNot Nothing Then
                For Each oitem In aForm.Controls
                    SetText(oitem)
                    If oitem.GetType.Name = "MenuStrip" Then
                        For Each citem In oitem.items
                            SetText(citem)
                            If citem.hasdropdownitems Then
                                For Each dropitem In citem.dropdownitems
                                    SetText(dropitem)
                                Next
                            End If
                        Next
                    End If
                    ' The labels of a group box get their texts as the group's own controls.
                    If oitem.GetType.Name = "GroupBox" Then Translate_Childform(oitem)
                Next
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try

    End Sub


    ''' <summary>
    ''' A blank or whitespace tag returns the default without touching the document. With tag "Open"
    ''' and language "EN", the path is "Translations/Open/EN" and the node's Text attribute is
    ''' returned. The tag goes into the XPath unescaped, so a tag that is not a valid element name
    ''' makes SelectSingleNode throw, and the default is returned after ErrorReporting.
    ''' </summary>
    Function GetText(ByVal TextNum As String, Optional ByVal Defaultvalue As String = "") As String
        Try
            If Trim(TextNum) = "" Then
                Return Defaultvalue
            End If
            If TextDoc Is Nothing Then
                InitTextDoc()
            End If
            If TextDoc IsNot Nothing Then
                If TextDoc.SelectSingleNode("Translations/" & TextNum & "/" & ActLanguage) IsNot Nothing Then
                    If TextDoc.SelectSingleNode("Translations/" & TextNum & "/" & ActLanguage).Attributes.GetNamedItem("Text") IsNot Nothing Then
                        Return TextDoc.SelectSingleNode("Translations/" & TextNum & "/" & ActLanguage).Attributes.GetNamedItem("Text").Value
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
        ' Reached when the document, the node or the attribute is missing, or a step failed.
        Return Defaultvalue

    End Function
    ''' <summary>
    ''' Identical lookup to GetText, but reads the Tooltip attribute instead of Text.
    ''' </summary>
    Function GetToolTip(ByVal TextNum As String, Optional ByVal Defaultvalue As String = "") As String
        Try
            If Trim(TextNum) = "" Then
                Return Defaultvalue
            End If
            If TextDoc Is Nothing Then
                InitTextDoc()
            End If
            If TextDoc IsNot Nothing Then
                If TextDoc.SelectSingleNode("Translations/" & TextNum & "/" & ActLanguage) IsNot Nothing Then
                    If TextDoc.SelectSingleNode("Translations/" & TextNum & "/" & ActLanguage).Attributes.GetNamedItem("Tooltip") IsNot Nothing Then
                        Return TextDoc.SelectSingleNode("Translations/" & TextNum & "/" & ActLanguage).Attributes.GetNamedItem("Tooltip").Value
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorReporting()
        End Try
        Return Defaultvalue
    End Function
End Module
