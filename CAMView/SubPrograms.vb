''' <summary>
''' Keeps subprogram entries, each with a start point, a name and a number, in a growable array.
''' aSubPgm stores one entry behind Object-typed properties that write into typed fields.
''' SubPrograms appends entries through add and resets them through Clear.
''' </summary>
Public Class aSubPgm

    Private myPgmName As String
    Private myPgmNumber As Integer
    Private myStartpos As PointF

    Public Sub New()
        PgmName = ""
        PgmNumber = -1
        Startpos = New PointF(0, 0)
    End Sub

    Public Sub New(ByRef aStartpos As PointF, Optional ByVal aPgmName As String = "", Optional ByVal aPgmNumber As Integer = -1)
        PgmName = aPgmName
        PgmNumber = aPgmNumber
        Startpos = aStartpos
    End Sub

    Public Property PgmName As Object
        Get
            Return myPgmName
        End Get
        Set(value As Object)
            myPgmName = value
        End Set
    End Property

    Public Property PgmNumber As Object
        Get
            Return myPgmNumber
        End Get
        Set(value As Object)
            myPgmNumber = value
        End Set
    End Property

    Public Property Startpos As Object
        Get
            Return myStartpos
        End Get
        Set(value As Object)
            myStartpos = value
        End Set
    End Property

End Class

Public Class SubPrograms

    ''' <summary>
    ''' Starts with one empty slot; after n calls to add it holds exactly n entries at indices 0 to
    ''' n - 1.
    ''' </summary>
    Private mySubpgms(0) As aSubPgm
    Private myNbSubpgms As Integer = 0

    Public Sub add(ByVal Startpos As PointF, Optional ByVal PgmName As String = "", Optional ByVal PgmNumber As Integer = -1)
        myNbSubpgms = myNbSubpgms + 1
        ReDim Preserve mySubpgms(myNbSubpgms - 1)
        mySubpgms(myNbSubpgms - 1) = New aSubPgm(Startpos, PgmName, PgmNumber)
    End Sub

    Public Sub Clear()
        myNbSubpgms = 0
        ' Returns to the single empty slot, the same as the initial state.
        ReDim mySubpgms(0)
    End Sub

End Class
