''' <summary>
''' Stores one dialog item's visibility, format and position behind Object-typed properties whose
''' setters convert assigned values to the stored types.
''' </summary>
Public Class DlgItemClass
    Dim isVisible As Boolean = False
    Dim myFormat As DlgItemTypeEnum = DlgItemTypeEnum.asString
    Dim myPosition As Integer = -1

    Public Property visible() As Object
        Set(value As Object)
            isVisible = CBool(value)
        End Set
        Get
            Return isVisible
        End Get
    End Property

    Public Sub New()
        isVisible = False
        ' This runs after the field initializers, so a new item's format is asSingle, not
        ' asString.
        myFormat = DlgItemTypeEnum.asSingle
        myPosition = -1
    End Sub

    Public Property Format() As Object
        Set(value As Object)
            ' The value goes through CInt first, so numeric strings are accepted, and any integer
            ' is kept even without a matching enum member.
            myFormat = CType(CInt(value), DlgItemTypeEnum)
        End Set
        Get
            Return myFormat
        End Get
    End Property

    Public Property Position() As Object
        Set(value As Object)
            myPosition = CInt(value)
        End Set
        Get
            Return myPosition
        End Get
    End Property
End Class
