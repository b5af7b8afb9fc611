Partial Class CAMView
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CAMView))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NeuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OeffnenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpeichernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpeichernUnterToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DruckenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstimationToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem56 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportdefinitionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsabEssi1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsabEssi2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsabEssi3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsabEssi4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsabEssi5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsabEssi6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsabEssi7ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsabEssi8ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EsabEssi9ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MesserDinToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.BeendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolstripAnzeigenausblendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HilfeToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnsichtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZoomToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EinpassenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolstripAnzeigenausblendenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BearbeitenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AuswahlToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RückgängigToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WiederherstellenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.LöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.AuswahlPunktToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AuswahlEckpunktToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AuswahlElementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AuswahlKonturToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolstripAnzeigenausblendenToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HintergrundToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FilterToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KonturenErkennenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StanzbildToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GravurbildErzeugenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnzeigenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerbergenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SkalierenHintergrund = New System.Windows.Forms.ToolStripMenuItem()
        Me.BildZerteilenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CutoutsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FarbdefinitionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolstripAnzeigenausblendenToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HilfeToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZeichnenToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RechteckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PolylinieToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KurveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PolykurveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KreisMittelpunktToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KreisMittelpunktRadiusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Kreis3PunkteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Kreisbogen3PunkteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BarcodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BlockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolstripAnzeigenausblendenToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HilfeToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnpassenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RundenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerlängernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DehnenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AdditionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SubtraktionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SkalierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolstripAnzeigenausblendenToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PlatzierungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KopierenVerschiebenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerschiebenAufUrsprungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutomatischAufUrsprungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MinimaleHöheToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolstripAnzeigenausblendenToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BemassungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinearToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HorizToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VertikalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WinkelToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RadiusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElementToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KommentarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolstripAnzeigenausblendenToolStripMenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FertigungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AxixToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SequenzoptimierungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DxfExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DinExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MorbidelliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SCMTria7500700010500ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HolzherHopsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HomagWoodWopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MakaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReichenbacherToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RANC3MToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TrumpfT3030ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NCFRSEigenbauToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalberaCutE540ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HilfeToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DxfExport2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachineConfigurationsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig1ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig2ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig3ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig4ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig5ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig6ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig7ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig8ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig9ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig10ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig11ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig12ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig13ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig14ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig15ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig16ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig17ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig18ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig19ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig20ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig21ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig22ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig23ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig24ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig25ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig26ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig27ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig28ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig29ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig30ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpracheToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeutschToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NederlandsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TurkeyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Calbera1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Calbera2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Calbera3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Calbera4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SuperBatchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DorveTia1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BatchShapeDemoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShapesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DorveTia_KugelfraeserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DorveTia_SchaftfräserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DorveTia_TorusfräserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DorveTia_FasenfräserToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DorveTia_VerlängerungToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DemoShapesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RechteckToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.KreisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DreieckToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpezialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HilfeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ÜberToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ÜberToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CAMViewImWebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LizenzAnfordernToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LizenzInstallierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntersectToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MaschinenkonfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig4ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig5ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig6ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig7ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig8ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig9ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig10ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig11ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig12ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig13ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig14ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig15ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig16ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig17ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig18ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig19ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig20ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig21ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig22ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig23ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig24ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig25ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig26ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig27ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig28ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig29ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MachConfig30ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HintergrundZuschneidenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SCMTriaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TürkToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EstimationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSFile = New System.Windows.Forms.ToolStrip()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem55 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripContainer1 = New System.Windows.Forms.ToolStripContainer()
        Me.ToolStripContainer3 = New System.Windows.Forms.ToolStripContainer()
        Me.VScrollBar1 = New System.Windows.Forms.VScrollBar()
        Me.ToolStripContainer2 = New System.Windows.Forms.ToolStripContainer()
        Me.HScrollBar1 = New System.Windows.Forms.HScrollBar()
        Me.StatusPanel = New System.Windows.Forms.ToolStripContainer()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.PBDraw = New System.Windows.Forms.PictureBox()
        Me.PropertiePanel = New System.Windows.Forms.ToolStripContainer()
        Me.GBEigenschaften = New System.Windows.Forms.GroupBox()
        Me.GBKoordinaten = New System.Windows.Forms.GroupBox()
        Me.TSAnpassen = New System.Windows.Forms.ToolStrip()
        Me.ToolStripMenuItem37 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem38 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem39 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem40 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem41 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem42 = New System.Windows.Forms.ToolStripButton()
        Me.TSBearbeiten = New System.Windows.Forms.ToolStrip()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem18 = New System.Windows.Forms.ToolStripButton()
        Me.TSBemassung = New System.Windows.Forms.ToolStrip()
        Me.ToolStripMenuItem47 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem48 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem49 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem50 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem51 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem52 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem53 = New System.Windows.Forms.ToolStripButton()
        Me.TSZeichnen = New System.Windows.Forms.ToolStrip()
        Me.ToolStripMenuItem26 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem27 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem30 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem31 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem32 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem33 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem34 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem35 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem36 = New System.Windows.Forms.ToolStripButton()
        Me.TSHintergrund = New System.Windows.Forms.ToolStrip()
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem23 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem24 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem25 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem54 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSPlatzieren = New System.Windows.Forms.ToolStrip()
        Me.ToolStripMenuItem43 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem44 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem45 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem46 = New System.Windows.Forms.ToolStripButton()
        Me.TSAnsicht = New System.Windows.Forms.ToolStrip()
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripButton()
        Me.BottomToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.TopToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.RightToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.LeftToolStripPanel = New System.Windows.Forms.ToolStripPanel()
        Me.ContentPanel = New System.Windows.Forms.ToolStripContentPanel()
        Me.FileOpen = New System.Windows.Forms.OpenFileDialog()
        Me.FileSave = New System.Windows.Forms.SaveFileDialog()
        Me.MenuStrip1.SuspendLayout()
        Me.TSFile.SuspendLayout()
        Me.ToolStripContainer1.ContentPanel.SuspendLayout()
        Me.ToolStripContainer1.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainer1.SuspendLayout()
        Me.ToolStripContainer3.ContentPanel.SuspendLayout()
        Me.ToolStripContainer3.SuspendLayout()
        Me.ToolStripContainer2.ContentPanel.SuspendLayout()
        Me.ToolStripContainer2.SuspendLayout()
        Me.StatusPanel.ContentPanel.SuspendLayout()
        Me.StatusPanel.SuspendLayout()
        CType(Me.PBDraw, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PropertiePanel.ContentPanel.SuspendLayout()
        Me.PropertiePanel.SuspendLayout()
        Me.TSAnpassen.SuspendLayout()
        Me.TSBearbeiten.SuspendLayout()
        Me.TSBemassung.SuspendLayout()
        Me.TSZeichnen.SuspendLayout()
        Me.TSHintergrund.SuspendLayout()
        Me.TSPlatzieren.SuspendLayout()
        Me.TSAnsicht.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Dock = System.Windows.Forms.DockStyle.None
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.AnsichtToolStripMenuItem, Me.BearbeitenToolStripMenuItem, Me.HintergrundToolStripMenuItem1, Me.ZeichnenToolStripMenuItem1, Me.AnpassenToolStripMenuItem, Me.PlatzierungToolStripMenuItem, Me.BemassungToolStripMenuItem, Me.FertigungToolStripMenuItem, Me.MachineConfigurationsToolStripMenuItem, Me.SpracheToolStripMenuItem, Me.BatchToolStripMenuItem, Me.ShapesToolStripMenuItem, Me.HilfeToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1006, 24)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NeuToolStripMenuItem, Me.OeffnenToolStripMenuItem, Me.SpeichernToolStripMenuItem, Me.SpeichernUnterToolStripMenuItem1, Me.DruckenToolStripMenuItem, Me.EstimationToolStripMenuItem2, Me.ToolStripMenuItem56, Me.ImportdefinitionToolStripMenuItem, Me.ToolStripSeparator1, Me.BeendenToolStripMenuItem, Me.ToolstripAnzeigenausblendenToolStripMenuItem, Me.HilfeToolStripMenuItem2})
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        Me.DateiToolStripMenuItem.Size = New System.Drawing.Size(46, 20)
        Me.DateiToolStripMenuItem.Tag = "_1000_000"
        Me.DateiToolStripMenuItem.Text = "Datei"
        '
        'NeuToolStripMenuItem
        '
        Me.NeuToolStripMenuItem.Image = CType(resources.GetObject("NeuToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NeuToolStripMenuItem.Name = "NeuToolStripMenuItem"
        Me.NeuToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.NeuToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.NeuToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.NeuToolStripMenuItem.Tag = "_1000_001"
        Me.NeuToolStripMenuItem.Text = "Neu"
        '
        'OeffnenToolStripMenuItem
        '
        Me.OeffnenToolStripMenuItem.Image = CType(resources.GetObject("OeffnenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OeffnenToolStripMenuItem.Name = "OeffnenToolStripMenuItem"
        Me.OeffnenToolStripMenuItem.ShortcutKeyDisplayString = ""
        Me.OeffnenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OeffnenToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.OeffnenToolStripMenuItem.Tag = "_1000_002"
        Me.OeffnenToolStripMenuItem.Text = "Öffnen"
        '
        'SpeichernToolStripMenuItem
        '
        Me.SpeichernToolStripMenuItem.Image = CType(resources.GetObject("SpeichernToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SpeichernToolStripMenuItem.Name = "SpeichernToolStripMenuItem"
        Me.SpeichernToolStripMenuItem.ShortcutKeyDisplayString = "Strg+S"
        Me.SpeichernToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SpeichernToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.SpeichernToolStripMenuItem.Tag = "_1000_003"
        Me.SpeichernToolStripMenuItem.Text = "Speichern"
        '
        'SpeichernUnterToolStripMenuItem1
        '
        Me.SpeichernUnterToolStripMenuItem1.Image = CType(resources.GetObject("SpeichernUnterToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.SpeichernUnterToolStripMenuItem1.Name = "SpeichernUnterToolStripMenuItem1"
        Me.SpeichernUnterToolStripMenuItem1.ShortcutKeyDisplayString = ""
        Me.SpeichernUnterToolStripMenuItem1.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt) _
            Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SpeichernUnterToolStripMenuItem1.Size = New System.Drawing.Size(222, 22)
        Me.SpeichernUnterToolStripMenuItem1.Tag = "_1000_004"
        Me.SpeichernUnterToolStripMenuItem1.Text = "Speichern unter"
        '
        'DruckenToolStripMenuItem
        '
        Me.DruckenToolStripMenuItem.Image = My.Resources.Resources.Print
        Me.DruckenToolStripMenuItem.Name = "DruckenToolStripMenuItem"
        Me.DruckenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.DruckenToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.DruckenToolStripMenuItem.Tag = "_1000_010"
        Me.DruckenToolStripMenuItem.Text = "Drucken"
        '
        'EstimationToolStripMenuItem2
        '
        Me.EstimationToolStripMenuItem2.Image = My.Resources.Resources.Report
        Me.EstimationToolStripMenuItem2.Name = "EstimationToolStripMenuItem2"
        Me.EstimationToolStripMenuItem2.Size = New System.Drawing.Size(222, 22)
        Me.EstimationToolStripMenuItem2.Tag = "_1000_008"
        Me.EstimationToolStripMenuItem2.Text = "Estimation"
        '
        'ToolStripMenuItem56
        '
        Me.ToolStripMenuItem56.Image = My.Resources.Resources.Text
        Me.ToolStripMenuItem56.Name = "ToolStripMenuItem56"
        Me.ToolStripMenuItem56.Size = New System.Drawing.Size(222, 22)
        Me.ToolStripMenuItem56.Tag = "_1000_009"
        Me.ToolStripMenuItem56.Text = "Schriftart auswählen"
        '
        'ImportdefinitionToolStripMenuItem
        '
        Me.ImportdefinitionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EsabEssi1ToolStripMenuItem, Me.EsabEssi2ToolStripMenuItem, Me.EsabEssi3ToolStripMenuItem, Me.EsabEssi4ToolStripMenuItem, Me.EsabEssi5ToolStripMenuItem, Me.EsabEssi6ToolStripMenuItem, Me.EsabEssi7ToolStripMenuItem, Me.EsabEssi8ToolStripMenuItem, Me.EsabEssi9ToolStripMenuItem, Me.MesserDinToolStripMenuItem})
        Me.ImportdefinitionToolStripMenuItem.Image = My.Resources.Resources.Import
        Me.ImportdefinitionToolStripMenuItem.Name = "ImportdefinitionToolStripMenuItem"
        Me.ImportdefinitionToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.ImportdefinitionToolStripMenuItem.Text = "Importdefinition"
        '
        'EsabEssi1ToolStripMenuItem
        '
        Me.EsabEssi1ToolStripMenuItem.Image = My.Resources.Resources.Import
        Me.EsabEssi1ToolStripMenuItem.Name = "EsabEssi1ToolStripMenuItem"
        Me.EsabEssi1ToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.EsabEssi1ToolStripMenuItem.Text = "Esab_Essi1"
        '
        'EsabEssi2ToolStripMenuItem
        '
        Me.EsabEssi2ToolStripMenuItem.Image = My.Resources.Resources.Import
        Me.EsabEssi2ToolStripMenuItem.Name = "EsabEssi2ToolStripMenuItem"
        Me.EsabEssi2ToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.EsabEssi2ToolStripMenuItem.Text = "Esab_Essi2"
        '
        'EsabEssi3ToolStripMenuItem
        '
        Me.EsabEssi3ToolStripMenuItem.Image = My.Resources.Resources.Import
        Me.EsabEssi3ToolStripMenuItem.Name = "EsabEssi3ToolStripMenuItem"
        Me.EsabEssi3ToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.EsabEssi3ToolStripMenuItem.Text = "Esab_Essi3"
        '
        'EsabEssi4ToolStripMenuItem
        '
        Me.EsabEssi4ToolStripMenuItem.Image = My.Resources.Resources.Import
        Me.EsabEssi4ToolStripMenuItem.Name = "EsabEssi4ToolStripMenuItem"
        Me.EsabEssi4ToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.EsabEssi4ToolStripMenuItem.Text = "Esab_Essi4"
        '
        'EsabEssi5ToolStripMenuItem
        '
        Me.EsabEssi5ToolStripMenuItem.Image = My.Resources.Resources.Import
        Me.EsabEssi5ToolStripMenuItem.Name = "EsabEssi5ToolStripMenuItem"
        Me.EsabEssi5ToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.EsabEssi5ToolStripMenuItem.Text = "Esab_Essi5"
        '
        'EsabEssi6ToolStripMenuItem
        '
        Me.EsabEssi6ToolStripMenuItem.Image = My.Resources.Resources.Import
        Me.EsabEssi6ToolStripMenuItem.Name = "EsabEssi6ToolStripMenuItem"
        Me.EsabEssi6ToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.EsabEssi6ToolStripMenuItem.Text = "Esab_Essi6"
        '
        'EsabEssi7ToolStripMenuItem
        '
        Me.EsabEssi7ToolStripMenuItem.Image = My.Resources.Resources.Import
        Me.EsabEssi7ToolStripMenuItem.Name = "EsabEssi7ToolStripMenuItem"
        Me.EsabEssi7ToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.EsabEssi7ToolStripMenuItem.Text = "Esab_Essi7"
        '
        'EsabEssi8ToolStripMenuItem
        '
        Me.EsabEssi8ToolStripMenuItem.Image = My.Resources.Resources.Import
        Me.EsabEssi8ToolStripMenuItem.Name = "EsabEssi8ToolStripMenuItem"
        Me.EsabEssi8ToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.EsabEssi8ToolStripMenuItem.Text = "Esab_Essi8"
        '
        'EsabEssi9ToolStripMenuItem
        '
        Me.EsabEssi9ToolStripMenuItem.Image = My.Resources.Resources.Import
        Me.EsabEssi9ToolStripMenuItem.Name = "EsabEssi9ToolStripMenuItem"
        Me.EsabEssi9ToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.EsabEssi9ToolStripMenuItem.Text = "Esab_Essi9"
        '
        'MesserDinToolStripMenuItem
        '
        Me.MesserDinToolStripMenuItem.Image = My.Resources.Resources.Import
        Me.MesserDinToolStripMenuItem.Name = "MesserDinToolStripMenuItem"
        Me.MesserDinToolStripMenuItem.Size = New System.Drawing.Size(140, 22)
        Me.MesserDinToolStripMenuItem.Text = "Messer_Din1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(219, 6)
        '
        'BeendenToolStripMenuItem
        '
        Me.BeendenToolStripMenuItem.Image = CType(resources.GetObject("BeendenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.BeendenToolStripMenuItem.Name = "BeendenToolStripMenuItem"
        Me.BeendenToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.BeendenToolStripMenuItem.Tag = "_1000_005"
        Me.BeendenToolStripMenuItem.Text = "Beenden"
        '
        'ToolstripAnzeigenausblendenToolStripMenuItem
        '
        Me.ToolstripAnzeigenausblendenToolStripMenuItem.Name = "ToolstripAnzeigenausblendenToolStripMenuItem"
        Me.ToolstripAnzeigenausblendenToolStripMenuItem.Size = New System.Drawing.Size(222, 22)
        Me.ToolstripAnzeigenausblendenToolStripMenuItem.Tag = "_1000_006"
        Me.ToolstripAnzeigenausblendenToolStripMenuItem.Text = "Toolbar ein/ausblenden"
        '
        'HilfeToolStripMenuItem2
        '
        Me.HilfeToolStripMenuItem2.Name = "HilfeToolStripMenuItem2"
        Me.HilfeToolStripMenuItem2.Size = New System.Drawing.Size(222, 22)
        Me.HilfeToolStripMenuItem2.Tag = "_1000_007"
        Me.HilfeToolStripMenuItem2.Text = "Hilfe"
        Me.HilfeToolStripMenuItem2.Visible = False
        '
        'AnsichtToolStripMenuItem
        '
        Me.AnsichtToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZoomToolStripMenuItem, Me.ZoomToolStripMenuItem1, Me.EinpassenToolStripMenuItem, Me.ToolstripAnzeigenausblendenToolStripMenuItem1})
        Me.AnsichtToolStripMenuItem.Name = "AnsichtToolStripMenuItem"
        Me.AnsichtToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Oemplus), System.Windows.Forms.Keys)
        Me.AnsichtToolStripMenuItem.Size = New System.Drawing.Size(59, 20)
        Me.AnsichtToolStripMenuItem.Tag = "_1010_000"
        Me.AnsichtToolStripMenuItem.Text = "Ansicht"
        '
        'ZoomToolStripMenuItem
        '
        Me.ZoomToolStripMenuItem.Image = CType(resources.GetObject("ZoomToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ZoomToolStripMenuItem.Name = "ZoomToolStripMenuItem"
        Me.ZoomToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ZoomToolStripMenuItem.Tag = "_1010_001"
        Me.ZoomToolStripMenuItem.Text = "Zoom +"
        '
        'ZoomToolStripMenuItem1
        '
        Me.ZoomToolStripMenuItem1.Image = CType(resources.GetObject("ZoomToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.ZoomToolStripMenuItem1.Name = "ZoomToolStripMenuItem1"
        Me.ZoomToolStripMenuItem1.Size = New System.Drawing.Size(198, 22)
        Me.ZoomToolStripMenuItem1.Tag = "_1010_002"
        Me.ZoomToolStripMenuItem1.Text = "Zoom -"
        '
        'EinpassenToolStripMenuItem
        '
        Me.EinpassenToolStripMenuItem.Image = CType(resources.GetObject("EinpassenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.EinpassenToolStripMenuItem.Name = "EinpassenToolStripMenuItem"
        Me.EinpassenToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.EinpassenToolStripMenuItem.Tag = "_1010_003"
        Me.EinpassenToolStripMenuItem.Text = "Einpassen"
        '
        'ToolstripAnzeigenausblendenToolStripMenuItem1
        '
        Me.ToolstripAnzeigenausblendenToolStripMenuItem1.Name = "ToolstripAnzeigenausblendenToolStripMenuItem1"
        Me.ToolstripAnzeigenausblendenToolStripMenuItem1.Size = New System.Drawing.Size(198, 22)
        Me.ToolstripAnzeigenausblendenToolStripMenuItem1.Tag = "_1000_006"
        Me.ToolstripAnzeigenausblendenToolStripMenuItem1.Text = "Toolbar ein/ausblenden"
        '
        'BearbeitenToolStripMenuItem
        '
        Me.BearbeitenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AuswahlToolStripMenuItem, Me.RückgängigToolStripMenuItem, Me.WiederherstellenToolStripMenuItem, Me.ToolStripSeparator2, Me.LöschenToolStripMenuItem, Me.ToolStripSeparator3, Me.AuswahlPunktToolStripMenuItem, Me.AuswahlEckpunktToolStripMenuItem, Me.AuswahlElementToolStripMenuItem, Me.AuswahlKonturToolStripMenuItem, Me.ToolstripAnzeigenausblendenToolStripMenuItem2})
        Me.BearbeitenToolStripMenuItem.Name = "BearbeitenToolStripMenuItem"
        Me.BearbeitenToolStripMenuItem.Size = New System.Drawing.Size(75, 20)
        Me.BearbeitenToolStripMenuItem.Tag = "_1020_000"
        Me.BearbeitenToolStripMenuItem.Text = "Bearbeiten"
        '
        'AuswahlToolStripMenuItem
        '
        Me.AuswahlToolStripMenuItem.Image = My.Resources.Resources.select_icon
        Me.AuswahlToolStripMenuItem.Name = "AuswahlToolStripMenuItem"
        Me.AuswahlToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.AuswahlToolStripMenuItem.Tag = "_1020_001"
        Me.AuswahlToolStripMenuItem.Text = "Auswahl"
        '
        'RückgängigToolStripMenuItem
        '
        Me.RückgängigToolStripMenuItem.Image = CType(resources.GetObject("RückgängigToolStripMenuItem.Image"), System.Drawing.Image)
        Me.RückgängigToolStripMenuItem.Name = "RückgängigToolStripMenuItem"
        Me.RückgängigToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.RückgängigToolStripMenuItem.Tag = "_1020_002"
        Me.RückgängigToolStripMenuItem.Text = "Rückgängig"
        '
        'WiederherstellenToolStripMenuItem
        '
        Me.WiederherstellenToolStripMenuItem.Image = CType(resources.GetObject("WiederherstellenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.WiederherstellenToolStripMenuItem.Name = "WiederherstellenToolStripMenuItem"
        Me.WiederherstellenToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.WiederherstellenToolStripMenuItem.Tag = "_1020_003"
        Me.WiederherstellenToolStripMenuItem.Text = "Wiederherstellen"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(195, 6)
        '
        'LöschenToolStripMenuItem
        '
        Me.LöschenToolStripMenuItem.Image = CType(resources.GetObject("LöschenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.LöschenToolStripMenuItem.Name = "LöschenToolStripMenuItem"
        Me.LöschenToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.LöschenToolStripMenuItem.Tag = "_1020_004"
        Me.LöschenToolStripMenuItem.Text = "Löschen"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(195, 6)
        '
        'AuswahlPunktToolStripMenuItem
        '
        Me.AuswahlPunktToolStripMenuItem.Image = My.Resources.Resources.point_icon
        Me.AuswahlPunktToolStripMenuItem.Name = "AuswahlPunktToolStripMenuItem"
        Me.AuswahlPunktToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.AuswahlPunktToolStripMenuItem.Tag = "_1020_005"
        Me.AuswahlPunktToolStripMenuItem.Text = "Auswahl Punkt"
        '
        'AuswahlEckpunktToolStripMenuItem
        '
        Me.AuswahlEckpunktToolStripMenuItem.Image = My.Resources.Resources.Corner
        Me.AuswahlEckpunktToolStripMenuItem.Name = "AuswahlEckpunktToolStripMenuItem"
        Me.AuswahlEckpunktToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.AuswahlEckpunktToolStripMenuItem.Tag = "_1020_005"
        Me.AuswahlEckpunktToolStripMenuItem.Text = "Auswahl Eckpunkt"
        '
        'AuswahlElementToolStripMenuItem
        '
        Me.AuswahlElementToolStripMenuItem.Image = My.Resources.Resources.Element
        Me.AuswahlElementToolStripMenuItem.Name = "AuswahlElementToolStripMenuItem"
        Me.AuswahlElementToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.AuswahlElementToolStripMenuItem.Tag = "_1020_006"
        Me.AuswahlElementToolStripMenuItem.Text = "Auswahl Element"
        '
        'AuswahlKonturToolStripMenuItem
        '
        Me.AuswahlKonturToolStripMenuItem.Image = My.Resources.Resources.Contour
        Me.AuswahlKonturToolStripMenuItem.Name = "AuswahlKonturToolStripMenuItem"
        Me.AuswahlKonturToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.AuswahlKonturToolStripMenuItem.Tag = "_1020_007"
        Me.AuswahlKonturToolStripMenuItem.Text = "Auswahl Kontur"
        '
        'ToolstripAnzeigenausblendenToolStripMenuItem2
        '
        Me.ToolstripAnzeigenausblendenToolStripMenuItem2.Name = "ToolstripAnzeigenausblendenToolStripMenuItem2"
        Me.ToolstripAnzeigenausblendenToolStripMenuItem2.Size = New System.Drawing.Size(198, 22)
        Me.ToolstripAnzeigenausblendenToolStripMenuItem2.Tag = "_1000_006"
        Me.ToolstripAnzeigenausblendenToolStripMenuItem2.Text = "Toolbar ein/ausblenden"
        '
        'HintergrundToolStripMenuItem1
        '
        Me.HintergrundToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilterToolStripMenuItem, Me.KonturenErkennenToolStripMenuItem, Me.StanzbildToolStripMenuItem, Me.GravurbildErzeugenToolStripMenuItem, Me.AnzeigenToolStripMenuItem, Me.VerbergenToolStripMenuItem, Me.SkalierenHintergrund, Me.BildZerteilenToolStripMenuItem, Me.CutoutsToolStripMenuItem, Me.FarbdefinitionToolStripMenuItem, Me.ToolstripAnzeigenausblendenToolStripMenuItem3, Me.HilfeToolStripMenuItem1})
        Me.HintergrundToolStripMenuItem1.Name = "HintergrundToolStripMenuItem1"
        Me.HintergrundToolStripMenuItem1.Size = New System.Drawing.Size(84, 20)
        Me.HintergrundToolStripMenuItem1.Tag = "_1030_000"
        Me.HintergrundToolStripMenuItem1.Text = "Hintergrund"
        '
        'FilterToolStripMenuItem
        '
        Me.FilterToolStripMenuItem.Image = My.Resources.Resources.Filter
        Me.FilterToolStripMenuItem.Name = "FilterToolStripMenuItem"
        Me.FilterToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.FilterToolStripMenuItem.Tag = "_1030_001"
        Me.FilterToolStripMenuItem.Text = "Grafikfilter"
        '
        'KonturenErkennenToolStripMenuItem
        '
        Me.KonturenErkennenToolStripMenuItem.Image = My.Resources.Resources.Convert
        Me.KonturenErkennenToolStripMenuItem.Name = "KonturenErkennenToolStripMenuItem"
        Me.KonturenErkennenToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.KonturenErkennenToolStripMenuItem.Tag = "_1030_002"
        Me.KonturenErkennenToolStripMenuItem.Text = "Kontur erkennen"
        '
        'StanzbildToolStripMenuItem
        '
        Me.StanzbildToolStripMenuItem.Image = CType(resources.GetObject("StanzbildToolStripMenuItem.Image"), System.Drawing.Image)
        Me.StanzbildToolStripMenuItem.Name = "StanzbildToolStripMenuItem"
        Me.StanzbildToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.StanzbildToolStripMenuItem.Tag = "_1030_003"
        Me.StanzbildToolStripMenuItem.Text = "Stanzen"
        '
        'GravurbildErzeugenToolStripMenuItem
        '
        Me.GravurbildErzeugenToolStripMenuItem.Image = My.Resources.Resources.Gravur
        Me.GravurbildErzeugenToolStripMenuItem.Name = "GravurbildErzeugenToolStripMenuItem"
        Me.GravurbildErzeugenToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.GravurbildErzeugenToolStripMenuItem.Tag = "_1030_004"
        Me.GravurbildErzeugenToolStripMenuItem.Text = "Gravur"
        '
        'AnzeigenToolStripMenuItem
        '
        Me.AnzeigenToolStripMenuItem.Image = CType(resources.GetObject("AnzeigenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AnzeigenToolStripMenuItem.Name = "AnzeigenToolStripMenuItem"
        Me.AnzeigenToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.AnzeigenToolStripMenuItem.Tag = "_1030_005"
        Me.AnzeigenToolStripMenuItem.Text = "Hintergrund anzeigen"
        '
        'VerbergenToolStripMenuItem
        '
        Me.VerbergenToolStripMenuItem.Image = CType(resources.GetObject("VerbergenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VerbergenToolStripMenuItem.Name = "VerbergenToolStripMenuItem"
        Me.VerbergenToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.VerbergenToolStripMenuItem.Tag = "_1030_006"
        Me.VerbergenToolStripMenuItem.Text = "Hintergrund ausblenden"
        '
        'SkalierenHintergrund
        '
        Me.SkalierenHintergrund.Image = My.Resources.Resources.scaleBack
        Me.SkalierenHintergrund.Name = "SkalierenHintergrund"
        Me.SkalierenHintergrund.Size = New System.Drawing.Size(203, 22)
        Me.SkalierenHintergrund.Tag = "_1030_007"
        Me.SkalierenHintergrund.Text = "Hintergrund skalieren"
        '
        'BildZerteilenToolStripMenuItem
        '
        Me.BildZerteilenToolStripMenuItem.Image = My.Resources.Resources.SplitPic
        Me.BildZerteilenToolStripMenuItem.Name = "BildZerteilenToolStripMenuItem"
        Me.BildZerteilenToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.BildZerteilenToolStripMenuItem.Tag = "_1030_008"
        Me.BildZerteilenToolStripMenuItem.Text = "Bild zerteilen"
        '
        'CutoutsToolStripMenuItem
        '
        Me.CutoutsToolStripMenuItem.Image = My.Resources.Resources.cutout
        Me.CutoutsToolStripMenuItem.Name = "CutoutsToolStripMenuItem"
        Me.CutoutsToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.CutoutsToolStripMenuItem.Tag = "_1030_009"
        Me.CutoutsToolStripMenuItem.Text = "Cutout"
        '
        'FarbdefinitionToolStripMenuItem
        '
        Me.FarbdefinitionToolStripMenuItem.Name = "FarbdefinitionToolStripMenuItem"
        Me.FarbdefinitionToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.FarbdefinitionToolStripMenuItem.Tag = "_1030_010"
        Me.FarbdefinitionToolStripMenuItem.Text = "Farbdefinition"
        '
        'ToolstripAnzeigenausblendenToolStripMenuItem3
        '
        Me.ToolstripAnzeigenausblendenToolStripMenuItem3.Name = "ToolstripAnzeigenausblendenToolStripMenuItem3"
        Me.ToolstripAnzeigenausblendenToolStripMenuItem3.Size = New System.Drawing.Size(203, 22)
        Me.ToolstripAnzeigenausblendenToolStripMenuItem3.Tag = "_1000_006"
        Me.ToolstripAnzeigenausblendenToolStripMenuItem3.Text = "Toolbar ein/ausblenden "
        '
        'HilfeToolStripMenuItem1
        '
        Me.HilfeToolStripMenuItem1.Name = "HilfeToolStripMenuItem1"
        Me.HilfeToolStripMenuItem1.Size = New System.Drawing.Size(203, 22)
        Me.HilfeToolStripMenuItem1.Tag = "_1000_007"
        Me.HilfeToolStripMenuItem1.Text = "Hilfe"
        '
        'ZeichnenToolStripMenuItem1
        '
        Me.ZeichnenToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RechteckToolStripMenuItem, Me.LinieToolStripMenuItem, Me.PolylinieToolStripMenuItem, Me.KurveToolStripMenuItem, Me.PolykurveToolStripMenuItem, Me.KreisMittelpunktToolStripMenuItem, Me.KreisMittelpunktRadiusToolStripMenuItem, Me.Kreis3PunkteToolStripMenuItem, Me.Kreisbogen3PunkteToolStripMenuItem, Me.TextToolStripMenuItem, Me.BarcodeToolStripMenuItem, Me.BlockToolStripMenuItem, Me.ToolstripAnzeigenausblendenToolStripMenuItem4, Me.HilfeToolStripMenuItem3})
        Me.ZeichnenToolStripMenuItem1.Name = "ZeichnenToolStripMenuItem1"
        Me.ZeichnenToolStripMenuItem1.Size = New System.Drawing.Size(68, 20)
        Me.ZeichnenToolStripMenuItem1.Tag = "_1040_000"
        Me.ZeichnenToolStripMenuItem1.Text = "Zeichnen"
        '
        'RechteckToolStripMenuItem
        '
        Me.RechteckToolStripMenuItem.Image = My.Resources.Resources.Rectangle
        Me.RechteckToolStripMenuItem.Name = "RechteckToolStripMenuItem"
        Me.RechteckToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.RechteckToolStripMenuItem.Tag = "_1040_001"
        Me.RechteckToolStripMenuItem.Text = "Rechteck"
        '
        'LinieToolStripMenuItem
        '
        Me.LinieToolStripMenuItem.Image = My.Resources.Resources.Line
        Me.LinieToolStripMenuItem.Name = "LinieToolStripMenuItem"
        Me.LinieToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.LinieToolStripMenuItem.Tag = "_1040_002"
        Me.LinieToolStripMenuItem.Text = "Linie"
        '
        'PolylinieToolStripMenuItem
        '
        Me.PolylinieToolStripMenuItem.Image = My.Resources.Resources.Polyline
        Me.PolylinieToolStripMenuItem.Name = "PolylinieToolStripMenuItem"
        Me.PolylinieToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.PolylinieToolStripMenuItem.Tag = "_1040_003"
        Me.PolylinieToolStripMenuItem.Text = "Polylinie"
        '
        'KurveToolStripMenuItem
        '
        Me.KurveToolStripMenuItem.Image = My.Resources.Resources.curve
        Me.KurveToolStripMenuItem.Name = "KurveToolStripMenuItem"
        Me.KurveToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.KurveToolStripMenuItem.Tag = "_1040_004"
        Me.KurveToolStripMenuItem.Text = "Kurve"
        '
        'PolykurveToolStripMenuItem
        '
        Me.PolykurveToolStripMenuItem.Image = My.Resources.Resources.Polykurve
        Me.PolykurveToolStripMenuItem.Name = "PolykurveToolStripMenuItem"
        Me.PolykurveToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.PolykurveToolStripMenuItem.Tag = "_1040_005"
        Me.PolykurveToolStripMenuItem.Text = "Polykurve"
        '
        'KreisMittelpunktToolStripMenuItem
        '
        Me.KreisMittelpunktToolStripMenuItem.Image = My.Resources.Resources.Circle_Center_Point
        Me.KreisMittelpunktToolStripMenuItem.Name = "KreisMittelpunktToolStripMenuItem"
        Me.KreisMittelpunktToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.KreisMittelpunktToolStripMenuItem.Tag = "_1040_006"
        Me.KreisMittelpunktToolStripMenuItem.Text = "Kreis Mittelpunkt"
        '
        'KreisMittelpunktRadiusToolStripMenuItem
        '
        Me.KreisMittelpunktRadiusToolStripMenuItem.Image = My.Resources.Resources.Circle_center_radius
        Me.KreisMittelpunktRadiusToolStripMenuItem.Name = "KreisMittelpunktRadiusToolStripMenuItem"
        Me.KreisMittelpunktRadiusToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.KreisMittelpunktRadiusToolStripMenuItem.Tag = "_1040_007"
        Me.KreisMittelpunktRadiusToolStripMenuItem.Text = "Kreis Mittelpunkt/Radius"
        '
        'Kreis3PunkteToolStripMenuItem
        '
        Me.Kreis3PunkteToolStripMenuItem.Image = My.Resources.Resources.circle3Pt
        Me.Kreis3PunkteToolStripMenuItem.Name = "Kreis3PunkteToolStripMenuItem"
        Me.Kreis3PunkteToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.Kreis3PunkteToolStripMenuItem.Tag = "_1040_008"
        Me.Kreis3PunkteToolStripMenuItem.Text = "Kreis 3 Punkte"
        '
        'Kreisbogen3PunkteToolStripMenuItem
        '
        Me.Kreisbogen3PunkteToolStripMenuItem.Image = My.Resources.Resources.arc3Pt
        Me.Kreisbogen3PunkteToolStripMenuItem.Name = "Kreisbogen3PunkteToolStripMenuItem"
        Me.Kreisbogen3PunkteToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.Kreisbogen3PunkteToolStripMenuItem.Tag = "_1040_012"
        Me.Kreisbogen3PunkteToolStripMenuItem.Text = "Kreisboben 3 Punkte"
        '
        'TextToolStripMenuItem
        '
        Me.TextToolStripMenuItem.Image = My.Resources.Resources.Text
        Me.TextToolStripMenuItem.Name = "TextToolStripMenuItem"
        Me.TextToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.TextToolStripMenuItem.Tag = "_1040_009"
        Me.TextToolStripMenuItem.Text = "Text"
        '
        'BarcodeToolStripMenuItem
        '
        Me.BarcodeToolStripMenuItem.Image = My.Resources.Resources.barcode
        Me.BarcodeToolStripMenuItem.Name = "BarcodeToolStripMenuItem"
        Me.BarcodeToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.BarcodeToolStripMenuItem.Tag = "_1040_010"
        Me.BarcodeToolStripMenuItem.Text = "Barcode"
        '
        'BlockToolStripMenuItem
        '
        Me.BlockToolStripMenuItem.Image = My.Resources.Resources.Block
        Me.BlockToolStripMenuItem.Name = "BlockToolStripMenuItem"
        Me.BlockToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.BlockToolStripMenuItem.Tag = "_1040_011"
        Me.BlockToolStripMenuItem.Text = "Block"
        '
        'ToolstripAnzeigenausblendenToolStripMenuItem4
        '
        Me.ToolstripAnzeigenausblendenToolStripMenuItem4.Name = "ToolstripAnzeigenausblendenToolStripMenuItem4"
        Me.ToolstripAnzeigenausblendenToolStripMenuItem4.Size = New System.Drawing.Size(204, 22)
        Me.ToolstripAnzeigenausblendenToolStripMenuItem4.Tag = "_1000_006"
        Me.ToolstripAnzeigenausblendenToolStripMenuItem4.Text = "Toolbar ein/ausblenden"
        '
        'HilfeToolStripMenuItem3
        '
        Me.HilfeToolStripMenuItem3.Name = "HilfeToolStripMenuItem3"
        Me.HilfeToolStripMenuItem3.Size = New System.Drawing.Size(204, 22)
        Me.HilfeToolStripMenuItem3.Tag = "_1000_007"
        Me.HilfeToolStripMenuItem3.Text = "Hilfe"
        '
        'AnpassenToolStripMenuItem
        '
        Me.AnpassenToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RundenToolStripMenuItem, Me.VerlängernToolStripMenuItem, Me.DehnenToolStripMenuItem, Me.AdditionToolStripMenuItem, Me.SubtraktionToolStripMenuItem, Me.SkalierenToolStripMenuItem, Me.ToolstripAnzeigenausblendenToolStripMenuItem5})
        Me.AnpassenToolStripMenuItem.Name = "AnpassenToolStripMenuItem"
        Me.AnpassenToolStripMenuItem.Size = New System.Drawing.Size(70, 20)
        Me.AnpassenToolStripMenuItem.Tag = "_1050_000"
        Me.AnpassenToolStripMenuItem.Text = "Anpassen"
        '
        'RundenToolStripMenuItem
        '
        Me.RundenToolStripMenuItem.Image = My.Resources.Resources.Round
        Me.RundenToolStripMenuItem.Name = "RundenToolStripMenuItem"
        Me.RundenToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.RundenToolStripMenuItem.Tag = "_1050_001"
        Me.RundenToolStripMenuItem.Text = "Runden"
        '
        'VerlängernToolStripMenuItem
        '
        Me.VerlängernToolStripMenuItem.Image = My.Resources.Resources.Enlarge
        Me.VerlängernToolStripMenuItem.Name = "VerlängernToolStripMenuItem"
        Me.VerlängernToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.VerlängernToolStripMenuItem.Tag = "_1050_002"
        Me.VerlängernToolStripMenuItem.Text = "Verlängern"
        '
        'DehnenToolStripMenuItem
        '
        Me.DehnenToolStripMenuItem.Image = My.Resources.Resources.Dehnen
        Me.DehnenToolStripMenuItem.Name = "DehnenToolStripMenuItem"
        Me.DehnenToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.DehnenToolStripMenuItem.Tag = "_1050_003"
        Me.DehnenToolStripMenuItem.Text = "Dehnen"
        '
        'AdditionToolStripMenuItem
        '
        Me.AdditionToolStripMenuItem.Image = My.Resources.Resources.Addition
        Me.AdditionToolStripMenuItem.Name = "AdditionToolStripMenuItem"
        Me.AdditionToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.AdditionToolStripMenuItem.Tag = "_1050_004"
        Me.AdditionToolStripMenuItem.Text = "Addition"
        '
        'SubtraktionToolStripMenuItem
        '
        Me.SubtraktionToolStripMenuItem.Image = My.Resources.Resources.Substraktion
        Me.SubtraktionToolStripMenuItem.Name = "SubtraktionToolStripMenuItem"
        Me.SubtraktionToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.SubtraktionToolStripMenuItem.Tag = "_1050_005"
        Me.SubtraktionToolStripMenuItem.Text = "Subtraktion"
        '
        'SkalierenToolStripMenuItem
        '
        Me.SkalierenToolStripMenuItem.Image = My.Resources.Resources.scale
        Me.SkalierenToolStripMenuItem.Name = "SkalierenToolStripMenuItem"
        Me.SkalierenToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.SkalierenToolStripMenuItem.Tag = "_1050_006"
        Me.SkalierenToolStripMenuItem.Text = "Skalieren"
        '
        'ToolstripAnzeigenausblendenToolStripMenuItem5
        '
        Me.ToolstripAnzeigenausblendenToolStripMenuItem5.Name = "ToolstripAnzeigenausblendenToolStripMenuItem5"
        Me.ToolstripAnzeigenausblendenToolStripMenuItem5.Size = New System.Drawing.Size(198, 22)
        Me.ToolstripAnzeigenausblendenToolStripMenuItem5.Tag = "_1000_006"
        Me.ToolstripAnzeigenausblendenToolStripMenuItem5.Text = "Toolbar ein/ausblenden"
        '
        'PlatzierungToolStripMenuItem
        '
        Me.PlatzierungToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.KopierenVerschiebenToolStripMenuItem, Me.VerschiebenAufUrsprungToolStripMenuItem, Me.AutomatischAufUrsprungToolStripMenuItem, Me.MinimaleHöheToolStripMenuItem, Me.ToolstripAnzeigenausblendenToolStripMenuItem6})
        Me.PlatzierungToolStripMenuItem.Name = "PlatzierungToolStripMenuItem"
        Me.PlatzierungToolStripMenuItem.Size = New System.Drawing.Size(70, 20)
        Me.PlatzierungToolStripMenuItem.Tag = "_1060_000"
        Me.PlatzierungToolStripMenuItem.Text = "Platzieren"
        '
        'KopierenVerschiebenToolStripMenuItem
        '
        Me.KopierenVerschiebenToolStripMenuItem.Image = My.Resources.Resources.copy
        Me.KopierenVerschiebenToolStripMenuItem.Name = "KopierenVerschiebenToolStripMenuItem"
        Me.KopierenVerschiebenToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.KopierenVerschiebenToolStripMenuItem.Tag = "_1060_001"
        Me.KopierenVerschiebenToolStripMenuItem.Text = "Kopieren/Verschieben"
        '
        'VerschiebenAufUrsprungToolStripMenuItem
        '
        Me.VerschiebenAufUrsprungToolStripMenuItem.Image = CType(resources.GetObject("VerschiebenAufUrsprungToolStripMenuItem.Image"), System.Drawing.Image)
        Me.VerschiebenAufUrsprungToolStripMenuItem.Name = "VerschiebenAufUrsprungToolStripMenuItem"
        Me.VerschiebenAufUrsprungToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.VerschiebenAufUrsprungToolStripMenuItem.Tag = "_1060_002"
        Me.VerschiebenAufUrsprungToolStripMenuItem.Text = "Genaues verschieben"
        '
        'AutomatischAufUrsprungToolStripMenuItem
        '
        Me.AutomatischAufUrsprungToolStripMenuItem.Image = CType(resources.GetObject("AutomatischAufUrsprungToolStripMenuItem.Image"), System.Drawing.Image)
        Me.AutomatischAufUrsprungToolStripMenuItem.Name = "AutomatischAufUrsprungToolStripMenuItem"
        Me.AutomatischAufUrsprungToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.AutomatischAufUrsprungToolStripMenuItem.Tag = "_1060_003"
        Me.AutomatischAufUrsprungToolStripMenuItem.Text = "Automatisch auf Ursprung"
        '
        'MinimaleHöheToolStripMenuItem
        '
        Me.MinimaleHöheToolStripMenuItem.Image = CType(resources.GetObject("MinimaleHöheToolStripMenuItem.Image"), System.Drawing.Image)
        Me.MinimaleHöheToolStripMenuItem.Name = "MinimaleHöheToolStripMenuItem"
        Me.MinimaleHöheToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.MinimaleHöheToolStripMenuItem.Tag = "_1060_004"
        Me.MinimaleHöheToolStripMenuItem.Text = "Minimale Höhe"
        '
        'ToolstripAnzeigenausblendenToolStripMenuItem6
        '
        Me.ToolstripAnzeigenausblendenToolStripMenuItem6.Name = "ToolstripAnzeigenausblendenToolStripMenuItem6"
        Me.ToolstripAnzeigenausblendenToolStripMenuItem6.Size = New System.Drawing.Size(214, 22)
        Me.ToolstripAnzeigenausblendenToolStripMenuItem6.Tag = "_1000_006"
        Me.ToolstripAnzeigenausblendenToolStripMenuItem6.Text = "Toolbar ein/ausblenden"
        '
        'BemassungToolStripMenuItem
        '
        Me.BemassungToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LinearToolStripMenuItem, Me.HorizToolStripMenuItem, Me.VertikalToolStripMenuItem, Me.WinkelToolStripMenuItem, Me.RadiusToolStripMenuItem, Me.ElementToolStripMenuItem, Me.KommentarToolStripMenuItem, Me.ToolstripAnzeigenausblendenToolStripMenuItem7})
        Me.BemassungToolStripMenuItem.Name = "BemassungToolStripMenuItem"
        Me.BemassungToolStripMenuItem.Size = New System.Drawing.Size(80, 20)
        Me.BemassungToolStripMenuItem.Tag = "_1070_000"
        Me.BemassungToolStripMenuItem.Text = "Bemassung"
        '
        'LinearToolStripMenuItem
        '
        Me.LinearToolStripMenuItem.Image = My.Resources.Resources.mess_linear
        Me.LinearToolStripMenuItem.Name = "LinearToolStripMenuItem"
        Me.LinearToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.LinearToolStripMenuItem.Tag = "_1070_001"
        Me.LinearToolStripMenuItem.Text = "Linear"
        '
        'HorizToolStripMenuItem
        '
        Me.HorizToolStripMenuItem.Image = My.Resources.Resources.mess_horiz
        Me.HorizToolStripMenuItem.Name = "HorizToolStripMenuItem"
        Me.HorizToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.HorizToolStripMenuItem.Tag = "_1070_002"
        Me.HorizToolStripMenuItem.Text = "Horizontal"
        '
        'VertikalToolStripMenuItem
        '
        Me.VertikalToolStripMenuItem.Image = My.Resources.Resources.mess_vert
        Me.VertikalToolStripMenuItem.Name = "VertikalToolStripMenuItem"
        Me.VertikalToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.VertikalToolStripMenuItem.Tag = "_1070_003"
        Me.VertikalToolStripMenuItem.Text = "Vertikal"
        '
        'WinkelToolStripMenuItem
        '
        Me.WinkelToolStripMenuItem.Image = My.Resources.Resources.mess_wink
        Me.WinkelToolStripMenuItem.Name = "WinkelToolStripMenuItem"
        Me.WinkelToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.WinkelToolStripMenuItem.Tag = "_1070_004"
        Me.WinkelToolStripMenuItem.Text = "Winkel"
        '
        'RadiusToolStripMenuItem
        '
        Me.RadiusToolStripMenuItem.Image = My.Resources.Resources.mess_rad
        Me.RadiusToolStripMenuItem.Name = "RadiusToolStripMenuItem"
        Me.RadiusToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.RadiusToolStripMenuItem.Tag = "_1070_005"
        Me.RadiusToolStripMenuItem.Text = "Radius/Durchmesser"
        '
        'ElementToolStripMenuItem
        '
        Me.ElementToolStripMenuItem.Image = My.Resources.Resources.mess_element
        Me.ElementToolStripMenuItem.Name = "ElementToolStripMenuItem"
        Me.ElementToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.ElementToolStripMenuItem.Tag = "_1070_006"
        Me.ElementToolStripMenuItem.Text = "Element"
        '
        'KommentarToolStripMenuItem
        '
        Me.KommentarToolStripMenuItem.Image = My.Resources.Resources.mess_comment
        Me.KommentarToolStripMenuItem.Name = "KommentarToolStripMenuItem"
        Me.KommentarToolStripMenuItem.Size = New System.Drawing.Size(198, 22)
        Me.KommentarToolStripMenuItem.Tag = "_1070_007"
        Me.KommentarToolStripMenuItem.Text = "Kommentar"
        '
        'ToolstripAnzeigenausblendenToolStripMenuItem7
        '
        Me.ToolstripAnzeigenausblendenToolStripMenuItem7.Name = "ToolstripAnzeigenausblendenToolStripMenuItem7"
        Me.ToolstripAnzeigenausblendenToolStripMenuItem7.Size = New System.Drawing.Size(198, 22)
        Me.ToolstripAnzeigenausblendenToolStripMenuItem7.Tag = "_1000_006"
        Me.ToolstripAnzeigenausblendenToolStripMenuItem7.Text = "Toolbar ein/ausblenden"
        '
        'FertigungToolStripMenuItem
        '
        Me.FertigungToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AxixToolStripMenuItem, Me.SequenzoptimierungToolStripMenuItem, Me.DxfExportToolStripMenuItem, Me.DinExportToolStripMenuItem, Me.MorbidelliToolStripMenuItem, Me.SCMTria7500700010500ToolStripMenuItem, Me.HolzherHopsToolStripMenuItem, Me.HomagWoodWopToolStripMenuItem, Me.MakaToolStripMenuItem, Me.ReichenbacherToolStripMenuItem, Me.RANC3MToolStripMenuItem, Me.TrumpfT3030ToolStripMenuItem, Me.NCFRSEigenbauToolStripMenuItem, Me.CalberaCutE540ToolStripMenuItem, Me.HilfeToolStripMenuItem4, Me.DxfExport2ToolStripMenuItem})
        Me.FertigungToolStripMenuItem.Name = "FertigungToolStripMenuItem"
        Me.FertigungToolStripMenuItem.Size = New System.Drawing.Size(70, 20)
        Me.FertigungToolStripMenuItem.Tag = "_1080_000"
        Me.FertigungToolStripMenuItem.Text = "Fertigung"
        '
        'AxixToolStripMenuItem
        '
        Me.AxixToolStripMenuItem.Image = My.Resources.Resources.Origin
        Me.AxixToolStripMenuItem.Name = "AxixToolStripMenuItem"
        Me.AxixToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.AxixToolStripMenuItem.Tag = "_1080_001"
        Me.AxixToolStripMenuItem.Text = "Achsdefinition"
        '
        'SequenzoptimierungToolStripMenuItem
        '
        Me.SequenzoptimierungToolStripMenuItem.Name = "SequenzoptimierungToolStripMenuItem"
        Me.SequenzoptimierungToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.SequenzoptimierungToolStripMenuItem.Tag = "_1080_002"
        Me.SequenzoptimierungToolStripMenuItem.Text = "Sequenzoptimierung"
        '
        'DxfExportToolStripMenuItem
        '
        Me.DxfExportToolStripMenuItem.Name = "DxfExportToolStripMenuItem"
        Me.DxfExportToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.DxfExportToolStripMenuItem.Tag = "_1080_003"
        Me.DxfExportToolStripMenuItem.Text = "DxfExport"
        '
        'DinExportToolStripMenuItem
        '
        Me.DinExportToolStripMenuItem.Name = "DinExportToolStripMenuItem"
        Me.DinExportToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.DinExportToolStripMenuItem.Tag = "_1080_004"
        Me.DinExportToolStripMenuItem.Text = "DinExport"
        '
        'MorbidelliToolStripMenuItem
        '
        Me.MorbidelliToolStripMenuItem.Name = "MorbidelliToolStripMenuItem"
        Me.MorbidelliToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.MorbidelliToolStripMenuItem.Tag = "_1080_005"
        Me.MorbidelliToolStripMenuItem.Text = "Morbidelli (Xilog 3)"
        '
        'SCMTria7500700010500ToolStripMenuItem
        '
        Me.SCMTria7500700010500ToolStripMenuItem.Name = "SCMTria7500700010500ToolStripMenuItem"
        Me.SCMTria7500700010500ToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.SCMTria7500700010500ToolStripMenuItem.Text = "SCM Tria(7500, 7000, 10500)"
        '
        'HolzherHopsToolStripMenuItem
        '
        Me.HolzherHopsToolStripMenuItem.Name = "HolzherHopsToolStripMenuItem"
        Me.HolzherHopsToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.HolzherHopsToolStripMenuItem.Tag = "_1080_006"
        Me.HolzherHopsToolStripMenuItem.Text = "Holzher (NC-Hops)"
        '
        'HomagWoodWopToolStripMenuItem
        '
        Me.HomagWoodWopToolStripMenuItem.Name = "HomagWoodWopToolStripMenuItem"
        Me.HomagWoodWopToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.HomagWoodWopToolStripMenuItem.Tag = "_1080_007"
        Me.HomagWoodWopToolStripMenuItem.Text = "Homag (WoodWop)"
        '
        'MakaToolStripMenuItem
        '
        Me.MakaToolStripMenuItem.Name = "MakaToolStripMenuItem"
        Me.MakaToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.MakaToolStripMenuItem.Text = "Maka"
        '
        'ReichenbacherToolStripMenuItem
        '
        Me.ReichenbacherToolStripMenuItem.Name = "ReichenbacherToolStripMenuItem"
        Me.ReichenbacherToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.ReichenbacherToolStripMenuItem.Tag = "_1080_008"
        Me.ReichenbacherToolStripMenuItem.Text = "Reichenbacher"
        '
        'RANC3MToolStripMenuItem
        '
        Me.RANC3MToolStripMenuItem.Name = "RANC3MToolStripMenuItem"
        Me.RANC3MToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.RANC3MToolStripMenuItem.Text = "RANC_3M"
        '
        'TrumpfT3030ToolStripMenuItem
        '
        Me.TrumpfT3030ToolStripMenuItem.Name = "TrumpfT3030ToolStripMenuItem"
        Me.TrumpfT3030ToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.TrumpfT3030ToolStripMenuItem.Text = "Trumpf T3030"
        '
        'NCFRSEigenbauToolStripMenuItem
        '
        Me.NCFRSEigenbauToolStripMenuItem.Name = "NCFRSEigenbauToolStripMenuItem"
        Me.NCFRSEigenbauToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.NCFRSEigenbauToolStripMenuItem.Tag = "_1080_009"
        Me.NCFRSEigenbauToolStripMenuItem.Text = "NC_FRS (Eigenbau)"
        '
        'CalberaCutE540ToolStripMenuItem
        '
        Me.CalberaCutE540ToolStripMenuItem.Name = "CalberaCutE540ToolStripMenuItem"
        Me.CalberaCutE540ToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.CalberaCutE540ToolStripMenuItem.Text = "CalberaCut E540"
        '
        'HilfeToolStripMenuItem4
        '
        Me.HilfeToolStripMenuItem4.Name = "HilfeToolStripMenuItem4"
        Me.HilfeToolStripMenuItem4.Size = New System.Drawing.Size(218, 22)
        Me.HilfeToolStripMenuItem4.Tag = "_1000_007"
        Me.HilfeToolStripMenuItem4.Text = "Hilfe"
        '
        'DxfExport2ToolStripMenuItem
        '
        Me.DxfExport2ToolStripMenuItem.Name = "DxfExport2ToolStripMenuItem"
        Me.DxfExport2ToolStripMenuItem.Size = New System.Drawing.Size(218, 22)
        Me.DxfExport2ToolStripMenuItem.Text = "DxfExport2"
        '
        'MachineConfigurationsToolStripMenuItem
        '
        Me.MachineConfigurationsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MachConfig1ToolStripMenuItem1, Me.MachConfig2ToolStripMenuItem1, Me.MachConfig3ToolStripMenuItem1, Me.MachConfig4ToolStripMenuItem1, Me.MachConfig5ToolStripMenuItem1, Me.MachConfig6ToolStripMenuItem1, Me.MachConfig7ToolStripMenuItem1, Me.MachConfig8ToolStripMenuItem1, Me.MachConfig9ToolStripMenuItem1, Me.MachConfig10ToolStripMenuItem1, Me.MachConfig11ToolStripMenuItem1, Me.MachConfig12ToolStripMenuItem1, Me.MachConfig13ToolStripMenuItem1, Me.MachConfig14ToolStripMenuItem1, Me.MachConfig15ToolStripMenuItem1, Me.MachConfig16ToolStripMenuItem1, Me.MachConfig17ToolStripMenuItem1, Me.MachConfig18ToolStripMenuItem1, Me.MachConfig19ToolStripMenuItem, Me.MachConfig20ToolStripMenuItem, Me.MachConfig21ToolStripMenuItem, Me.MachConfig22ToolStripMenuItem, Me.MachConfig23ToolStripMenuItem, Me.MachConfig24ToolStripMenuItem, Me.MachConfig25ToolStripMenuItem, Me.MachConfig26ToolStripMenuItem, Me.MachConfig27ToolStripMenuItem, Me.MachConfig28ToolStripMenuItem, Me.MachConfig29ToolStripMenuItem, Me.MachConfig30ToolStripMenuItem})
        Me.MachineConfigurationsToolStripMenuItem.Name = "MachineConfigurationsToolStripMenuItem"
        Me.MachineConfigurationsToolStripMenuItem.Size = New System.Drawing.Size(144, 20)
        Me.MachineConfigurationsToolStripMenuItem.Tag = "_1120_000"
        Me.MachineConfigurationsToolStripMenuItem.Text = "MachineConfigurations"
        '
        'MachConfig1ToolStripMenuItem1
        '
        Me.MachConfig1ToolStripMenuItem1.Name = "MachConfig1ToolStripMenuItem1"
        Me.MachConfig1ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig1ToolStripMenuItem1.Text = "MachConfig1"
        '
        'MachConfig2ToolStripMenuItem1
        '
        Me.MachConfig2ToolStripMenuItem1.Name = "MachConfig2ToolStripMenuItem1"
        Me.MachConfig2ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig2ToolStripMenuItem1.Text = "MachConfig2"
        '
        'MachConfig3ToolStripMenuItem1
        '
        Me.MachConfig3ToolStripMenuItem1.Name = "MachConfig3ToolStripMenuItem1"
        Me.MachConfig3ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig3ToolStripMenuItem1.Text = "MachConfig3"
        '
        'MachConfig4ToolStripMenuItem1
        '
        Me.MachConfig4ToolStripMenuItem1.Name = "MachConfig4ToolStripMenuItem1"
        Me.MachConfig4ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig4ToolStripMenuItem1.Text = "MachConfig4"
        '
        'MachConfig5ToolStripMenuItem1
        '
        Me.MachConfig5ToolStripMenuItem1.Name = "MachConfig5ToolStripMenuItem1"
        Me.MachConfig5ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig5ToolStripMenuItem1.Text = "MachConfig5"
        '
        'MachConfig6ToolStripMenuItem1
        '
        Me.MachConfig6ToolStripMenuItem1.Name = "MachConfig6ToolStripMenuItem1"
        Me.MachConfig6ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig6ToolStripMenuItem1.Text = "MachConfig6"
        '
        'MachConfig7ToolStripMenuItem1
        '
        Me.MachConfig7ToolStripMenuItem1.Name = "MachConfig7ToolStripMenuItem1"
        Me.MachConfig7ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig7ToolStripMenuItem1.Text = "MachConfig7"
        '
        'MachConfig8ToolStripMenuItem1
        '
        Me.MachConfig8ToolStripMenuItem1.Name = "MachConfig8ToolStripMenuItem1"
        Me.MachConfig8ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig8ToolStripMenuItem1.Text = "MachConfig8"
        '
        'MachConfig9ToolStripMenuItem1
        '
        Me.MachConfig9ToolStripMenuItem1.Name = "MachConfig9ToolStripMenuItem1"
        Me.MachConfig9ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig9ToolStripMenuItem1.Text = "MachConfig9"
        '
        'MachConfig10ToolStripMenuItem1
        '
        Me.MachConfig10ToolStripMenuItem1.Name = "MachConfig10ToolStripMenuItem1"
        Me.MachConfig10ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig10ToolStripMenuItem1.Text = "MachConfig10"
        '
        'MachConfig11ToolStripMenuItem1
        '
        Me.MachConfig11ToolStripMenuItem1.Name = "MachConfig11ToolStripMenuItem1"
        Me.MachConfig11ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig11ToolStripMenuItem1.Text = "MachConfig11"
        '
        'MachConfig12ToolStripMenuItem1
        '
        Me.MachConfig12ToolStripMenuItem1.Name = "MachConfig12ToolStripMenuItem1"
        Me.MachConfig12ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig12ToolStripMenuItem1.Text = "MachConfig12"
        '
        'MachConfig13ToolStripMenuItem1
        '
        Me.MachConfig13ToolStripMenuItem1.Name = "MachConfig13ToolStripMenuItem1"
        Me.MachConfig13ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig13ToolStripMenuItem1.Text = "MachConfig13"
        '
        'MachConfig14ToolStripMenuItem1
        '
        Me.MachConfig14ToolStripMenuItem1.Name = "MachConfig14ToolStripMenuItem1"
        Me.MachConfig14ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig14ToolStripMenuItem1.Text = "MachConfig14"
        '
        'MachConfig15ToolStripMenuItem1
        '
        Me.MachConfig15ToolStripMenuItem1.Name = "MachConfig15ToolStripMenuItem1"
        Me.MachConfig15ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig15ToolStripMenuItem1.Text = "MachConfig15"
        '
        'MachConfig16ToolStripMenuItem1
        '
        Me.MachConfig16ToolStripMenuItem1.Name = "MachConfig16ToolStripMenuItem1"
        Me.MachConfig16ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig16ToolStripMenuItem1.Text = "MachConfig16"
        '
        'MachConfig17ToolStripMenuItem1
        '
        Me.MachConfig17ToolStripMenuItem1.Name = "MachConfig17ToolStripMenuItem1"
        Me.MachConfig17ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig17ToolStripMenuItem1.Text = "MachConfig17"
        '
        'MachConfig18ToolStripMenuItem1
        '
        Me.MachConfig18ToolStripMenuItem1.Name = "MachConfig18ToolStripMenuItem1"
        Me.MachConfig18ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig18ToolStripMenuItem1.Text = "MachConfig18"
        '
        'MachConfig19ToolStripMenuItem
        '
        Me.MachConfig19ToolStripMenuItem.Name = "MachConfig19ToolStripMenuItem"
        Me.MachConfig19ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig19ToolStripMenuItem.Text = "MachConfig19"
        '
        'MachConfig20ToolStripMenuItem
        '
        Me.MachConfig20ToolStripMenuItem.Name = "MachConfig20ToolStripMenuItem"
        Me.MachConfig20ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig20ToolStripMenuItem.Text = "MachConfig20"
        '
        'MachConfig21ToolStripMenuItem
        '
        Me.MachConfig21ToolStripMenuItem.Name = "MachConfig21ToolStripMenuItem"
        Me.MachConfig21ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig21ToolStripMenuItem.Text = "MachConfig21"
        '
        'MachConfig22ToolStripMenuItem
        '
        Me.MachConfig22ToolStripMenuItem.Name = "MachConfig22ToolStripMenuItem"
        Me.MachConfig22ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig22ToolStripMenuItem.Text = "MachConfig22"
        '
        'MachConfig23ToolStripMenuItem
        '
        Me.MachConfig23ToolStripMenuItem.Name = "MachConfig23ToolStripMenuItem"
        Me.MachConfig23ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig23ToolStripMenuItem.Text = "MachConfig23"
        '
        'MachConfig24ToolStripMenuItem
        '
        Me.MachConfig24ToolStripMenuItem.Name = "MachConfig24ToolStripMenuItem"
        Me.MachConfig24ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig24ToolStripMenuItem.Text = "MachConfig24"
        '
        'MachConfig25ToolStripMenuItem
        '
        Me.MachConfig25ToolStripMenuItem.Name = "MachConfig25ToolStripMenuItem"
        Me.MachConfig25ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig25ToolStripMenuItem.Text = "MachConfig25"
        '
        'MachConfig26ToolStripMenuItem
        '
        Me.MachConfig26ToolStripMenuItem.Name = "MachConfig26ToolStripMenuItem"
        Me.MachConfig26ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig26ToolStripMenuItem.Text = "MachConfig26"
        '
        'MachConfig27ToolStripMenuItem
        '
        Me.MachConfig27ToolStripMenuItem.Name = "MachConfig27ToolStripMenuItem"
        Me.MachConfig27ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig27ToolStripMenuItem.Text = "MachConfig27"
        '
        'MachConfig28ToolStripMenuItem
        '
        Me.MachConfig28ToolStripMenuItem.Name = "MachConfig28ToolStripMenuItem"
        Me.MachConfig28ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig28ToolStripMenuItem.Text = "MachConfig28"
        '
        'MachConfig29ToolStripMenuItem
        '
        Me.MachConfig29ToolStripMenuItem.Name = "MachConfig29ToolStripMenuItem"
        Me.MachConfig29ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig29ToolStripMenuItem.Text = "MachConfig29"
        '
        'MachConfig30ToolStripMenuItem
        '
        Me.MachConfig30ToolStripMenuItem.Name = "MachConfig30ToolStripMenuItem"
        Me.MachConfig30ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig30ToolStripMenuItem.Text = "MachConfig30"
        '
        'SpracheToolStripMenuItem
        '
        Me.SpracheToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeutschToolStripMenuItem, Me.EnglishToolStripMenuItem, Me.NederlandsToolStripMenuItem, Me.TurkeyToolStripMenuItem})
        Me.SpracheToolStripMenuItem.Name = "SpracheToolStripMenuItem"
        Me.SpracheToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.SpracheToolStripMenuItem.Tag = "_1100_000"
        Me.SpracheToolStripMenuItem.Text = "Sprache"
        '
        'DeutschToolStripMenuItem
        '
        Me.DeutschToolStripMenuItem.Image = My.Resources.Resources.German
        Me.DeutschToolStripMenuItem.Name = "DeutschToolStripMenuItem"
        Me.DeutschToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.DeutschToolStripMenuItem.Text = "Deutsch"
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Image = My.Resources.Resources.English
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        Me.EnglishToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.EnglishToolStripMenuItem.Text = "English"
        '
        'NederlandsToolStripMenuItem
        '
        Me.NederlandsToolStripMenuItem.Image = My.Resources.Resources.Netherland
        Me.NederlandsToolStripMenuItem.Name = "NederlandsToolStripMenuItem"
        Me.NederlandsToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.NederlandsToolStripMenuItem.Text = "Nederlands"
        '
        'TurkeyToolStripMenuItem
        '
        Me.TurkeyToolStripMenuItem.Image = CType(resources.GetObject("TurkeyToolStripMenuItem.Image"), System.Drawing.Image)
        Me.TurkeyToolStripMenuItem.Name = "TurkeyToolStripMenuItem"
        Me.TurkeyToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.TurkeyToolStripMenuItem.Text = "Türk"
        '
        'BatchToolStripMenuItem
        '
        Me.BatchToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Calbera1ToolStripMenuItem, Me.Calbera2ToolStripMenuItem, Me.Calbera3ToolStripMenuItem, Me.Calbera4ToolStripMenuItem, Me.SuperBatchToolStripMenuItem, Me.DorveTia1ToolStripMenuItem, Me.BatchShapeDemoToolStripMenuItem})
        Me.BatchToolStripMenuItem.Name = "BatchToolStripMenuItem"
        Me.BatchToolStripMenuItem.Size = New System.Drawing.Size(49, 20)
        Me.BatchToolStripMenuItem.Text = "Batch"
        '
        'Calbera1ToolStripMenuItem
        '
        Me.Calbera1ToolStripMenuItem.Image = My.Resources.Resources.batch
        Me.Calbera1ToolStripMenuItem.Name = "Calbera1ToolStripMenuItem"
        Me.Calbera1ToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.Calbera1ToolStripMenuItem.Text = "Calbera_1"
        '
        'Calbera2ToolStripMenuItem
        '
        Me.Calbera2ToolStripMenuItem.Image = My.Resources.Resources.batch
        Me.Calbera2ToolStripMenuItem.Name = "Calbera2ToolStripMenuItem"
        Me.Calbera2ToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.Calbera2ToolStripMenuItem.Text = "Calbera_2"
        '
        'Calbera3ToolStripMenuItem
        '
        Me.Calbera3ToolStripMenuItem.Image = My.Resources.Resources.batch
        Me.Calbera3ToolStripMenuItem.Name = "Calbera3ToolStripMenuItem"
        Me.Calbera3ToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.Calbera3ToolStripMenuItem.Text = "Calbera_3"
        '
        'Calbera4ToolStripMenuItem
        '
        Me.Calbera4ToolStripMenuItem.Image = My.Resources.Resources.batch
        Me.Calbera4ToolStripMenuItem.Name = "Calbera4ToolStripMenuItem"
        Me.Calbera4ToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.Calbera4ToolStripMenuItem.Text = "Calbera_4"
        '
        'SuperBatchToolStripMenuItem
        '
        Me.SuperBatchToolStripMenuItem.Image = My.Resources.Resources.batch
        Me.SuperBatchToolStripMenuItem.Name = "SuperBatchToolStripMenuItem"
        Me.SuperBatchToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.SuperBatchToolStripMenuItem.Text = "Super-Batch"
        '
        'DorveTia1ToolStripMenuItem
        '
        Me.DorveTia1ToolStripMenuItem.Image = My.Resources.Resources.batch
        Me.DorveTia1ToolStripMenuItem.Name = "DorveTia1ToolStripMenuItem"
        Me.DorveTia1ToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.DorveTia1ToolStripMenuItem.Text = "DorveTia_1"
        '
        'BatchShapeDemoToolStripMenuItem
        '
        Me.BatchShapeDemoToolStripMenuItem.Image = My.Resources.Resources.batch
        Me.BatchShapeDemoToolStripMenuItem.Name = "BatchShapeDemoToolStripMenuItem"
        Me.BatchShapeDemoToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.BatchShapeDemoToolStripMenuItem.Text = "ShapeDemo"
        '
        'ShapesToolStripMenuItem
        '
        Me.ShapesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DorveTia_KugelfraeserToolStripMenuItem, Me.DorveTia_SchaftfräserToolStripMenuItem, Me.DorveTia_TorusfräserToolStripMenuItem, Me.DorveTia_FasenfräserToolStripMenuItem, Me.DorveTia_VerlängerungToolStripMenuItem, Me.DemoShapesToolStripMenuItem})
        Me.ShapesToolStripMenuItem.Name = "ShapesToolStripMenuItem"
        Me.ShapesToolStripMenuItem.Size = New System.Drawing.Size(95, 20)
        Me.ShapesToolStripMenuItem.Tag = ""
        Me.ShapesToolStripMenuItem.Text = "Shape-Creator"
        '
        'DorveTia_KugelfraeserToolStripMenuItem
        '
        Me.DorveTia_KugelfraeserToolStripMenuItem.Name = "DorveTia_KugelfraeserToolStripMenuItem"
        Me.DorveTia_KugelfraeserToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DorveTia_KugelfraeserToolStripMenuItem.Tag = "_8000_001"
        Me.DorveTia_KugelfraeserToolStripMenuItem.Text = "Kugelfräser"
        '
        'DorveTia_SchaftfräserToolStripMenuItem
        '
        Me.DorveTia_SchaftfräserToolStripMenuItem.Name = "DorveTia_SchaftfräserToolStripMenuItem"
        Me.DorveTia_SchaftfräserToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DorveTia_SchaftfräserToolStripMenuItem.Tag = "_8001_001"
        Me.DorveTia_SchaftfräserToolStripMenuItem.Text = "Schaftfräser"
        '
        'DorveTia_TorusfräserToolStripMenuItem
        '
        Me.DorveTia_TorusfräserToolStripMenuItem.Name = "DorveTia_TorusfräserToolStripMenuItem"
        Me.DorveTia_TorusfräserToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DorveTia_TorusfräserToolStripMenuItem.Tag = "_8002_001"
        Me.DorveTia_TorusfräserToolStripMenuItem.Text = "Torusfräser"
        '
        'DorveTia_FasenfräserToolStripMenuItem
        '
        Me.DorveTia_FasenfräserToolStripMenuItem.Name = "DorveTia_FasenfräserToolStripMenuItem"
        Me.DorveTia_FasenfräserToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DorveTia_FasenfräserToolStripMenuItem.Tag = "_8003_001"
        Me.DorveTia_FasenfräserToolStripMenuItem.Text = "Fasenfräser"
        '
        'DorveTia_VerlängerungToolStripMenuItem
        '
        Me.DorveTia_VerlängerungToolStripMenuItem.Name = "DorveTia_VerlängerungToolStripMenuItem"
        Me.DorveTia_VerlängerungToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DorveTia_VerlängerungToolStripMenuItem.Tag = "_8004_001"
        Me.DorveTia_VerlängerungToolStripMenuItem.Text = "Verlängerung"
        '
        'DemoShapesToolStripMenuItem
        '
        Me.DemoShapesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RechteckToolStripMenuItem1, Me.KreisToolStripMenuItem, Me.DreieckToolStripMenuItem, Me.SpezialToolStripMenuItem})
        Me.DemoShapesToolStripMenuItem.Name = "DemoShapesToolStripMenuItem"
        Me.DemoShapesToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DemoShapesToolStripMenuItem.Text = "DemoShapes"
        '
        'RechteckToolStripMenuItem1
        '
        Me.RechteckToolStripMenuItem1.Image = My.Resources.Resources.Rectangle
        Me.RechteckToolStripMenuItem1.Name = "RechteckToolStripMenuItem1"
        Me.RechteckToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.RechteckToolStripMenuItem1.Text = "Rechteck"
        '
        'KreisToolStripMenuItem
        '
        Me.KreisToolStripMenuItem.Image = My.Resources.Resources.Circle_center_radius
        Me.KreisToolStripMenuItem.Name = "KreisToolStripMenuItem"
        Me.KreisToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.KreisToolStripMenuItem.Text = "Kreis"
        '
        'DreieckToolStripMenuItem
        '
        Me.DreieckToolStripMenuItem.Image = My.Resources.Resources.Polyline
        Me.DreieckToolStripMenuItem.Name = "DreieckToolStripMenuItem"
        Me.DreieckToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DreieckToolStripMenuItem.Text = "Dreieck"
        '
        'SpezialToolStripMenuItem
        '
        Me.SpezialToolStripMenuItem.Image = My.Resources.Resources.Block
        Me.SpezialToolStripMenuItem.Name = "SpezialToolStripMenuItem"
        Me.SpezialToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.SpezialToolStripMenuItem.Text = "Spezial"
        '
        'HilfeToolStripMenuItem
        '
        Me.HilfeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ÜberToolStripMenuItem, Me.ÜberToolStripMenuItem1, Me.CAMViewImWebToolStripMenuItem, Me.LizenzAnfordernToolStripMenuItem, Me.LizenzInstallierenToolStripMenuItem, Me.IntersectToolStripMenuItem})
        Me.HilfeToolStripMenuItem.Name = "HilfeToolStripMenuItem"
        Me.HilfeToolStripMenuItem.Size = New System.Drawing.Size(24, 20)
        Me.HilfeToolStripMenuItem.Tag = "_1090_000"
        Me.HilfeToolStripMenuItem.Text = "?"
        '
        'ÜberToolStripMenuItem
        '
        Me.ÜberToolStripMenuItem.Name = "ÜberToolStripMenuItem"
        Me.ÜberToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.ÜberToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.ÜberToolStripMenuItem.Tag = "_1090_001"
        Me.ÜberToolStripMenuItem.Text = "Hilfe"
        '
        'ÜberToolStripMenuItem1
        '
        Me.ÜberToolStripMenuItem1.Name = "ÜberToolStripMenuItem1"
        Me.ÜberToolStripMenuItem1.Size = New System.Drawing.Size(170, 22)
        Me.ÜberToolStripMenuItem1.Tag = "_1090_002"
        Me.ÜberToolStripMenuItem1.Text = "Über"
        '
        'CAMViewImWebToolStripMenuItem
        '
        Me.CAMViewImWebToolStripMenuItem.Name = "CAMViewImWebToolStripMenuItem"
        Me.CAMViewImWebToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.CAMViewImWebToolStripMenuItem.Tag = "c"
        Me.CAMViewImWebToolStripMenuItem.Text = "CAMView im Web"
        '
        'LizenzAnfordernToolStripMenuItem
        '
        Me.LizenzAnfordernToolStripMenuItem.Name = "LizenzAnfordernToolStripMenuItem"
        Me.LizenzAnfordernToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.LizenzAnfordernToolStripMenuItem.Tag = "_1090_004"
        Me.LizenzAnfordernToolStripMenuItem.Text = "Lizenz anfordern"
        '
        'LizenzInstallierenToolStripMenuItem
        '
        Me.LizenzInstallierenToolStripMenuItem.Name = "LizenzInstallierenToolStripMenuItem"
        Me.LizenzInstallierenToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.LizenzInstallierenToolStripMenuItem.Tag = "_1090_005"
        Me.LizenzInstallierenToolStripMenuItem.Text = "Lizenz installieren"
        '
        'IntersectToolStripMenuItem
        '
        Me.IntersectToolStripMenuItem.Name = "IntersectToolStripMenuItem"
        Me.IntersectToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.IntersectToolStripMenuItem.Text = "Intersect"
        Me.IntersectToolStripMenuItem.Visible = False
        '
        'MaschinenkonfigurationToolStripMenuItem
        '
        Me.MaschinenkonfigurationToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MachConfig1ToolStripMenuItem, Me.MachConfig2ToolStripMenuItem, Me.MachConfig3ToolStripMenuItem, Me.MachConfig4ToolStripMenuItem, Me.MachConfig5ToolStripMenuItem, Me.MachConfig6ToolStripMenuItem, Me.MachConfig7ToolStripMenuItem, Me.MachConfig8ToolStripMenuItem, Me.MachConfig9ToolStripMenuItem, Me.MachConfig10ToolStripMenuItem, Me.MachConfig11ToolStripMenuItem, Me.MachConfig12ToolStripMenuItem, Me.MachConfig13ToolStripMenuItem, Me.MachConfig14ToolStripMenuItem, Me.MachConfig15ToolStripMenuItem, Me.MachConfig16ToolStripMenuItem, Me.MachConfig17ToolStripMenuItem, Me.MachConfig18ToolStripMenuItem, Me.MachConfig19ToolStripMenuItem1, Me.MachConfig20ToolStripMenuItem1, Me.MachConfig21ToolStripMenuItem1, Me.MachConfig22ToolStripMenuItem1, Me.MachConfig23ToolStripMenuItem1, Me.MachConfig24ToolStripMenuItem1, Me.MachConfig25ToolStripMenuItem1, Me.MachConfig26ToolStripMenuItem1, Me.MachConfig27ToolStripMenuItem1, Me.MachConfig28ToolStripMenuItem1, Me.MachConfig29ToolStripMenuItem1, Me.MachConfig30ToolStripMenuItem1})
        Me.MaschinenkonfigurationToolStripMenuItem.Name = "MaschinenkonfigurationToolStripMenuItem"
        Me.MaschinenkonfigurationToolStripMenuItem.Size = New System.Drawing.Size(132, 20)
        Me.MaschinenkonfigurationToolStripMenuItem.Tag = "_1120_000"
        Me.MaschinenkonfigurationToolStripMenuItem.Text = "Maschinenkonfiguration"
        '
        'MachConfig1ToolStripMenuItem
        '
        Me.MachConfig1ToolStripMenuItem.Name = "MachConfig1ToolStripMenuItem"
        Me.MachConfig1ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig1ToolStripMenuItem.Text = "MachConfig1"
        Me.MachConfig1ToolStripMenuItem.Visible = False
        '
        'MachConfig2ToolStripMenuItem
        '
        Me.MachConfig2ToolStripMenuItem.Name = "MachConfig2ToolStripMenuItem"
        Me.MachConfig2ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig2ToolStripMenuItem.Text = "MachConfig2"
        Me.MachConfig2ToolStripMenuItem.Visible = False
        '
        'MachConfig3ToolStripMenuItem
        '
        Me.MachConfig3ToolStripMenuItem.Name = "MachConfig3ToolStripMenuItem"
        Me.MachConfig3ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig3ToolStripMenuItem.Text = "MachConfig3"
        Me.MachConfig3ToolStripMenuItem.Visible = False
        '
        'MachConfig4ToolStripMenuItem
        '
        Me.MachConfig4ToolStripMenuItem.Name = "MachConfig4ToolStripMenuItem"
        Me.MachConfig4ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig4ToolStripMenuItem.Text = "MachConfig4"
        Me.MachConfig4ToolStripMenuItem.Visible = False
        '
        'MachConfig5ToolStripMenuItem
        '
        Me.MachConfig5ToolStripMenuItem.Name = "MachConfig5ToolStripMenuItem"
        Me.MachConfig5ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig5ToolStripMenuItem.Text = "MachConfig5"
        Me.MachConfig5ToolStripMenuItem.Visible = False
        '
        'MachConfig6ToolStripMenuItem
        '
        Me.MachConfig6ToolStripMenuItem.Name = "MachConfig6ToolStripMenuItem"
        Me.MachConfig6ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig6ToolStripMenuItem.Text = "MachConfig6"
        Me.MachConfig6ToolStripMenuItem.Visible = False
        '
        'MachConfig7ToolStripMenuItem
        '
        Me.MachConfig7ToolStripMenuItem.Name = "MachConfig7ToolStripMenuItem"
        Me.MachConfig7ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig7ToolStripMenuItem.Text = "MachConfig7"
        Me.MachConfig7ToolStripMenuItem.Visible = False
        '
        'MachConfig8ToolStripMenuItem
        '
        Me.MachConfig8ToolStripMenuItem.Name = "MachConfig8ToolStripMenuItem"
        Me.MachConfig8ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig8ToolStripMenuItem.Text = "MachConfig8"
        Me.MachConfig8ToolStripMenuItem.Visible = False
        '
        'MachConfig9ToolStripMenuItem
        '
        Me.MachConfig9ToolStripMenuItem.Name = "MachConfig9ToolStripMenuItem"
        Me.MachConfig9ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig9ToolStripMenuItem.Text = "MachConfig9"
        Me.MachConfig9ToolStripMenuItem.Visible = False
        '
        'MachConfig10ToolStripMenuItem
        '
        Me.MachConfig10ToolStripMenuItem.Name = "MachConfig10ToolStripMenuItem"
        Me.MachConfig10ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig10ToolStripMenuItem.Text = "MachConfig10"
        Me.MachConfig10ToolStripMenuItem.Visible = False
        '
        'MachConfig11ToolStripMenuItem
        '
        Me.MachConfig11ToolStripMenuItem.Name = "MachConfig11ToolStripMenuItem"
        Me.MachConfig11ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig11ToolStripMenuItem.Text = "MachConfig11"
        Me.MachConfig11ToolStripMenuItem.Visible = False
        '
        'MachConfig12ToolStripMenuItem
        '
        Me.MachConfig12ToolStripMenuItem.Name = "MachConfig12ToolStripMenuItem"
        Me.MachConfig12ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig12ToolStripMenuItem.Text = "MachConfig12"
        Me.MachConfig12ToolStripMenuItem.Visible = False
        '
        'MachConfig13ToolStripMenuItem
        '
        Me.MachConfig13ToolStripMenuItem.Name = "MachConfig13ToolStripMenuItem"
        Me.MachConfig13ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig13ToolStripMenuItem.Text = "MachConfig13"
        Me.MachConfig13ToolStripMenuItem.Visible = False
        '
        'MachConfig14ToolStripMenuItem
        '
        Me.MachConfig14ToolStripMenuItem.Name = "MachConfig14ToolStripMenuItem"
        Me.MachConfig14ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig14ToolStripMenuItem.Text = "MachConfig14"
        Me.MachConfig14ToolStripMenuItem.Visible = False
        '
        'MachConfig15ToolStripMenuItem
        '
        Me.MachConfig15ToolStripMenuItem.Name = "MachConfig15ToolStripMenuItem"
        Me.MachConfig15ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig15ToolStripMenuItem.Text = "MachConfig15"
        Me.MachConfig15ToolStripMenuItem.Visible = False
        '
        'MachConfig16ToolStripMenuItem
        '
        Me.MachConfig16ToolStripMenuItem.Name = "MachConfig16ToolStripMenuItem"
        Me.MachConfig16ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig16ToolStripMenuItem.Text = "MachConfig16"
        Me.MachConfig16ToolStripMenuItem.Visible = False
        '
        'MachConfig17ToolStripMenuItem
        '
        Me.MachConfig17ToolStripMenuItem.Name = "MachConfig17ToolStripMenuItem"
        Me.MachConfig17ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig17ToolStripMenuItem.Text = "MachConfig17"
        Me.MachConfig17ToolStripMenuItem.Visible = False
        '
        'MachConfig18ToolStripMenuItem
        '
        Me.MachConfig18ToolStripMenuItem.Name = "MachConfig18ToolStripMenuItem"
        Me.MachConfig18ToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig18ToolStripMenuItem.Text = "MachConfig18"
        Me.MachConfig18ToolStripMenuItem.Visible = False
        '
        'MachConfig19ToolStripMenuItem1
        '
        Me.MachConfig19ToolStripMenuItem1.Name = "MachConfig19ToolStripMenuItem1"
        Me.MachConfig19ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig19ToolStripMenuItem1.Text = "MachConfig19"
        Me.MachConfig19ToolStripMenuItem1.Visible = False
        '
        'MachConfig20ToolStripMenuItem1
        '
        Me.MachConfig20ToolStripMenuItem1.Name = "MachConfig20ToolStripMenuItem1"
        Me.MachConfig20ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig20ToolStripMenuItem1.Text = "MachConfig20"
        Me.MachConfig20ToolStripMenuItem1.Visible = False
        '
        'MachConfig21ToolStripMenuItem1
        '
        Me.MachConfig21ToolStripMenuItem1.Name = "MachConfig21ToolStripMenuItem1"
        Me.MachConfig21ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig21ToolStripMenuItem1.Text = "MachConfig21"
        Me.MachConfig21ToolStripMenuItem1.Visible = False
        '
        'MachConfig22ToolStripMenuItem1
        '
        Me.MachConfig22ToolStripMenuItem1.Name = "MachConfig22ToolStripMenuItem1"
        Me.MachConfig22ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig22ToolStripMenuItem1.Text = "MachConfig22"
        Me.MachConfig22ToolStripMenuItem1.Visible = False
        '
        'MachConfig23ToolStripMenuItem1
        '
        Me.MachConfig23ToolStripMenuItem1.Name = "MachConfig23ToolStripMenuItem1"
        Me.MachConfig23ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig23ToolStripMenuItem1.Text = "MachConfig23"
        Me.MachConfig23ToolStripMenuItem1.Visible = False
        '
        'MachConfig24ToolStripMenuItem1
        '
        Me.MachConfig24ToolStripMenuItem1.Name = "MachConfig24ToolStripMenuItem1"
        Me.MachConfig24ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig24ToolStripMenuItem1.Text = "MachConfig24"
        Me.MachConfig24ToolStripMenuItem1.Visible = False
        '
        'MachConfig25ToolStripMenuItem1
        '
        Me.MachConfig25ToolStripMenuItem1.Name = "MachConfig25ToolStripMenuItem1"
        Me.MachConfig25ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig25ToolStripMenuItem1.Text = "MachConfig25"
        Me.MachConfig25ToolStripMenuItem1.Visible = False
        '
        'MachConfig26ToolStripMenuItem1
        '
        Me.MachConfig26ToolStripMenuItem1.Name = "MachConfig26ToolStripMenuItem1"
        Me.MachConfig26ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig26ToolStripMenuItem1.Text = "MachConfig26"
        Me.MachConfig26ToolStripMenuItem1.Visible = False
        '
        'MachConfig27ToolStripMenuItem1
        '
        Me.MachConfig27ToolStripMenuItem1.Name = "MachConfig27ToolStripMenuItem1"
        Me.MachConfig27ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig27ToolStripMenuItem1.Text = "MachConfig27"
        Me.MachConfig27ToolStripMenuItem1.Visible = False
        '
        'MachConfig28ToolStripMenuItem1
        '
        Me.MachConfig28ToolStripMenuItem1.Name = "MachConfig28ToolStripMenuItem1"
        Me.MachConfig28ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig28ToolStripMenuItem1.Text = "MachConfig28"
        Me.MachConfig28ToolStripMenuItem1.Visible = False
        '
        'MachConfig29ToolStripMenuItem1
        '
        Me.MachConfig29ToolStripMenuItem1.Name = "MachConfig29ToolStripMenuItem1"
        Me.MachConfig29ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig29ToolStripMenuItem1.Text = "MachConfig29"
        Me.MachConfig29ToolStripMenuItem1.Visible = False
        '
        'MachConfig30ToolStripMenuItem1
        '
        Me.MachConfig30ToolStripMenuItem1.Name = "MachConfig30ToolStripMenuItem1"
        Me.MachConfig30ToolStripMenuItem1.Size = New System.Drawing.Size(152, 22)
        Me.MachConfig30ToolStripMenuItem1.Text = "MachConfig30"
        Me.MachConfig30ToolStripMenuItem1.Visible = False
        '
        'HintergrundZuschneidenToolStripMenuItem
        '
        Me.HintergrundZuschneidenToolStripMenuItem.Image = My.Resources.Resources.Cut_to_size
        Me.HintergrundZuschneidenToolStripMenuItem.Name = "HintergrundZuschneidenToolStripMenuItem"
        Me.HintergrundZuschneidenToolStripMenuItem.Size = New System.Drawing.Size(193, 22)
        Me.HintergrundZuschneidenToolStripMenuItem.Tag = "_1030_011"
        Me.HintergrundZuschneidenToolStripMenuItem.Text = "Hintergrund zuschneiden"
        '
        'SCMTriaToolStripMenuItem
        '
        Me.SCMTriaToolStripMenuItem.Name = "SCMTriaToolStripMenuItem"
        Me.SCMTriaToolStripMenuItem.Size = New System.Drawing.Size(171, 22)
        Me.SCMTriaToolStripMenuItem.Text = "SCM_Tria"
        '
        'TürkToolStripMenuItem
        '
        Me.TürkToolStripMenuItem.Name = "TürkToolStripMenuItem"
        Me.TürkToolStripMenuItem.Size = New System.Drawing.Size(32, 19)
        '
        'EstimationToolStripMenuItem
        '
        Me.EstimationToolStripMenuItem.Name = "EstimationToolStripMenuItem"
        Me.EstimationToolStripMenuItem.Size = New System.Drawing.Size(32, 19)
        '
        'TSFile
        '
        Me.TSFile.Dock = System.Windows.Forms.DockStyle.None
        Me.TSFile.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.TSFile.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem3, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.ToolStripMenuItem6, Me.ToolStripMenuItem55, Me.ToolStripButton2, Me.ToolStripButton3})
        Me.TSFile.Location = New System.Drawing.Point(3, 24)
        Me.TSFile.Name = "TSFile"
        Me.TSFile.Size = New System.Drawing.Size(216, 31)
        Me.TSFile.TabIndex = 3
        Me.TSFile.Text = "ToolStrip1"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem3.Image = CType(resources.GetObject("ToolStripMenuItem3.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem3.Tag = "_1000_001"
        Me.ToolStripMenuItem3.Text = "Neu"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem4.Image = CType(resources.GetObject("ToolStripMenuItem4.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem4.Tag = "_1000_002"
        Me.ToolStripMenuItem4.Text = "Öffnen"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem5.Image = CType(resources.GetObject("ToolStripMenuItem5.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem5.Tag = "_1000_003"
        Me.ToolStripMenuItem5.Text = "Speichern"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem6.Image = CType(resources.GetObject("ToolStripMenuItem6.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem6.Tag = "_1000_004"
        Me.ToolStripMenuItem6.Text = "Speichern unter"
        '
        'ToolStripMenuItem55
        '
        Me.ToolStripMenuItem55.AutoToolTip = True
        Me.ToolStripMenuItem55.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem55.Image = My.Resources.Resources.Print
        Me.ToolStripMenuItem55.Name = "ToolStripMenuItem55"
        Me.ToolStripMenuItem55.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem55.Size = New System.Drawing.Size(36, 31)
        Me.ToolStripMenuItem55.Tag = "_1000_008"
        Me.ToolStripMenuItem55.Text = "Drucken"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = My.Resources.Resources.Report
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = My.Resources.Resources.Text
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripButton3.Tag = "_1000_009"
        Me.ToolStripButton3.Text = "Schriftart auswählen"
        '
        'ToolStripContainer1
        '
        Me.ToolStripContainer1.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer1.ContentPanel
        '
        Me.ToolStripContainer1.ContentPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ToolStripContainer3)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.ToolStripContainer2)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.StatusPanel)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.PBDraw)
        Me.ToolStripContainer1.ContentPanel.Controls.Add(Me.PropertiePanel)
        Me.ToolStripContainer1.ContentPanel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ToolStripContainer1.ContentPanel.Padding = New System.Windows.Forms.Padding(0, 0, 344, 23)
        Me.ToolStripContainer1.ContentPanel.Size = New System.Drawing.Size(1006, 520)
        Me.ToolStripContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ToolStripContainer1.LeftToolStripPanelVisible = False
        Me.ToolStripContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStripContainer1.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ToolStripContainer1.Name = "ToolStripContainer1"
        Me.ToolStripContainer1.RightToolStripPanelVisible = False
        Me.ToolStripContainer1.Size = New System.Drawing.Size(1006, 761)
        Me.ToolStripContainer1.TabIndex = 4
        Me.ToolStripContainer1.Text = "ToolStripContainer1"
        '
        'ToolStripContainer1.TopToolStripPanel
        '
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.MenuStrip1)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.TSFile)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.TSAnpassen)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.TSBearbeiten)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.TSBemassung)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.TSZeichnen)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.TSHintergrund)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.TSPlatzieren)
        Me.ToolStripContainer1.TopToolStripPanel.Controls.Add(Me.TSAnsicht)
        '
        'ToolStripContainer3
        '
        Me.ToolStripContainer3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolStripContainer3.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer3.ContentPanel
        '
        Me.ToolStripContainer3.ContentPanel.Controls.Add(Me.VScrollBar1)
        Me.ToolStripContainer3.ContentPanel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ToolStripContainer3.ContentPanel.Size = New System.Drawing.Size(19, 473)
        Me.ToolStripContainer3.LeftToolStripPanelVisible = False
        Me.ToolStripContainer3.Location = New System.Drawing.Point(638, 0)
        Me.ToolStripContainer3.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ToolStripContainer3.Name = "ToolStripContainer3"
        Me.ToolStripContainer3.RightToolStripPanelVisible = False
        Me.ToolStripContainer3.Size = New System.Drawing.Size(19, 473)
        Me.ToolStripContainer3.TabIndex = 6
        Me.ToolStripContainer3.Text = "ToolStripContainer3"
        Me.ToolStripContainer3.TopToolStripPanelVisible = False
        '
        'VScrollBar1
        '
        Me.VScrollBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.VScrollBar1.Location = New System.Drawing.Point(0, 0)
        Me.VScrollBar1.Name = "VScrollBar1"
        Me.VScrollBar1.Size = New System.Drawing.Size(19, 470)
        Me.VScrollBar1.TabIndex = 0
        '
        'ToolStripContainer2
        '
        Me.ToolStripContainer2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        'ToolStripContainer2.BottomToolStripPanel
        '
        Me.ToolStripContainer2.BottomToolStripPanel.Enabled = False
        Me.ToolStripContainer2.BottomToolStripPanelVisible = False
        '
        'ToolStripContainer2.ContentPanel
        '
        Me.ToolStripContainer2.ContentPanel.Controls.Add(Me.HScrollBar1)
        Me.ToolStripContainer2.ContentPanel.Margin = New System.Windows.Forms.Padding(0)
        Me.ToolStripContainer2.ContentPanel.Size = New System.Drawing.Size(634, 19)
        Me.ToolStripContainer2.LeftToolStripPanelVisible = False
        Me.ToolStripContainer2.Location = New System.Drawing.Point(3, 474)
        Me.ToolStripContainer2.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ToolStripContainer2.Name = "ToolStripContainer2"
        Me.ToolStripContainer2.RightToolStripPanelVisible = False
        Me.ToolStripContainer2.Size = New System.Drawing.Size(634, 19)
        Me.ToolStripContainer2.TabIndex = 5
        Me.ToolStripContainer2.Text = "ToolStripContainer2"
        '
        'ToolStripContainer2.TopToolStripPanel
        '
        Me.ToolStripContainer2.TopToolStripPanel.Enabled = False
        Me.ToolStripContainer2.TopToolStripPanelVisible = False
        '
        'HScrollBar1
        '
        Me.HScrollBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HScrollBar1.Location = New System.Drawing.Point(0, 0)
        Me.HScrollBar1.Name = "HScrollBar1"
        Me.HScrollBar1.Size = New System.Drawing.Size(624, 14)
        Me.HScrollBar1.TabIndex = 0
        '
        'StatusPanel
        '
        Me.StatusPanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.StatusPanel.BottomToolStripPanelVisible = False
        '
        'StatusPanel.ContentPanel
        '
        Me.StatusPanel.ContentPanel.Controls.Add(Me.lblInfo)
        Me.StatusPanel.ContentPanel.Controls.Add(Me.ProgressBar)
        Me.StatusPanel.ContentPanel.Controls.Add(Me.lblStatus)
        Me.StatusPanel.ContentPanel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.StatusPanel.ContentPanel.Size = New System.Drawing.Size(1008, 22)
        Me.StatusPanel.LeftToolStripPanelVisible = False
        Me.StatusPanel.Location = New System.Drawing.Point(2, 497)
        Me.StatusPanel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.StatusPanel.Name = "StatusPanel"
        Me.StatusPanel.RightToolStripPanelVisible = False
        Me.StatusPanel.Size = New System.Drawing.Size(1008, 22)
        Me.StatusPanel.TabIndex = 4
        Me.StatusPanel.TabStop = False
        Me.StatusPanel.Text = "ToolStripContainer2"
        Me.StatusPanel.TopToolStripPanelVisible = False
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.Location = New System.Drawing.Point(535, 4)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Padding = New System.Windows.Forms.Padding(47, 0, 12, 0)
        Me.lblInfo.Size = New System.Drawing.Size(118, 15)
        Me.lblInfo.TabIndex = 2
        Me.lblInfo.Text = "Filename"
        '
        'ProgressBar
        '
        Me.ProgressBar.ForeColor = System.Drawing.Color.LimeGreen
        Me.ProgressBar.Location = New System.Drawing.Point(266, 2)
        Me.ProgressBar.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(254, 16)
        Me.ProgressBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar.TabIndex = 1
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(2, 2)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Padding = New System.Windows.Forms.Padding(6, 0, 12, 0)
        Me.lblStatus.Size = New System.Drawing.Size(136, 15)
        Me.lblStatus.TabIndex = 0
        Me.lblStatus.Text = "Initialisation finished"
        '
        'PBDraw
        '
        Me.PBDraw.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PBDraw.BackColor = System.Drawing.SystemColors.Window
        Me.PBDraw.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PBDraw.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PBDraw.Location = New System.Drawing.Point(0, 0)
        Me.PBDraw.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PBDraw.Name = "PBDraw"
        Me.PBDraw.Padding = New System.Windows.Forms.Padding(0, 0, 20, 58)
        Me.PBDraw.Size = New System.Drawing.Size(637, 475)
        Me.PBDraw.TabIndex = 0
        Me.PBDraw.TabStop = False
        '
        'PropertiePanel
        '
        Me.PropertiePanel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PropertiePanel.BottomToolStripPanelVisible = False
        '
        'PropertiePanel.ContentPanel
        '
        Me.PropertiePanel.ContentPanel.Controls.Add(Me.GBEigenschaften)
        Me.PropertiePanel.ContentPanel.Controls.Add(Me.GBKoordinaten)
        Me.PropertiePanel.ContentPanel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PropertiePanel.ContentPanel.Size = New System.Drawing.Size(338, 488)
        Me.PropertiePanel.LeftToolStripPanelVisible = False
        Me.PropertiePanel.Location = New System.Drawing.Point(663, 0)
        Me.PropertiePanel.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.PropertiePanel.Name = "PropertiePanel"
        Me.PropertiePanel.RightToolStripPanelVisible = False
        Me.PropertiePanel.Size = New System.Drawing.Size(338, 488)
        Me.PropertiePanel.TabIndex = 3
        Me.PropertiePanel.Text = "ToolStripContainer2"
        Me.PropertiePanel.TopToolStripPanelVisible = False
        '
        'GBEigenschaften
        '
        Me.GBEigenschaften.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GBEigenschaften.Location = New System.Drawing.Point(0, 148)
        Me.GBEigenschaften.Margin = New System.Windows.Forms.Padding(59, 58, 3, 4)
        Me.GBEigenschaften.Name = "GBEigenschaften"
        Me.GBEigenschaften.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GBEigenschaften.Size = New System.Drawing.Size(338, 340)
        Me.GBEigenschaften.TabIndex = 4
        Me.GBEigenschaften.TabStop = False
        Me.GBEigenschaften.Tag = "_3000_000"
        Me.GBEigenschaften.Text = "Eigenschaften"
        '
        'GBKoordinaten
        '
        Me.GBKoordinaten.Dock = System.Windows.Forms.DockStyle.Top
        Me.GBKoordinaten.Location = New System.Drawing.Point(0, 0)
        Me.GBKoordinaten.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GBKoordinaten.Name = "GBKoordinaten"
        Me.GBKoordinaten.Padding = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.GBKoordinaten.Size = New System.Drawing.Size(338, 148)
        Me.GBKoordinaten.TabIndex = 2
        Me.GBKoordinaten.TabStop = False
        Me.GBKoordinaten.Tag = "_2000_000"
        Me.GBKoordinaten.Text = "Koordinaten"
        '
        'TSAnpassen
        '
        Me.TSAnpassen.Dock = System.Windows.Forms.DockStyle.None
        Me.TSAnpassen.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.TSAnpassen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem37, Me.ToolStripMenuItem38, Me.ToolStripMenuItem39, Me.ToolStripMenuItem40, Me.ToolStripMenuItem41, Me.ToolStripMenuItem42})
        Me.TSAnpassen.Location = New System.Drawing.Point(3, 55)
        Me.TSAnpassen.Name = "TSAnpassen"
        Me.TSAnpassen.Size = New System.Drawing.Size(180, 31)
        Me.TSAnpassen.TabIndex = 8
        '
        'ToolStripMenuItem37
        '
        Me.ToolStripMenuItem37.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem37.Image = My.Resources.Resources.Round
        Me.ToolStripMenuItem37.Name = "ToolStripMenuItem37"
        Me.ToolStripMenuItem37.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem37.Tag = "_1050_001"
        Me.ToolStripMenuItem37.Text = "Runden"
        '
        'ToolStripMenuItem38
        '
        Me.ToolStripMenuItem38.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem38.Image = My.Resources.Resources.Enlarge
        Me.ToolStripMenuItem38.Name = "ToolStripMenuItem38"
        Me.ToolStripMenuItem38.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem38.Tag = "_1050_002"
        Me.ToolStripMenuItem38.Text = "Verlängern"
        '
        'ToolStripMenuItem39
        '
        Me.ToolStripMenuItem39.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem39.Image = My.Resources.Resources.Dehnen
        Me.ToolStripMenuItem39.Name = "ToolStripMenuItem39"
        Me.ToolStripMenuItem39.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem39.Tag = "_1050_003"
        Me.ToolStripMenuItem39.Text = "Dehnen "
        '
        'ToolStripMenuItem40
        '
        Me.ToolStripMenuItem40.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem40.Image = My.Resources.Resources.Addition
        Me.ToolStripMenuItem40.Name = "ToolStripMenuItem40"
        Me.ToolStripMenuItem40.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem40.Tag = "_1050_004"
        Me.ToolStripMenuItem40.Text = "Addition"
        '
        'ToolStripMenuItem41
        '
        Me.ToolStripMenuItem41.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem41.Image = My.Resources.Resources.Substraktion
        Me.ToolStripMenuItem41.Name = "ToolStripMenuItem41"
        Me.ToolStripMenuItem41.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem41.Tag = "_1050_005"
        Me.ToolStripMenuItem41.Text = "Subtraktion"
        '
        'ToolStripMenuItem42
        '
        Me.ToolStripMenuItem42.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem42.Image = My.Resources.Resources.scale
        Me.ToolStripMenuItem42.Name = "ToolStripMenuItem42"
        Me.ToolStripMenuItem42.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem42.Tag = "_1050_006"
        Me.ToolStripMenuItem42.Text = "Skalieren"
        '
        'TSBearbeiten
        '
        Me.TSBearbeiten.Dock = System.Windows.Forms.DockStyle.None
        Me.TSBearbeiten.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.TSBearbeiten.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem12, Me.ToolStripMenuItem13, Me.ToolStripMenuItem14, Me.ToolStripMenuItem15, Me.ToolStripMenuItem16, Me.ToolStripMenuItem17, Me.ToolStripMenuItem18})
        Me.TSBearbeiten.Location = New System.Drawing.Point(3, 86)
        Me.TSBearbeiten.Name = "TSBearbeiten"
        Me.TSBearbeiten.Size = New System.Drawing.Size(236, 31)
        Me.TSBearbeiten.TabIndex = 5
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem2.Image = My.Resources.Resources.select_icon
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem2.Tag = "_1020_001"
        Me.ToolStripMenuItem2.Text = "Auswahl"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem12.Image = CType(resources.GetObject("ToolStripMenuItem12.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem12.Tag = "_1020_002"
        Me.ToolStripMenuItem12.Text = "Rückgängig"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem13.Image = CType(resources.GetObject("ToolStripMenuItem13.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem13.Tag = "_1020_003"
        Me.ToolStripMenuItem13.Text = "Wiederherstellen"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem14.Image = CType(resources.GetObject("ToolStripMenuItem14.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem14.Tag = "_1020_004"
        Me.ToolStripMenuItem14.Text = "Löschen"
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem15.Image = My.Resources.Resources.point_icon
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem15.Tag = "_1020_005"
        Me.ToolStripMenuItem15.Text = "Auswahl Punkt"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem16.Image = My.Resources.Resources.Corner
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem16.Tag = "_1020_005"
        Me.ToolStripMenuItem16.Text = "Auswahl Endpunkt"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem17.Image = My.Resources.Resources.Element
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem17.Tag = "_1020_006"
        Me.ToolStripMenuItem17.Text = "Auswahl Element"
        '
        'ToolStripMenuItem18
        '
        Me.ToolStripMenuItem18.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem18.Image = My.Resources.Resources.Contour
        Me.ToolStripMenuItem18.Name = "ToolStripMenuItem18"
        Me.ToolStripMenuItem18.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem18.Tag = "_1020_007"
        Me.ToolStripMenuItem18.Text = "Auswahl Kontur"
        '
        'TSBemassung
        '
        Me.TSBemassung.Dock = System.Windows.Forms.DockStyle.None
        Me.TSBemassung.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.TSBemassung.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem47, Me.ToolStripMenuItem48, Me.ToolStripMenuItem49, Me.ToolStripMenuItem50, Me.ToolStripMenuItem51, Me.ToolStripMenuItem52, Me.ToolStripMenuItem53})
        Me.TSBemassung.Location = New System.Drawing.Point(3, 117)
        Me.TSBemassung.Name = "TSBemassung"
        Me.TSBemassung.Size = New System.Drawing.Size(208, 31)
        Me.TSBemassung.TabIndex = 10
        '
        'ToolStripMenuItem47
        '
        Me.ToolStripMenuItem47.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem47.Image = My.Resources.Resources.mess_linear
        Me.ToolStripMenuItem47.Name = "ToolStripMenuItem47"
        Me.ToolStripMenuItem47.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem47.Text = "Linear"
        '
        'ToolStripMenuItem48
        '
        Me.ToolStripMenuItem48.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem48.Image = My.Resources.Resources.mess_wink
        Me.ToolStripMenuItem48.Name = "ToolStripMenuItem48"
        Me.ToolStripMenuItem48.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem48.Text = "Winkel"
        '
        'ToolStripMenuItem49
        '
        Me.ToolStripMenuItem49.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem49.Image = My.Resources.Resources.mess_rad
        Me.ToolStripMenuItem49.Name = "ToolStripMenuItem49"
        Me.ToolStripMenuItem49.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem49.Text = "Radius/Durchmesser"
        '
        'ToolStripMenuItem50
        '
        Me.ToolStripMenuItem50.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem50.Image = My.Resources.Resources.mess_vert
        Me.ToolStripMenuItem50.Name = "ToolStripMenuItem50"
        Me.ToolStripMenuItem50.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem50.Text = "Vertikal"
        '
        'ToolStripMenuItem51
        '
        Me.ToolStripMenuItem51.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem51.Image = My.Resources.Resources.mess_horiz
        Me.ToolStripMenuItem51.Name = "ToolStripMenuItem51"
        Me.ToolStripMenuItem51.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem51.Text = "Horizontal"
        '
        'ToolStripMenuItem52
        '
        Me.ToolStripMenuItem52.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem52.Image = My.Resources.Resources.mess_element
        Me.ToolStripMenuItem52.Name = "ToolStripMenuItem52"
        Me.ToolStripMenuItem52.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem52.Text = "Element"
        '
        'ToolStripMenuItem53
        '
        Me.ToolStripMenuItem53.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem53.Image = My.Resources.Resources.mess_comment
        Me.ToolStripMenuItem53.Name = "ToolStripMenuItem53"
        Me.ToolStripMenuItem53.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem53.Text = "Kommentar"
        '
        'TSZeichnen
        '
        Me.TSZeichnen.Dock = System.Windows.Forms.DockStyle.None
        Me.TSZeichnen.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.TSZeichnen.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem26, Me.ToolStripMenuItem27, Me.ToolStripMenuItem28, Me.ToolStripMenuItem29, Me.ToolStripMenuItem30, Me.ToolStripMenuItem31, Me.ToolStripMenuItem32, Me.ToolStripMenuItem33, Me.ToolStripMenuItem11, Me.ToolStripMenuItem34, Me.ToolStripMenuItem35, Me.ToolStripMenuItem36})
        Me.TSZeichnen.Location = New System.Drawing.Point(3, 148)
        Me.TSZeichnen.Name = "TSZeichnen"
        Me.TSZeichnen.Size = New System.Drawing.Size(356, 31)
        Me.TSZeichnen.TabIndex = 7
        '
        'ToolStripMenuItem26
        '
        Me.ToolStripMenuItem26.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem26.Image = My.Resources.Resources.Rectangle
        Me.ToolStripMenuItem26.Name = "ToolStripMenuItem26"
        Me.ToolStripMenuItem26.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem26.Tag = "_1040_001"
        Me.ToolStripMenuItem26.Text = "Rechteck"
        '
        'ToolStripMenuItem27
        '
        Me.ToolStripMenuItem27.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem27.Image = My.Resources.Resources.Line
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        Me.ToolStripMenuItem27.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem27.Tag = "_1040_002"
        Me.ToolStripMenuItem27.Text = "Linie"
        '
        'ToolStripMenuItem28
        '
        Me.ToolStripMenuItem28.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem28.Image = My.Resources.Resources.Polyline
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        Me.ToolStripMenuItem28.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem28.Tag = "_1040_003"
        Me.ToolStripMenuItem28.Text = "Polylinie"
        '
        'ToolStripMenuItem29
        '
        Me.ToolStripMenuItem29.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem29.Image = My.Resources.Resources.curve
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        Me.ToolStripMenuItem29.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem29.Tag = "_1040_004"
        Me.ToolStripMenuItem29.Text = "Kurve"
        '
        'ToolStripMenuItem30
        '
        Me.ToolStripMenuItem30.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem30.Image = My.Resources.Resources.Polykurve
        Me.ToolStripMenuItem30.Name = "ToolStripMenuItem30"
        Me.ToolStripMenuItem30.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem30.Tag = "_1040_005"
        Me.ToolStripMenuItem30.Text = "Polykurve"
        '
        'ToolStripMenuItem31
        '
        Me.ToolStripMenuItem31.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem31.Image = My.Resources.Resources.Circle_Center_Point
        Me.ToolStripMenuItem31.Name = "ToolStripMenuItem31"
        Me.ToolStripMenuItem31.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem31.Tag = "_1040_006"
        Me.ToolStripMenuItem31.Text = "Kreis Mittelpunkt"
        '
        'ToolStripMenuItem32
        '
        Me.ToolStripMenuItem32.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem32.Image = My.Resources.Resources.Circle_center_radius
        Me.ToolStripMenuItem32.Name = "ToolStripMenuItem32"
        Me.ToolStripMenuItem32.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem32.Tag = "_1040_007"
        Me.ToolStripMenuItem32.Text = "Kreis Mittelpunkt/Radius"
        '
        'ToolStripMenuItem33
        '
        Me.ToolStripMenuItem33.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem33.Image = My.Resources.Resources.circle3Pt
        Me.ToolStripMenuItem33.Name = "ToolStripMenuItem33"
        Me.ToolStripMenuItem33.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem33.Tag = "_1040_008"
        Me.ToolStripMenuItem33.Text = "Kreis 3 Punkte"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem11.Image = My.Resources.Resources.arc3Pt
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(36, 31)
        Me.ToolStripMenuItem11.Tag = "_1040_009"
        Me.ToolStripMenuItem11.Text = "Kreisbogen 3 Punkte"
        '
        'ToolStripMenuItem34
        '
        Me.ToolStripMenuItem34.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem34.Image = My.Resources.Resources.Text
        Me.ToolStripMenuItem34.Name = "ToolStripMenuItem34"
        Me.ToolStripMenuItem34.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem34.Tag = "_1040_010"
        Me.ToolStripMenuItem34.Text = "Text"
        '
        'ToolStripMenuItem35
        '
        Me.ToolStripMenuItem35.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem35.Image = My.Resources.Resources.barcode
        Me.ToolStripMenuItem35.Name = "ToolStripMenuItem35"
        Me.ToolStripMenuItem35.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem35.Tag = "_1040_011"
        Me.ToolStripMenuItem35.Text = "Barcode"
        '
        'ToolStripMenuItem36
        '
        Me.ToolStripMenuItem36.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem36.Image = My.Resources.Resources.Block
        Me.ToolStripMenuItem36.Name = "ToolStripMenuItem36"
        Me.ToolStripMenuItem36.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem36.Tag = "_1040_012"
        Me.ToolStripMenuItem36.Text = "Block"
        '
        'TSHintergrund
        '
        Me.TSHintergrund.Dock = System.Windows.Forms.DockStyle.None
        Me.TSHintergrund.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.TSHintergrund.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem19, Me.ToolStripMenuItem22, Me.ToolStripMenuItem23, Me.ToolStripMenuItem10, Me.ToolStripMenuItem24, Me.ToolStripMenuItem25, Me.ToolStripMenuItem1, Me.ToolStripMenuItem20, Me.ToolStripMenuItem21, Me.ToolStripMenuItem54})
        Me.TSHintergrund.Location = New System.Drawing.Point(3, 179)
        Me.TSHintergrund.Name = "TSHintergrund"
        Me.TSHintergrund.Size = New System.Drawing.Size(300, 31)
        Me.TSHintergrund.TabIndex = 6
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem19.Image = My.Resources.Resources.Filter
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem19.Tag = "_1030_001"
        Me.ToolStripMenuItem19.Text = "Grafikfilter"
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem22.Image = My.Resources.Resources.Convert
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem22.Tag = "_1030_002"
        Me.ToolStripMenuItem22.Text = "Konturen erkennen"
        '
        'ToolStripMenuItem23
        '
        Me.ToolStripMenuItem23.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem23.Image = CType(resources.GetObject("ToolStripMenuItem23.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem23.Name = "ToolStripMenuItem23"
        Me.ToolStripMenuItem23.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem23.Tag = "_1030_003"
        Me.ToolStripMenuItem23.Text = "Stanzbild"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem10.Image = My.Resources.Resources.Gravur
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(36, 31)
        Me.ToolStripMenuItem10.Tag = "_1030_004"
        Me.ToolStripMenuItem10.Text = "Gravurbild erzeugen"
        Me.ToolStripMenuItem10.ToolTipText = "Gravurbild erzeugen"
        '
        'ToolStripMenuItem24
        '
        Me.ToolStripMenuItem24.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem24.Image = CType(resources.GetObject("ToolStripMenuItem24.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem24.Name = "ToolStripMenuItem24"
        Me.ToolStripMenuItem24.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem24.Tag = "_1030_005"
        Me.ToolStripMenuItem24.Text = "Anzeigen"
        '
        'ToolStripMenuItem25
        '
        Me.ToolStripMenuItem25.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem25.Image = CType(resources.GetObject("ToolStripMenuItem25.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem25.Name = "ToolStripMenuItem25"
        Me.ToolStripMenuItem25.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem25.Tag = "_1030_006"
        Me.ToolStripMenuItem25.Text = "Verbergen"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem1.Image = My.Resources.Resources.scaleBack
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem1.Tag = "_1030_007"
        Me.ToolStripMenuItem1.Text = "Hintergrund Skalieren"
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem20.Image = My.Resources.Resources.SplitPic
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(36, 31)
        Me.ToolStripMenuItem20.Tag = "_1030_008"
        Me.ToolStripMenuItem20.Text = "Bild Zerteilen"
        '
        'ToolStripMenuItem21
        '
        Me.ToolStripMenuItem21.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem21.Image = My.Resources.Resources.cutout
        Me.ToolStripMenuItem21.Name = "ToolStripMenuItem21"
        Me.ToolStripMenuItem21.Size = New System.Drawing.Size(36, 31)
        Me.ToolStripMenuItem21.Tag = "_1030_009"
        Me.ToolStripMenuItem21.Text = "Cutouts"
        '
        'ToolStripMenuItem54
        '
        Me.ToolStripMenuItem54.Name = "ToolStripMenuItem54"
        Me.ToolStripMenuItem54.Size = New System.Drawing.Size(12, 31)
        '
        'TSPlatzieren
        '
        Me.TSPlatzieren.Dock = System.Windows.Forms.DockStyle.None
        Me.TSPlatzieren.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.TSPlatzieren.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem43, Me.ToolStripMenuItem44, Me.ToolStripMenuItem45, Me.ToolStripMenuItem46})
        Me.TSPlatzieren.Location = New System.Drawing.Point(3, 210)
        Me.TSPlatzieren.Name = "TSPlatzieren"
        Me.TSPlatzieren.Size = New System.Drawing.Size(124, 31)
        Me.TSPlatzieren.TabIndex = 9
        '
        'ToolStripMenuItem43
        '
        Me.ToolStripMenuItem43.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem43.Image = CType(resources.GetObject("ToolStripMenuItem43.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem43.Name = "ToolStripMenuItem43"
        Me.ToolStripMenuItem43.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem43.Tag = "_1060_004"
        Me.ToolStripMenuItem43.Text = "Minimale Höhe"
        '
        'ToolStripMenuItem44
        '
        Me.ToolStripMenuItem44.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem44.Image = CType(resources.GetObject("ToolStripMenuItem44.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem44.Name = "ToolStripMenuItem44"
        Me.ToolStripMenuItem44.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem44.Tag = "_1060_003"
        Me.ToolStripMenuItem44.Text = "Automatisch auf Ursprung"
        '
        'ToolStripMenuItem45
        '
        Me.ToolStripMenuItem45.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem45.Image = CType(resources.GetObject("ToolStripMenuItem45.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem45.Name = "ToolStripMenuItem45"
        Me.ToolStripMenuItem45.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem45.Tag = "_1060_002"
        Me.ToolStripMenuItem45.Text = "genaues verschieben"
        '
        'ToolStripMenuItem46
        '
        Me.ToolStripMenuItem46.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem46.Image = My.Resources.Resources.copy
        Me.ToolStripMenuItem46.Name = "ToolStripMenuItem46"
        Me.ToolStripMenuItem46.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem46.Tag = "_1060_001"
        Me.ToolStripMenuItem46.Text = "Kopieren/Verschieben"
        '
        'TSAnsicht
        '
        Me.TSAnsicht.Dock = System.Windows.Forms.DockStyle.None
        Me.TSAnsicht.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.TSAnsicht.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem7, Me.ToolStripMenuItem8, Me.ToolStripMenuItem9})
        Me.TSAnsicht.Location = New System.Drawing.Point(127, 210)
        Me.TSAnsicht.Name = "TSAnsicht"
        Me.TSAnsicht.Size = New System.Drawing.Size(96, 31)
        Me.TSAnsicht.TabIndex = 4
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem7.Image = CType(resources.GetObject("ToolStripMenuItem7.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem7.Text = "Zoom +"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem8.Image = CType(resources.GetObject("ToolStripMenuItem8.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem8.Text = "Zoom -"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripMenuItem9.Image = CType(resources.GetObject("ToolStripMenuItem9.Image"), System.Drawing.Image)
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(28, 28)
        Me.ToolStripMenuItem9.Text = "Einpassen"
        '
        'BottomToolStripPanel
        '
        Me.BottomToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.BottomToolStripPanel.Name = "BottomToolStripPanel"
        Me.BottomToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.BottomToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.BottomToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'TopToolStripPanel
        '
        Me.TopToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopToolStripPanel.Name = "TopToolStripPanel"
        Me.TopToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.TopToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.TopToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'RightToolStripPanel
        '
        Me.RightToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.RightToolStripPanel.Name = "RightToolStripPanel"
        Me.RightToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.RightToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.RightToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'LeftToolStripPanel
        '
        Me.LeftToolStripPanel.Location = New System.Drawing.Point(0, 0)
        Me.LeftToolStripPanel.Name = "LeftToolStripPanel"
        Me.LeftToolStripPanel.Orientation = System.Windows.Forms.Orientation.Horizontal
        Me.LeftToolStripPanel.RowMargin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.LeftToolStripPanel.Size = New System.Drawing.Size(0, 0)
        '
        'ContentPanel
        '
        Me.ContentPanel.Size = New System.Drawing.Size(8, 0)
        '
        'FileOpen
        '
        Me.FileOpen.FileName = "FileOpen"
        Me.FileOpen.Title = "Dateiauswahl"
        '
        'CAMView
        '
        Me.AllowDrop = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(1006, 761)
        Me.Controls.Add(Me.ToolStripContainer1)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.MinimumSize = New System.Drawing.Size(1014, 800)
        Me.Name = "CAMView"
        Me.Text = "CAMView"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.TSFile.ResumeLayout(False)
        Me.TSFile.PerformLayout()
        Me.ToolStripContainer1.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainer1.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainer1.ResumeLayout(False)
        Me.ToolStripContainer1.PerformLayout()
        Me.ToolStripContainer3.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer3.ResumeLayout(False)
        Me.ToolStripContainer3.PerformLayout()
        Me.ToolStripContainer2.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainer2.ResumeLayout(False)
        Me.ToolStripContainer2.PerformLayout()
        Me.StatusPanel.ContentPanel.ResumeLayout(False)
        Me.StatusPanel.ContentPanel.PerformLayout()
        Me.StatusPanel.ResumeLayout(False)
        Me.StatusPanel.PerformLayout()
        CType(Me.PBDraw, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PropertiePanel.ContentPanel.ResumeLayout(False)
        Me.PropertiePanel.ResumeLayout(False)
        Me.PropertiePanel.PerformLayout()
        Me.TSAnpassen.ResumeLayout(False)
        Me.TSAnpassen.PerformLayout()
        Me.TSBearbeiten.ResumeLayout(False)
        Me.TSBearbeiten.PerformLayout()
        Me.TSBemassung.ResumeLayout(False)
        Me.TSBemassung.PerformLayout()
        Me.TSZeichnen.ResumeLayout(False)
        Me.TSZeichnen.PerformLayout()
        Me.TSHintergrund.ResumeLayout(False)
        Me.TSHintergrund.PerformLayout()
        Me.TSPlatzieren.ResumeLayout(False)
        Me.TSPlatzieren.PerformLayout()
        Me.TSAnsicht.ResumeLayout(False)
        Me.TSAnsicht.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
