Option Strict On
Option Explicit On


Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Melvera.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property appbar_check() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("appbar_check"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property appbar_close() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("appbar_close"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property appbar_magnify_browse() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("appbar_magnify_browse"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Xgreen() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Xgreen"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Xred() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Xred"), System.Drawing.Icon)
            End Get
        End Property

        Friend ReadOnly Property Xorange() As System.Drawing.Icon
            Get
                Return CType(ResourceManager.GetObject("Xorange"), System.Drawing.Icon)
            End Get
        End Property

        '''<summary>The alert sound, a WAV stream for My.Computer.Audio.Play.</summary>
        Friend ReadOnly Property telvevik_alert() As System.IO.UnmanagedMemoryStream
            Get
                Return ResourceManager.GetStream("telvevik_alert")
            End Get
        End Property
    End Module
End Namespace
