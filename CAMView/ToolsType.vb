''' <summary>
''' Tool slots: nine cutting slots and five each for marking, text, drilling and other; NoTool comes
''' last, with value 29.
''' </summary>
Public Enum ToolsType
    Cut1
    Cut2
    Cut3
    Cut4
    Cut5
    Cut6
    Cut7
    Cut8
    Cut9
    Mark1
    Mark2
    Mark3
    Mark4
    Mark5
    Text1
    Text2
    Text3
    Text4
    Text5
    Drill1
    Drill2
    Drill3
    Drill4
    Drill5
    Other1
    Other2
    Other3
    Other4
    Other5
    NoTool
End Enum
