' Declares the controls of a Windows Forms window as fields, together with a small amount of view
' state and references to helper forms. The toolbar buttons, tool strips, menu items, scroll bars,
' file dialogs and tool strip containers are WithEvents fields with no New, so each is Nothing
' until an instance is assigned. Assigning an instance is also what binds any Handles-clause event
' handlers to it. Only Coordform and Drawform are instantiated here. The Private fields (start
' point, last action, scale error, position and last control name) start at their type defaults
' and are not set anywhere in this class.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CAMView
    Inherits System.Windows.Forms.Form

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend makes these reachable from anywhere in the assembly. Because they are WithEvents,
    ''' assigning a new control to one detaches any Handles-clause handlers from the old instance
    ''' and attaches them to the new one. Assigning Nothing leaves those handlers unbound.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem32 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem33 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem34 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem35 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem36 As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' This is one of the ToolStrip fields declared between groups of buttons. Declaration order
    ''' does not put a button on a strip; a button appears on a strip only when it is added to that
    ''' strip's Items collection.
    ''' </summary>
    Friend WithEvents TSAnpassen As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripMenuItem37 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem38 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem39 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem40 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem41 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem42 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSPlatzieren As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripMenuItem43 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem44 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem45 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem46 As System.Windows.Forms.ToolStripButton
    Friend WithEvents TSBemassung As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripMenuItem47 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem48 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem49 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem50 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem51 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem52 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMenuItem53 As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' These eight fields differ only by the numeric suffix (none, then 1 to 7) and are separate
    ''' controls. Any Handles clause names one exact field, so renaming or removing one also breaks
    ''' the handlers that reference it.
    ''' </summary>
    Friend WithEvents ToolstripAnzeigenausblendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolstripAnzeigenausblendenToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolstripAnzeigenausblendenToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolstripAnzeigenausblendenToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolstripAnzeigenausblendenToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolstripAnzeigenausblendenToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolstripAnzeigenausblendenToolStripMenuItem6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolstripAnzeigenausblendenToolStripMenuItem7 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' A ToolStripContainer has panels on its four edges and a content panel. Strips only dock
    ''' along the edges once they are added to one of those edge panels.
    ''' </summary>
    Friend WithEvents ToolStripContainer3 As System.Windows.Forms.ToolStripContainer
    Friend WithEvents ToolStripContainer2 As System.Windows.Forms.ToolStripContainer
    ''' <summary>
    ''' When the user scrolls, Value stays between Minimum and Maximum minus LargeChange plus one.
    ''' Code that maps Value to a drawing offset must allow for that upper limit. Setting Value in
    ''' code outside Minimum to Maximum throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents HScrollBar1 As System.Windows.Forms.HScrollBar
    Friend WithEvents VScrollBar1 As System.Windows.Forms.VScrollBar
    Friend WithEvents SkalierenHintergrund As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Despite its name, this field is a ToolStripButton, not a ToolStripMenuItem. Casting it to
    ''' ToolStripMenuItem, or putting it in a drop-down, would fail at run time or not type-check.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents GravurbildErzeugenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Unlike ToolStripMenuItem1, this field really is a ToolStripMenuItem, so it can carry
    ''' DropDownItems.
    ''' </summary>
    Friend WithEvents ToolStripMenuItem10 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' ShowDialog returns a DialogResult, and FileName should only be read after it returns OK. A
    ''' cancelled dialog keeps whatever FileName it had before.
    ''' </summary>
    Friend WithEvents FileOpen As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FileSave As System.Windows.Forms.SaveFileDialog
    Friend WithEvents LizenzAnfordernToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LizenzInstallierenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Kreisbogen3PunkteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig15ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig16ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig17ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig18ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' From here to MachConfig30 the names end in an extra 1, while MachConfig15 to 18 do not. Code
    ''' that builds these names from a number must use each field's exact name.
    ''' </summary>
    Friend WithEvents MachConfig19ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig20ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig21ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig22ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig23ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig24ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig25ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig26ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig27ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig28ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig29ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig30ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SCMTria7500700010500ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MakaToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalberaCutE540ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TurkeyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents BatchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Calbera1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MaschinenkonfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MachConfig1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Calbera2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SuperBatchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ImportdefinitionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EsabEssi1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EsabEssi2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Calbera3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EsabEssi3ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Calbera4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EsabEssi4ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IntersectToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EsabEssi5ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MesserDinToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DxfExport2ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DorveTia_KugelfraeserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DorveTia_SchaftfräserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DorveTia_TorusfräserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DorveTia_FasenfräserToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DorveTia_VerlängerungToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DorveTia1ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DemoShapesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BatchShapeDemoToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RechteckToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KreisToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DreieckToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpezialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EsabEssi7ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EsabEssi8ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EsabEssi9ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EsabEssi6ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    ''' <summary>
    ''' At class level, Dim means Private. Point is a structure, so this starts as (0, 0) rather
    ''' than Nothing.
    ''' </summary>
    Dim Startpos As Point
    ''' <summary>
    ''' This is Public and starts at 0. Nothing here limits its range, so any code using it as an
    ''' index has to check it against the number of contours.
    ''' </summary>
    Public actContourNumber As Integer
    ''' <summary>
    ''' Coordform and Drawform are created with the form. The other form fields are declared
    ''' without New, so each stays Nothing until an instance is assigned. Check for Nothing before using one. Being Public, they can also be replaced from
    ''' anywhere in the assembly.
    ''' </summary>
    Public Coordform As New Coordinaten
    ''' <summary>
    ''' Field initializers with New run each time a CAMView is constructed, after the base Form
    ''' constructor. So both helper forms exist, unshown, for the whole life of the window, whether
    ''' or not they are ever displayed.
    ''' </summary>
    Public Drawform As New Drawing_Properties
    Public ColorSelection As Color_Definition
    Public MultiFilesForm As Multifiles
    Public DefaultFontSelector As DefaultFontSelection
    Public Import_Esab_Essi As ImportSettings_Essi
    Public Import_Messer_Din As ImportSettings_Messer
    ''' <summary>
    ''' An enum field starts at the underlying value 0. That is whichever DrawStateEnum member
    ''' equals 0, or an unnamed 0 value if no member does.
    ''' </summary>
    Dim LastAction As Vars.DrawStateEnum
    ''' <summary>
    ''' PointF is a structure, so this starts as (0, 0) and can never be Nothing.
    ''' </summary>
    Dim ScaleError As PointF
    ''' <summary>
    ''' Both names share the As Single clause, so PosX and Posy are both Single and start at 0.
    ''' Single holds about seven significant digits, so very large coordinates lose fractional
    ''' precision.
    ''' </summary>
    Dim PosX, Posy As Single
    ''' <summary>
    ''' The string starts as Nothing. Calling an instance member such as Length on it before it is
    ''' assigned throws NullReferenceException.
    ''' </summary>
    Dim LastControl As String

End Class
