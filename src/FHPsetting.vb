''' <summary>
''' Holds the program's settings as shared properties backed by shared fields, so every part of the
''' program reads one set of values without creating an instance. Each setter checks its value and
''' either ignores it or clamps it into range, while the Ini functions supply defaults that
''' Initialize writes straight into the fields. Load resets everything through Initialize and then
''' overlays values read by BinaryFileIO.Load, passing each through its setter. Save gathers the
''' public properties into a Hashtable and writes it with BinaryFileIO.Save. Failures in these three
''' methods are logged through LogKit.Write and never reach the caller.
''' </summary>
<Serializable()> _
     Public Class FHPsetting

    ''' <summary>
    ''' These are constants, not properties, so the reflection loops in Save and Load never visit
    ''' them and they are not stored in the settings file.
    ''' </summary>
    Public Const CanvasWidth As Integer = 640
    Public Const CanvasHeight As Integer = 480
    Public Const ScreenWidth As Integer = 320
    Public Const ScreenHeight As Integer = 240

    Private Shared _instance As FHPsetting

    Private Shared _ColorOnScreenBack As Color
    Public Shared Property ColorOnScreenBack() As Color
        Get

            Return _ColorOnScreenBack
        End Get
        Set(ByVal value As Color)
            ' Color.Empty is ignored rather than stored, so the previous color stays; the other
            ' color setters follow the same rule, and in Load an empty color from the file leaves
            ' the Initialize default in place.
            If value = Drawing.Color.Empty Then Exit Property
            _ColorOnScreenBack = value
        End Set
    End Property

    Private Shared _ColorOutScreenBack As Color
    Public Shared Property ColorOutScreenBack() As Color
        Get

            Return _ColorOutScreenBack
        End Get
        Set(ByVal value As Color)
            If value = Drawing.Color.Empty Then Exit Property
            _ColorOutScreenBack = value
        End Set
    End Property

    Private Shared _ColorDrawline As Color
    Public Shared Property ColorDrawline() As Color
        Get

            Return _ColorDrawline
        End Get
        Set(ByVal value As Color)
            If value = Drawing.Color.Empty Then Exit Property
            _ColorDrawline = value
        End Set
    End Property

    Private Shared _ColorGaid As Color
    Public Shared Property ColorGaid() As Color
        Get

            Return _ColorGaid
        End Get
        Set(ByVal value As Color)
            If value = Drawing.Color.Empty Then Exit Property
            _ColorGaid = value
        End Set
    End Property

    Private Shared _ColorNode As Color
    Public Shared Property ColorNode() As Color
        Get

            Return _ColorNode
        End Get
        Set(ByVal value As Color)
            If value = Drawing.Color.Empty Then Exit Property
            _ColorNode = value
        End Set
    End Property

    Private Shared _ColorNodeLine As Color
    Public Shared Property ColorNodeLine() As Color
        Get

            Return _ColorNodeLine
        End Get
        Set(ByVal value As Color)
            If value = Drawing.Color.Empty Then Exit Property
            _ColorNodeLine = value
        End Set
    End Property

    Private Shared _NodeInterval As Integer
    Public Shared Property NodeInterval() As Integer 
        Get

            Return _NodeInterval
        End Get
        Set(ByVal value As Integer)
            ' Values below 1 are dropped and the old interval stays; for example, setting 0 after
            ' Initialize keeps 30.
            If value < 1 Then Exit Property
            _NodeInterval = value
        End Set
    End Property

    Private Shared _PictureName As String
    ''' <summary>
    ''' Any string is accepted here, and the default is an empty string; Load skips entries that are
    ''' Nothing, so a null stored name leaves the default in place.
    ''' </summary>
    Public Shared Property PictureName() As String
        Get

            Return _PictureName
        End Get
        Set(ByVal value As String)
            _PictureName = value
        End Set
    End Property

    Private Shared _PanoramaName As String
    Public Shared Property PanoramaName() As String
        Get

            Return _PanoramaName
        End Get
        Set(ByVal value As String)
            _PanoramaName = value
        End Set
    End Property

    Private Shared _GaidWidth As Integer
    Public Shared Property GaidWidth() As Integer
        Get
            Return _GaidWidth
        End Get
        Set(ByVal value As Integer)
            ' Unlike NodeInterval, an out-of-range width is clamped instead of ignored: setting -5
            ' stores 1.
            If value < 1 Then
                value = 1
            End If
            _GaidWidth = value
        End Set
    End Property

    Private Shared _Gaidheight As Integer
    Public Shared Property GaidHeight() As Integer
        Get
            Return _Gaidheight
        End Get
        Set(ByVal value As Integer)
            If value < 1 Then
                value = 1
            End If
            _Gaidheight = value
        End Set
    End Property

    Private Shared _GaidUse As Boolean
    Public Shared Property GaidUse() As Boolean
        Get

            Return _GaidUse
        End Get
        Set(ByVal value As Boolean)
            _GaidUse = value
        End Set
    End Property

    Private Shared _PictureNumber As Integer
    Public Shared Property PictureNumber() As Integer
        Get

            Return _PictureNumber
        End Get
        Set(ByVal value As Integer)
            ' Only 1 to 50 is accepted; a value such as 51 is ignored and the current number kept.
            If value < 1 Or value > 50 Then Exit Property
            _PictureNumber = value
        End Set
    End Property

    Private Shared _PictureZoom As Integer
    Public Shared Property PictureZoom() As Integer
        Get

            Return _PictureZoom
        End Get
        Set(ByVal value As Integer)
            ' Zoom accepts 0 to 2000 inclusive; IniPictureZoom gives 100.
            If value < 0 Or value > 2000 Then Exit Property
            _PictureZoom = value
        End Set
    End Property

    Private Shared _PictureOpacity As Integer
    Public Shared Property PictureOpacity() As Integer
        Get

            Return _PictureOpacity
        End Get
        Set(ByVal value As Integer)
            ' Opacity uses the same 0 to 2000 range as zoom, with a default of 0.
            If value < 0 Or value > 2000 Then Exit Property
            _PictureOpacity = value
        End Set
    End Property

    Private Shared _PictureEffect As Integer
    Public Shared Property PictureEffect() As Integer
        Get

            Return _PictureEffect
        End Get
        Set(ByVal value As Integer)
            ' Only 0, 1 or 2 is kept; the default is 0.
            If value < 0 Or value > 2 Then Exit Property
            _PictureEffect = value
        End Set
    End Property

    Private Shared _PictureEffectStr As Integer
    Public Shared Property PictureEffectStr() As Integer
        Get

            Return _PictureEffectStr
        End Get
        Set(ByVal value As Integer)
            ' The accepted range is 1 to 9, and the default is 1.
            If value < 1 Or value > 9 Then Exit Property
            _PictureEffectStr = value
        End Set
    End Property

    Private Shared _PictureSpeed As Integer
    Public Shared Property PictureSpeed() As Integer
        Get

            Return _PictureSpeed
        End Get
        Set(ByVal value As Integer)
            ' Only the lower bound of 1 is checked, so any positive value is kept; the default is
            ' 120.
            If value < 1 Then Exit Property
            _PictureSpeed = value
        End Set
    End Property

    Private Shared _PictureSpeedSub As Integer
    Public Shared Property PictureSpeedSub() As Integer
        Get

            Return _PictureSpeedSub
        End Get
        Set(ByVal value As Integer)
            ' The accepted range is 0 to 6, and the default is 4.
            If value < 0 Or value > 6 Then Exit Property
            _PictureSpeedSub = value
        End Set
    End Property

    Private Shared _PictureRed As Integer
    Public Shared Property PictureRed() As Integer
        Get

            Return _PictureRed
        End Get
        Set(ByVal value As Integer)
            ' PictureRed, PictureGreen, PictureBlue and PictureSai each accept 0 to 200 and
            ' default to 100, the middle of that range.
            If value < 0 Or value > 200 Then Exit Property
            _PictureRed = value
        End Set
    End Property

    Private Shared _PictureGreen As Integer
    Public Shared Property PictureGreen() As Integer
        Get

            Return _PictureGreen
        End Get
        Set(ByVal value As Integer)
            If value < 0 Or value > 200 Then Exit Property
            _PictureGreen = value
        End Set
    End Property

    Private Shared _PictureBlue As Integer
    Public Shared Property PictureBlue() As Integer
        Get

            Return _PictureBlue
        End Get
        Set(ByVal value As Integer)
            If value < 0 Or value > 200 Then Exit Property
            _PictureBlue = value
        End Set
    End Property

    Private Shared _PictureSai As Integer
    Public Shared Property PictureSai() As Integer
        Get

            Return _PictureSai
        End Get
        Set(ByVal value As Integer)
            If value < 0 Or value > 200 Then Exit Property
            _PictureSai = value
        End Set
    End Property

    Private Shared _PictureType As Boolean
    Public Shared Property PictureType() As Boolean
        Get

            Return _PictureType
        End Get
        Set(ByVal value As Boolean)
            _PictureType = value
        End Set
    End Property

    Private Shared _PictureVarX As Integer
    Public Shared Property PictureVarX() As Integer
        Get
            Return _PictureVarX
        End Get
        Set(ByVal value As Integer)
            ' This is clamped like GaidWidth, so 0 or a negative value becomes 1; the default is 1
            ' for X and 2 for Y.
            If value < 1 Then
                value = 1
            End If
            _PictureVarX = value
        End Set
    End Property

    Private Shared _PictureVarY As Integer
    Public Shared Property PictureVarY() As Integer
        Get
            Return _PictureVarY
        End Get
        Set(ByVal value As Integer)
            If value < 1 Then
                value = 1
            End If
            _PictureVarY = value
        End Set
    End Property

    Private Shared _PictureConnect As Boolean
    Public Shared Property PictureConnect() As Boolean
        Get

            Return _PictureConnect
        End Get
        Set(ByVal value As Boolean)
            _PictureConnect = value
        End Set
    End Property

    Private Shared _PictureTransp As Boolean
    Public Shared Property PictureTransp() As Boolean
        Get

            Return _PictureTransp
        End Get
        Set(ByVal value As Boolean)
            _PictureTransp = value
        End Set
    End Property

#Region "預設值"

    ''' <summary>
    ''' The Ini functions are the single source of defaults: Initialize copies them into the fields,
    ''' and because they are public, other code can read a default without changing the current
    ''' setting.
    ''' </summary>
    Public Shared Function IniColorOnScreenBack() As Color
        Return Drawing.Color.LightBlue
    End Function

    Public Shared Function IniColorOutScreenBack() As Color
        Return Drawing.Color.WhiteSmoke
    End Function

    Public Shared Function IniColorDrawline() As Color
        Return Drawing.Color.Yellow
    End Function

    Public Shared Function IniColorGaid() As Color
        Return Drawing.Color.YellowGreen
    End Function

    Public Shared Function IniColorNode() As Color
        Return Drawing.Color.Blue
    End Function

    Public Shared Function IniColorNodeLine() As Color
        Return Drawing.Color.Red
    End Function

    Public Shared Function IniNodeInterval() As Integer
        Return 30
    End Function

    Public Shared Function IniPictureName() As String
        Return String.Empty
    End Function

    Public Shared Function IniPanoramaName() As String
        Return String.Empty
    End Function

    Public Shared Function IniGaidWidth() As Integer
        Return 16
    End Function

    Public Shared Function IniGaidHeight() As Integer
        Return 16
    End Function

    Public Shared Function IniGaidUse() As Boolean
        Return True
    End Function

    Public Shared Function IniPictureNumber() As Integer
        Return 1
    End Function

    Public Shared Function IniPictureZoom() As Integer
        Return 100
    End Function

    Public Shared Function IniPictureOpacity() As Integer
        Return 0
    End Function

    Public Shared Function IniPictureEffect() As Integer
        Return 0
    End Function

    Public Shared Function IniPictureEffectStr() As Integer
        Return 1
    End Function

    Public Shared Function IniPictureSpeed() As Integer
        Return 120
    End Function

    Public Shared Function IniPictureSpeedSub() As Integer
        Return 4
    End Function

    Public Shared Function IniPictureRed() As Integer
        Return 100
    End Function

    Public Shared Function IniPictureGreen() As Integer
        Return 100
    End Function

    Public Shared Function IniPictureBlue() As Integer
        Return 100
    End Function

    Public Shared Function IniPictureSai() As Integer
        Return 100
    End Function

    Public Shared Function IniPictureType() As Boolean
        Return False
    End Function

    Public Shared Function IniPictureVarX() As Integer
        Return 1
    End Function

    Public Shared Function IniPictureVarY() As Integer
        Return 2
    End Function

    Public Shared Function IniPictureConnect() As Boolean
        Return False
    End Function

    Public Shared Function IniPictureTransp() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Defaults are written straight into the backing fields, bypassing the setters' checks; every
    ''' default already lies inside its setter's range, for example PictureSpeedSub 4 within 0 to 6,
    ''' and no default color is Color.Empty.
    ''' </summary>
    Public Shared Sub Initialize()
        Try
            _ColorOnScreenBack = IniColorOnScreenBack()
            _ColorOutScreenBack = IniColorOutScreenBack()
            _ColorDrawline = IniColorDrawline()
            _ColorGaid = IniColorGaid()
            _ColorNode = IniColorNode()
            _ColorNodeLine = IniColorNodeLine()
            _NodeInterval = IniNodeInterval()
            _PictureName = IniPictureName()
            _PanoramaName = IniPanoramaName()
            _GaidWidth = IniGaidWidth()
            _Gaidheight = IniGaidHeight()
            _GaidUse = IniGaidUse()
            _PictureNumber = IniPictureNumber()
            _PictureZoom = IniPictureZoom()
            _PictureOpacity = IniPictureOpacity()
            _PictureEffect = IniPictureEffect()
            _PictureEffectStr = IniPictureEffectStr()
            _PictureSpeed = IniPictureSpeed()
            _PictureSpeedSub = IniPictureSpeedSub()
            _PictureRed = IniPictureRed()
            _PictureGreen = IniPictureGreen()
            _PictureBlue = IniPictureBlue()
            _PictureSai = IniPictureSai()
            _PictureType = IniPictureType()
            _PictureVarX = IniPictureVarX()
            _PictureVarY = IniPictureVarY()
            _PictureConnect = IniPictureConnect()
            _PictureTransp = IniPictureTransp()
        Catch ex As Exception
            ' An exception here leaves the fields assigned before it at their defaults and the
            ' rest at whatever they held before.
            Dim mb1 As System.Reflection.MethodBase = _
                System.Reflection.MethodBase.GetCurrentMethod
            LogKit.Write(mb1, ex.Message)
        End Try
    End Sub
#End Region

    Public Shared Sub Load()
        Try
            ' The reset comes first, so a setting that is missing from the file, Nothing, or
            ' rejected by its setter keeps its default instead of a value from an earlier load or
            ' change.
            Initialize()
            ' BinaryFileIO.Load returns Nothing when the file cannot be opened or read, after
            ' logging the error; in that case every setting stays at its default.
            Dim obj As Object = BinaryFileIO.Load
            If Not obj Is Nothing Then
                ' If the file holds something other than a Hashtable, this cast throws and the
                ' catch below logs it, leaving all settings at their defaults.
                Dim myhash As Hashtable = CType(obj, Hashtable)
                Dim proper As Reflection.PropertyInfo
                ' GetProperties with no flags returns the public properties, shared ones included;
                ' Save walks the same list, so the keys written there match the keys looked up
                ' here, and both loops skip a property named Instance.
                For Each proper In GetType(FHPsetting).GetProperties
                    If proper.Name <> "Instance" Then
                        ' Keys are each property's ToString text, which holds its type and name,
                        ' such as "Int32 NodeInterval"; renaming a property or changing its type
                        ' means an older entry is no longer found and the default stays.
                        If Not myhash(proper.ToString) Is Nothing Then
                            ' SetValue runs the property's setter, so stored values get the same
                            ' range checks as any other assignment; a value of the wrong type
                            ' throws, and properties not yet reached in the loop keep their
                            ' defaults.
                            proper.SetValue(Nothing, myhash(proper.ToString), Nothing)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Dim mb1 As System.Reflection.MethodBase = _
                System.Reflection.MethodBase.GetCurrentMethod
            LogKit.Write(mb1, ex.Message)
        End Try

    End Sub

    Public Shared Sub Save()
        Try
            ' The table maps each property's ToString text to its current value, which are the
            ' same keys that Load reads back.
            Dim myhash As New Hashtable
            Dim proper As Reflection.PropertyInfo
            For Each proper In GetType(FHPsetting).GetProperties
                If proper.Name <> "Instance" Then
                    ' GetValue works with Nothing as its target because every property here is
                    ' Shared.
                    myhash(proper.ToString) = proper.GetValue(Nothing, Nothing)
                End If
            Next
            ' If building the table throws, this line is never reached and the file on disk stays
            ' as it was.
            BinaryFileIO.Save(myhash)
        Catch ex As Exception
            Dim mb1 As System.Reflection.MethodBase = _
                System.Reflection.MethodBase.GetCurrentMethod
            LogKit.Write(mb1, ex.Message)
        End Try
    End Sub

End Class
