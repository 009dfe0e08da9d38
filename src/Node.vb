' Holds the settings of one path node: a position, an offset pair OX/OY, display values such as
' zoom, opacity, colour channels, effect and speed, and links to the nodes before and after it.
' NodeMap fills these from its own template values when a node is added, and it sets the two
' links, so a chain of nodes can be walked in either direction. X and Y read and write the fields
' of one stored Point, and Location returns that Point whole.
Imports System.Drawing
Public Class Node

    Private _Number As Byte
    Private _Fname As String
    Private _Type As Boolean
    Private _VX As Integer
    Private _VY As Integer
    ''' <summary>
    ''' The position lives in this one Point. X and Y change its fields in place, which works
    ''' because it is a field and not a property returning a copy.
    ''' </summary>
    Private _Point As System.Drawing.Point
    Private _Connect As Boolean
    Private _Zoom As Integer
    Private _Opacity As Integer
    Private _Trans As Boolean
    Private _R As Integer
    Private _G As Integer
    Private _B As Integer
    Private _S As Integer
    Private _Effect As Byte
    Private _str As Integer
    Private _Speed As Integer
    Private _OX As Integer
    Private _OY As Integer

    ''' <summary>
    ''' Links to the following and preceding node. Beforenode stays null for the first node and for
    ''' any node added with StartFlg True, so a null Beforenode marks the start of a stroke.
    ''' </summary>
    Private _NextNode As Node
    Private _BefNode As Node

    Public Property Number() As Byte
        Get
            Return _Number
        End Get
        Set(ByVal Value As Byte)
            ' A Byte is below 1 only when it is 0. Setting 0 is therefore ignored and the previous
            ' number is kept, while every value from 1 to 255 is stored.
            If Value < 1 Then
                Return
            End If
            _Number = Value
        End Set
    End Property
    Public Property Type() As Boolean
        Get
            Return _Type
        End Get
        Set(ByVal Value As Boolean)
            _Type = Value
        End Set
    End Property
    Public Property FileName() As String
        Get
            Return _Fname
        End Get
        Set(ByVal Value As String)
            _Fname = Value
        End Set
    End Property
    Public Property VX() As Integer
        Get
            Return _VX
        End Get
        Set(ByVal Value As Integer)
            ' Clamps to at least 1, so 0 or -5 are stored as 1.
            If Value < 1 Then Value = 1
            _VX = Value
        End Set
    End Property
    Public Property VY() As Integer
        Get
            Return _VY
        End Get
        Set(ByVal Value As Integer)
            ' Same lower bound of 1 as VX.
            If Value < 1 Then Value = 1
            _VY = Value
        End Set
    End Property
    Public Property Connect() As Boolean
        Get
            Return _Connect
        End Get
        Set(ByVal Value As Boolean)
            _Connect = Value
        End Set
    End Property
    Public Property X() As Integer
        Get
            Return _Point.X
        End Get
        Set(ByVal Value As Integer)
            _Point.X = Value
        End Set
    End Property
    Public Property Y() As Integer
        Get
            Return _Point.Y
        End Get
        Set(ByVal Value As Integer)
            _Point.Y = Value
        End Set
    End Property
    Public Property Zoom() As Integer
        Get
            Return _Zoom
        End Get
        Set(ByVal Value As Integer)
            ' Negative zoom is stored as 0, and no upper bound is applied.
            If Value < 0 Then Value = 0
            _Zoom = Value
        End Set
    End Property
    Public Property Opacity() As Integer
        Get
            Return _Opacity
        End Get
        Set(ByVal Value As Integer)
            ' Negative opacity becomes 0, and no upper bound is applied here.
            If Value < 0 Then Value = 0
            _Opacity = Value
        End Set
    End Property
    Public Property Transp() As Boolean
        Get
            Return _Trans
        End Get
        Set(ByVal Value As Boolean)
            _Trans = Value
        End Set
    End Property
    Public Property R() As Integer
        Get
            Return _R
        End Get
        Set(ByVal Value As Integer)
            _R = Value
        End Set
    End Property
    Public Property G() As Integer
        Get
            Return _G
        End Get
        Set(ByVal Value As Integer)
            _G = Value
        End Set
    End Property
    Public Property B() As Integer
        Get
            Return _B
        End Get
        Set(ByVal Value As Integer)
            _B = Value
        End Set
    End Property
    Public Property S() As Integer
        Get
            Return _S
        End Get
        Set(ByVal Value As Integer)
            _S = Value
        End Set
    End Property
    Public Property Effect() As Byte
        Get
            Return _Effect
        End Get
        Set(ByVal Value As Byte)
            ' Only 0, 1 and 2 are kept; any value from 3 to 255 is replaced by 0.
            If Value < 0 Or Value > 2 Then Value = 0
            _Effect = Value
        End Set
    End Property
    Public Property Str() As Integer
        Get
            Return _str
        End Get
        Set(ByVal Value As Integer)
            _str = Value
        End Set
    End Property
    Public Property Speed() As Integer
        Get
            Return _Speed
        End Get
        Set(ByVal Value As Integer)
            ' Unlike NodeMap.Speed, this setter stores negative values unchanged.
            _Speed = Value
        End Set
    End Property
    Public Property OX() As Integer
        Get
            Return _OX
        End Get
        Set(ByVal Value As Integer)
            _OX = Value
        End Set
    End Property
    Public Property OY() As Integer
        Get
            Return _OY
        End Get
        Set(ByVal Value As Integer)
            _OY = Value
        End Set
    End Property
    Public Property Nextnode() As Node
        Get
            Return _NextNode
        End Get
        Set(ByVal value As Node)
            _NextNode = value
        End Set
    End Property

    Public Property Beforenode() As Node
        Get
            Return _BefNode
        End Get
        Set(ByVal value As Node)
            _BefNode = value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored Point by value, so changing the returned Point does not move the node; X
    ''' and Y must be used for that.
    ''' </summary>
    Public ReadOnly Property Location() As System.Drawing.Point
        Get
            Return _Point
        End Get
    End Property

End Class
