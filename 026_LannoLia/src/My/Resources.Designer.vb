Namespace My.Resources

    ''' <summary>
    ''' The framework's pictures and texts (My\Resources.resx), read through the resource manager. The pictures are blank
    ''' placeholders and the terms of use are empty: the originals are not in the sources.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("LannoLia.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property TermosUso() As String
            Get
                Return ResourceManager.GetString("TermosUso")
            End Get
        End Property

        Friend ReadOnly Property abertura() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("abertura"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ani_impressao() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ani_impressao"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ani_progresso() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ani_progresso"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bmpORDER_ASC() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bmpORDER_ASC"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property bmpORDER_DESC() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("bmpORDER_DESC"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cadeado() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cadeado"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property checkbox_0() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("checkbox_0"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property checkbox_1() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("checkbox_1"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fundo() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fundo"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property nuvem_offline() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("nuvem_offline"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property OutlookTaskMarkComplete() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("OutlookTaskMarkComplete"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ReminderSet() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("ReminderSet"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SignatureGallery() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SignatureGallery"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sobre() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("sobre"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property WindowsCascade() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("WindowsCascade"), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
