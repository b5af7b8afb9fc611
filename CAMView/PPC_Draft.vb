Public Class PPC_Draft
    Inherits PPC_Base_Model

    Public Sub New()
        ' A period is needed because fields in the file are separated by commas. A comma as
        ' decimal separator would split one number into two values and shift every later field.
        ' Init_Outputoptions sets the same value again.
        DecSeparator = "."
        ppcName = "PPC_Draft"
    End Sub

    ''' <summary>
    ''' Für einen neuen Postprozzessor müssen die Funktionen in dieser Region überschrieben werden.
    ''' Es muss ansonsten keine Änderung in der Bibliothek vorgenommen werden.
    ''' Nur in VarsPostP eventuell eigene dafür vorgesehene Variablen einrichten.
    ''' </summary>
    ''' <remarks>ANFANG REGION Functions to Override</remarks>
    '
    '-----------------------------------------------------------------------------
#Region "Functions to Override"
    '
    ''' <summary>
    ''' Init_DLG, Diese Prozedur Initialisiert das Eingabefenster nach Wünschen des     Post Programmierers.
    ''' So muss die Prozedur überschrieben werden. nachdem in dieser Sub alle syntaxen auf visible=FALSE
    ''' gestellt wurden, ist ein Neustückvorgang oder eine Programmübertragung auch nicht mehr möglich.
    ''' Weiters können noch zur Standart Dlg einiges noch zugefügt werden :
    ''' zB. dlg.visible=TRUE  ...
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Init_DLG(ByRef theDlgItems() As DlgItemClass)
        Dim i As Integer
        ' Only dialog items 0 to 9 are made visible. theDlgItems needs at least ten entries, or
        ' the loop throws IndexOutOfRangeException. Items from index 10 upward keep whatever state
        ' they had.
        For i = 0 To 9
            theDlgItems(i).visible = True
        Next i
    End Sub
    Public Overrides Sub Init_Licence()
        'Trumpf 3030 Export Licence
        aLicence = Licence.LicenceType.CAMVIEW_Export_Trumpf_3030
    End Sub
    Public Overrides Sub Init_Filetype()
        ' Text left of the bar is the label shown and text right of it is the pattern, as in a
        ' Windows Forms file dialog filter. More types would be added as further label|pattern
        ' pairs joined by a bar.
        aFiletype = "LST-Datei|*.lst"
    End Sub

    ''' <summary>
    ''' Init_Outputoptions, allgemeine Ausgabeketten der cad daten können hier Zusammengesetzt,
    ''' und gelesen werden
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub Init_Outputoptions()
        'Allgemeine Grafik Daten für den Post
        DecSeparator = "."
        ' All five coordinate kinds get absolute output and the same Exactness. X, Y, Z and the
        ' XC/YC values are therefore written alike; changing one alone makes them differ.
        TypeX_Coord.OutputType = [Vars].CoordOutputType.Absolute
        TypeY_Coord.OutputType = [Vars].CoordOutputType.Absolute
        TypeZ_Coord.OutputType = [Vars].CoordOutputType.Absolute
        TypeXC_Coord.OutputType = [Vars].CoordOutputType.Absolute
        TypeYC_Coord.OutputType = [Vars].CoordOutputType.Absolute

        TypeX_Coord.Exactness = 3
        TypeY_Coord.Exactness = 3
        TypeZ_Coord.Exactness = 3
        TypeXC_Coord.Exactness = 3
        TypeYC_Coord.Exactness = 3

        SpgType = CByte(Vars.SpgTypeType.Without_Punching_NoApSpindle)
        Punchtype = CByte(Vars.PunchtypeType.Nothing)
        SplitFullCircles = 2
    End Sub

    ''' <summary>
    ''' Writeheader ist die Kopfdatei des N/C Programms, vor der eigentlichen Datei
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub WriteHeader(ByRef Output As IO.StreamWriter)
        Output.WriteLine("BD")
        Output.WriteLine("SET_METRIC")
        Output.WriteLine("C")
        ' Every block has the same shape: the BEGIN line, C, ZA,MM with the field count, the MM
        ' lines, C, ZA,DA with the record count, the records, C, and the ENDE line. Each block in
        ' this header carries exactly one record.
        Output.WriteLine("BEGIN_EINRICHTEPLAN_INFO")
        Output.WriteLine("C")
        ' The number after ZA,MM is the count of MM field lines that follow. Here it is 28, for
        ' keys 10 to 280 in steps of 10. Adding or removing a field means changing this count and
        ' the matching value in the DA record.
        Output.WriteLine("ZA,MM,28")
        Output.WriteLine("MM,AT,1,  10,1,1,,'Maschine'                              ,,'',T")
        Output.WriteLine("MM,AT,1,  20,1,1,,'Typ'                                   ,,'',Z")
        Output.WriteLine("MM,AT,1,  30,1,1,,'Steuerung'                             ,,'',T")
        Output.WriteLine("MM,AT,1,  40,1,1,,'Variante'                              ,,'',Z")
        Output.WriteLine("MM,AT,1,  50,1,1,,'Firma'                                 ,,'',T")
        Output.WriteLine("MM,AT,1,  60,1,1,,'Programmnummer'                        ,,'',T")
        Output.WriteLine("MM,AT,1,  70,1,1,,'Bearbeiter'                            ,,'',T")
        Output.WriteLine("MM,AT,1,  80,1,1,,'Datum'                                 ,,'',T")
        Output.WriteLine("MM,AT,1,  90,1,1,,'Auftragsname'                          ,,'',T")
        Output.WriteLine("MM,AT,1, 100,1,1,,'Anzahl der Programmdurchlaeufe'        ,,'',Z")
        Output.WriteLine("MM,AT,1, 110,1,1,,'Tafelname'                             ,,'',T")
        Output.WriteLine("MM,AT,1, 120,1,1,,'Speicherbedarf'                        ,,'',Z")
        Output.WriteLine("MM,AT,1, 130,1,1,,'Material-ID'                           ,,'',T")
        Output.WriteLine("MM,AT,1, 140,1,1,,'Tafelgewicht'                          ,,'kg',Z")
        Output.WriteLine("MM,AT,1, 150,1,1,,'Maschinenzeit'                         ,,'min',Z")
        Output.WriteLine("MM,AT,1, 160,1,1,,'Bemerkung'                             ,,'',T")
        Output.WriteLine("MM,AT,1, 170,1,1,,'Flag Automatisiert'                    ,,'Bool',Z")
        Output.WriteLine("MM,AT,1, 180,1,1,,'Flag ToPsxxx-Programm'                 ,,'Bool',Z")
        Output.WriteLine("MM,AT,1, 190,1,1,,'Einrichteplanfilename'                 ,,'',T")
        Output.WriteLine("MM,AT,1, 200,1,1,,'Lagergutbezeichnung'                   ,,'',T")
        Output.WriteLine("MM,AT,1, 210,1,1,,'Palettierungsflag'                     ,,'Bool',Z")
        Output.WriteLine("MM,AT,1, 220,1,1,,'Palettierungmodus'                     ,,'',Z")
        Output.WriteLine("MM,AT,1, 230,1,1,,'Palette putzen'                        ,,'Bool',Z")
        Output.WriteLine("MM,AT,1, 240,1,1,,'Sauger putzen'                         ,,'Bool',Z")
        Output.WriteLine("MM,AT,1, 250,1,1,,'SystemPalletType'                      ,,'',T")
        Output.WriteLine("MM,AT,1, 260,1,1,,'Bearbeitungszeit PierceLine'           ,,'min',Z")
        Output.WriteLine("MM,AT,1, 270,1,1,,'Schneidlänge'                          ,,'mm',Z")
        Output.WriteLine("MM,AT,1, 280,1,1,,'viewer name machine'                   ,,'',T")
        Output.WriteLine("C")
        Output.WriteLine("ZA,DA,1")
        ' The DA record holds one value per MM field, in the same order. That is 28 values over
        ' this line and the two continuation lines, and the date is the eighth value, under
        ' 'Datum'. An empty place between two commas still counts as a value. Now is the local
        ' time at the moment the file is written, so two runs give different headers. The dots in
        ' "dd.MM.yyyy" are literal, so the culture does not change them.
        Output.WriteLine("DA,'L20',1,'Sin 840D',1,'RendaVan','14691',' ','" & Format(Now, "dd.MM.yyyy") & "',' ',1,")
        ' Lines beginning with an asterisk continue the record of the previous line, which ends on
        ' a comma. The file name is placed between single quotes, with any single quote in it
        ' written as an underscore, and with ".lst" appended.
        Output.WriteLine("*  '" & Replace([Vars].OriFilename, "'", "_") & ".lst',,'1.4301',4.00,")
        Output.WriteLine("*  13.34,'  ',0,1,'','',0,1,1,1,'',0,0,'TruLaser 3030 (L20)'")
        Output.WriteLine("C")
        Output.WriteLine("ENDE_EINRICHTEPLAN_INFO")
        '---------------------------------------------------------------------
        Output.WriteLine("C")
        Output.WriteLine("BEGIN_PROGRAM_PROPERTIES")
        Output.WriteLine("C")
        ' Three fields, so the DA line below carries three values: 0, 3 and 0.
        Output.WriteLine("ZA,MM,3")
        Output.WriteLine("MM,AT,1,  10,1,1,,'Sync Data Change Pierce To Cut'        ,,'',Z")
        Output.WriteLine("MM,AT,1,  20,1,1,,'ProgramType'                           ,,'',Z")
        Output.WriteLine("MM,AT,1,  80,1,1,,'FluidSprayMode'                        ,,'',Z")
        Output.WriteLine("C")
        Output.WriteLine("ZA,DA,1")
        Output.WriteLine("DA,0,3,0")
        Output.WriteLine("C")
        Output.WriteLine("ENDE_PROGRAM_PROPERTIES")
        '---------------------------------------------------------------------
        Output.WriteLine("C")
        Output.WriteLine("BEGIN_SHEET_TECH")
        Output.WriteLine("C")
        ' Ten fields, from key 10 to key 290. The record below lists ten values in the same order:
        ' the identifier first, then the X, Y and Z sheet sizes.
        Output.WriteLine("ZA,MM,10")
        Output.WriteLine("MM,AT,1,  10,1,1,,'Tabellenidentifikator'                 ,,'',T")
        Output.WriteLine("MM,AT,1,  20,1,1,,'Blechmass X'                           ,,'mm',Z")
        Output.WriteLine("MM,AT,1,  30,1,1,,'Blechmass Y'                           ,,'mm',Z")
        Output.WriteLine("MM,AT,1,  40,1,1,,'Blechmass Z'                           ,,'mm',Z")
        Output.WriteLine("MM,AT,1, 200,1,1,,'TRUMPF-Kennung'                        ,,'',Z")
        Output.WriteLine("MM,AT,1, 220,1,1,,'Blechmass X real'                      ,,'mm',Z")
        Output.WriteLine("MM,AT,1, 230,1,1,,'Blechmass Y real'                      ,,'mm',Z")
        Output.WriteLine("MM,AT,1, 240,1,1,,'Materialkennung'                       ,,'',T")
        Output.WriteLine("MM,AT,1, 260,1,1,,'Werkstoffdichte'                       ,,'kg/dm3',Z")
        Output.WriteLine("MM,AT,1, 290,1,1,,'Werkstoffkennung'                      ,,'',T")
        Output.WriteLine("C")
        Output.WriteLine("ZA,DA,1")
        ' These sheet values are fixed and do not come from the drawing. The same 500.00 pair
        ' appears again as the maximum X and Y positions in the SHEET_LOAD record.
        Output.WriteLine("DA,'SHT-1',500.00,500.00,2.00,1,500.00,500.00,'1.4301-20',8.000,'1.4301'")
        Output.WriteLine("C")
        Output.WriteLine("ENDE_SHEET_TECH")
        '---------------------------------------------------------------------
        Output.WriteLine("C")
        Output.WriteLine("BEGIN_SHEET_LOAD")
        Output.WriteLine("C")
        ' There are 24 fields. The record below has 24 values over two lines: twenty on the first
        ' line and four on the continuation.
        Output.WriteLine("ZA,MM,24")
        Output.WriteLine("MM,AT,1,  10,1,1,,'Tabellenidentifikator'                 ,,'',T")
        Output.WriteLine("MM,AT,1,  70,1,1,,'TRUMPF-Kennung'                        ,,'',Z")
        Output.WriteLine("MM,AT,1, 100,1,1,,'maximale Bearbeitungsposition X'       ,,'mm',Z")
        Output.WriteLine("MM,AT,1, 110,1,1,,'maximale Bearbeitungsposition Y'       ,,'mm',Z")
        Output.WriteLine("MM,AT,1, 500,1,1,,'Beladegeraet'                          ,,'',Z")
        Output.WriteLine("MM,AT,1, 520,1,1,,'LIFT_SAUGERGRUPPE_1'                   ,,'',Z")
        Output.WriteLine("MM,AT,1, 530,1,1,,'LIFT_SAUGERGRUPPE_2'                   ,,'',Z")
        Output.WriteLine("MM,AT,1, 540,1,1,,'LIFT_SAUGERGRUPPE_3'                   ,,'',Z")
        Output.WriteLine("MM,AT,1, 550,1,1,,'LIFT_SAUGERGRUPPE_4'                   ,,'',Z")
        Output.WriteLine("MM,AT,1, 580,1,1,,'Lift Doppelblechdet aktiv'             ,,'Bool',Z")
        Output.WriteLine("MM,AT,1, 590,1,1,,'Lift abschaelen'                       ,,'Bool',Z")
        Output.WriteLine("MM,AT,1, 620,1,1,,'Blechanschlag'                         ,,'',Z")
        Output.WriteLine("MM,AT,1, 630,1,1,,'Blechlage vermessen'                   ,,'',Z")
        Output.WriteLine("MM,AT,1, 640,1,1,,'Messbereich X'                         ,,'mm',Z")
        Output.WriteLine("MM,AT,1, 650,1,1,,'Messbereich Y'                         ,,'mm',Z")
        Output.WriteLine("MM,AT,1, 660,1,1,,'Kalibrierung'                          ,,'Bool',Z")
        Output.WriteLine("MM,AT,1, 690,1,1,,'Palettenwechselart'                    ,,'',Z")
        Output.WriteLine("MM,AT,1, 700,1,1,,'Messecke'                              ,,'',Z")
        Output.WriteLine("MM,AT,1, 720,1,1,,'Spreizmagnet (Lift)'                   ,,'Bool',Z")
        Output.WriteLine("MM,AT,1, 730,1,1,,'Drehzylinder  (Lift)'                  ,,'Bool',Z")
        Output.WriteLine("MM,AT,1, 810,1,1,,'Einzelsaugeranwahl'                    ,,'',Z")
        Output.WriteLine("MM,AT,1, 820,1,1,,'Blech beim Beladen ausrichten'         ,,'',Z")
        Output.WriteLine("MM,AT,1, 830,1,1,,'Codierung Einzelsauger 1'              ,,'',T")
        Output.WriteLine("MM,AT,1, 840,1,1,,'Codierung Einzelsauger 2'              ,,'',T")
        Output.WriteLine("C")
        Output.WriteLine("ZA,DA,1")
        ' The line ends on a comma because the record carries on in the asterisk line below.
        Output.WriteLine("DA,'SHL-1',1,500.00,500.00,11,0,0,0,0,0,0,1,1,100.00,100.00,1,1,1,0,1,")
        Output.WriteLine("*  0,0,'00000000','00000000'")
        Output.WriteLine("C")
        Output.WriteLine("ENDE_SHEET_LOAD")
        '---------------------------------------------------------------------
        Output.WriteLine("C")
        Output.WriteLine("BEGIN_LTT_CALLS")
        Output.WriteLine("C")
        Output.WriteLine("ZA,MM,1")
        Output.WriteLine("MM,AT,1,  10,1,1,,'Tabellenidentifikator'                 ,,'',T")
        Output.WriteLine("C")
        Output.WriteLine("ZA,DA,1")
        Output.WriteLine("DA,'SS020MD0-N2H0-10-2'")
        Output.WriteLine("C")
        Output.WriteLine("ENDE_LTT_CALLS")
        '---------------------------------------------------------------------
        Output.WriteLine("C")
        Output.WriteLine("BEGIN_MICROJOINT")
        Output.WriteLine("C")
        ' Twelve fields, so the MIJO-1 record carries twelve values, the identifier included.
        Output.WriteLine("ZA,MM,12")
        Output.WriteLine("MM,AT,1,  10,1,1,,'Tabellenidentifikator'                 ,,'',T")
        Output.WriteLine("MM,AT,1, 100,1,1,,'programmierte Microjoints aktiv'       ,,'Bool',Z")
        Output.WriteLine("MM,AT,1, 110,1,1,,'automatische Microjoints aktiv'        ,,'Bool',Z")
        Output.WriteLine("MM,AT,1, 120,1,1,,'Microjointbreite kleine Kontur'        ,,'mm',Z")
        Output.WriteLine("MM,AT,1, 130,1,1,,'Microjointbreite mittlere Kontur'      ,,'mm',Z")
        Output.WriteLine("MM,AT,1, 140,1,1,,'Microjointbreite grosse Kontur'        ,,'mm',Z")
        Output.WriteLine("MM,AT,1, 150,1,1,,'Konturausdehn. min X auto. MJ'         ,,'mm',Z")
        Output.WriteLine("MM,AT,1, 160,1,1,,'Konturausdehn. max X autom. MJ'        ,,'mm',Z")
        Output.WriteLine("MM,AT,1, 170,1,1,,'Konturausdehn. min Y autom. MJ'        ,,'mm',Z")
        Output.WriteLine("MM,AT,1, 180,1,1,,'Konturausdehn. max Y autom. MJ'        ,,'mm',Z")
        Output.WriteLine("MM,AT,1, 190,1,1,,'Einstechart nach Microjoint'           ,,'',Z")
        Output.WriteLine("MM,AT,1, 500,1,1,,'TRUMPF-Kennung'                        ,,'',Z")
        Output.WriteLine("C")
        Output.WriteLine("ZA,DA,1")
        Output.WriteLine("DA,'MIJO-1',1,0,0.7,0.7,0.7,-1,-1,-1,-1,10,1")
        Output.WriteLine("C")
        Output.WriteLine("ENDE_MICROJOINT")
        '---------------------------------------------------------------------

        Output.WriteLine("C")
        Output.WriteLine("BEGIN_PROGRAMM")
        Output.WriteLine("C")
        Output.WriteLine("ZA,MM,5")
        Output.WriteLine("MM,AT,1,  10,1,1,,'Programmnummer'                        ,,'',T")
        Output.WriteLine("MM,AT,1,  20,1,1,,'Programmtyp'                           ,,'',T")
        Output.WriteLine("MM,AT,1,  30,1,1,,'Bemerkung'                             ,,'',T")
        Output.WriteLine("MM,AT,1,  40,1,1,,'Bearbeitungszeit'                      ,,'min',Z")
        Output.WriteLine("MM,AT,1,  50,1,1,,'Dateityp'                              ,,'',T")
        Output.WriteLine("C")
    End Sub

    ''' <summary>
    ''' WriteFooter ist die Fusszeile des N/C Programms, als letzte Zeile
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub WriteFooter(ByRef Output As IO.StreamWriter)
        ' This is the last line of the file. Like the other marker lines written here, it begins
        ' with a semicolon.
        Output.WriteLine(";Footer End Programm by RendaVan LX_CAMVIEW")
    End Sub

    ''' <summary>
    ''' WriteMainBeforeSub ist die Zeilen vor dem Unterprogrammaufruf
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub WriteMainBeforeSub(ByRef Output As IO.StreamWriter)
        Output.WriteLine("; Mainpgm before Subpgm")
    End Sub

    ''' <summary>
    ''' Start_Subprogram ist in diesem Teil die Eigentliche Geometrieberechnung und Umrechnung
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Start_Subprogram(ByRef Output As IO.StreamWriter)
        Output.WriteLine("; Start Subpgm")
    End Sub

    ''' <summary>
    ''' End_Subprogram ist in diesem Teil die Eigentliche Geometrieberechnung und Umrechnung
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub End_Subprogram(ByRef Output As IO.StreamWriter)
        Output.WriteLine("; End Subpgm")
    End Sub

    ''' <summary>
    ''' WriteMainAfterSub ist die Zeilen nach dem Unterprogrammaufruf
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub WriteMainAfterSub(ByRef Output As IO.StreamWriter)
        Output.WriteLine("; Mainpgm After Subpgm")
    End Sub

    ''' <summary>
    ''' Before_Rapid_Position, vor der berechnet vordefinierten Bewegung kann eine Syntaxen
    ''' eingegeben oder berechnet werden.
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Before_Rapid_Position(ByRef Output As IO.StreamWriter)
    End Sub
    ''' <summary>
    ''' Rapid_Position, Generiert die Syntaxen für die vorbereitete Jetzposition
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Rapid_Position(ByRef Output As IO.StreamWriter)
        ' Rapid and punch positions pass True to GetDinPos and machining passes False. The
        ' returned line is written unchanged, with nothing added before or after it.
        Output.WriteLine(GetDinPos(True))
    End Sub
    ''' <summary>
    ''' Nach der vordefinierten Bewegung kann eine weitere Syntaxen
    ''' eingegeben werden.
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub After_Rapid_Position(ByRef Output As IO.StreamWriter)
    End Sub
    ''' <summary>
    ''' Vor der berechnet vordefinierten Bewegung kann eine Syntaxen
    ''' eingegeben oder berechnet werden.
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Before_Machining_Position(ByRef Output As IO.StreamWriter)
    End Sub
    ''' <summary>
    ''' Generiert die Syntaxen für die vorbereitete Jetzposition
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Machining_Position(ByRef Output As IO.StreamWriter)
        Output.WriteLine(GetDinPos(False))
    End Sub
    ''' <summary>
    ''' Nach der vordefinierten Bewegung kann eine weitere Syntaxen
    ''' eingegeben werden.
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub After_Machining_Position(ByRef Output As IO.StreamWriter)
    End Sub
    ''' <summary>
    ''' Vor der vordefinierten Bewegung kann eine Syntaxen
    ''' eingegeben werden.
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Before_Punch_Position(ByRef Output As IO.StreamWriter)
    End Sub
    ''' <summary>
    ''' Generiert die Syntaxen für die vorbereitete Jetzposition
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Punch_Position(ByRef Output As IO.StreamWriter)
        Output.WriteLine(GetDinPos(True))
    End Sub
    ''' <summary>
    ''' Nach der vordefinierten Bewegung kann eine weitere Syntaxen
    ''' eingegeben werden.
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub After_Punch_Position(ByRef Output As IO.StreamWriter)
    End Sub

    ''' <summary>
    ''' Schaltet den Postprozessor auf Bearbeitungsmode
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Switch_Machining_On(ByRef Output As IO.StreamWriter)
        Output.WriteLine("M20")
    End Sub
    Public Overrides Sub Switch_Machining_Off(ByRef Output As IO.StreamWriter)
        Output.WriteLine("M21")
    End Sub
    Public Overrides Sub Switch_Punching_On(ByRef Output As IO.StreamWriter)
        Output.WriteLine("; Start Punching")
    End Sub
    ''' <summary>
    ''' Beendet den Stanzvorgang
    ''' </summary>
    ''' <param name="Output"></param>
    ''' <remarks></remarks>
    Public Overrides Sub Switch_Punching_Off(ByRef Output As IO.StreamWriter)
        Output.WriteLine("; Stop Machining")
    End Sub

#End Region
    ''' <remarks>ENDE REGION Functions to Override</remarks>

End Class
