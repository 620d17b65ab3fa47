' Small holder objects pair a display name with a value, so list and combo controls show the name
' through ToString while code reads the value back through ItemData. clsMyList keeps an Integer
' value and a separate String value behind an overloaded ItemData, while clsMyListText keeps a
' single String value.
Imports System.Data.SQLite
Imports System.Drawing.Printing

Public Class clsMyList
    Dim sName As String = "", iID As Integer = 0, iIDS As String
    Public Sub New()

    End Sub
    Public Sub New(ByVal Name As String, ByVal ID As Integer)
        sName = Name
        iID = ID
    End Sub
    ''' <summary>
    ''' Only Name and ID are stored, with ID going to the string field read by the ItemData(Id)
    ''' overload; the integer value stays 0.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ID As String, ByVal ID1 As String)
        sName = Name
        iIDS = ID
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
            Return iID
        End Get
        Set(ByVal Value As Integer)
            iID = Value
        End Set
    End Property
    ''' <summary>
    ''' Whatever Id is passed, the getter and setter work on the same single string field that the
    ''' three-argument constructor fills.
    ''' </summary>
    Public Property ItemData(ByVal Id As String) As String
        Get
            Return iIDS
        End Get
        Set(ByVal Value As String)
            iIDS = Value
        End Set
    End Property

    ''' <summary>
    ''' Controls that display items through ToString show only the name, so items with equal names
    ''' look identical in a list.
    ''' </summary>
    Overrides Function ToString() As String
        Return sName
    End Function
End Class


Public Class clsMyListText
    Dim sName As String = "", iID As String = 0
    Public Sub New()

    End Sub
    Public Sub New(ByVal Name As String, ByVal ID As String)
        sName = Name
        iID = ID
    End Sub
    Public Property Name() As String
        Get
            Return sName
        End Get
        Set(ByVal Value As String)
            sName = Value
        End Set
    End Property
    Public Property ItemData() As String
        Get
            Return iID
        End Get
        Set(ByVal Value As String)
            iID = Value
        End Set
    End Property
    Overrides Function ToString() As String
        Return sName
    End Function
End Class
