' Holds a display name and an integer ID. ToString returns the name, so a list control shows the
' name while ItemData gives back the ID of the chosen item.
Imports Microsoft.VisualBasic.Compatibility

Public Class clsMyList

    'this class can be used to populate combo boxes and listboxes


    Private sName As String = ""
    ''' <summary>
    ''' Declared as Object, but it is only ever set from Integer values and is read back through
    ''' CInt.
    ''' </summary>
    Private nID As Object = 0

    Public Sub New()
    End Sub

    Sub New(ByVal Name As String, ByVal ID As Integer)

        sName = Name
        nID = ID

    End Sub

    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal Value As String)
            sName = Value
        End Set
    End Property

    Public Property ItemData() As Integer
        Get
            Return CInt(nID)
        End Get
        Set(ByVal Value As Integer)
            nID = Value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return sName
    End Function
End Class
