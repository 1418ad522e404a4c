Namespace My.Resources

    ''' <summary>
    ''' The program's pictures (My Project\Resources.resx), read through the resource manager.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Torravo.PC.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property AddInManager() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("AddInManager", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property Export() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Export", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property GroupSearchResults() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("GroupSearchResults", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property LowImportance() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("LowImportance", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SuButtonBarButton10_Picture() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SuButtonBarButton10_Picture", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SuButtonBarButton11_Picture() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SuButtonBarButton11_Picture", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SuButtonBarButton12_Picture() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SuButtonBarButton12_Picture", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SuButtonBarButton13_Picture() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SuButtonBarButton13_Picture", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SuButtonBarButton14_Picture() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SuButtonBarButton14_Picture", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SuButtonBarButton15_Picture() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SuButtonBarButton15_Picture", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SuButtonBarButton1_Picture() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SuButtonBarButton1_Picture", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SuButtonBarButton2_Picture() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SuButtonBarButton2_Picture", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SuButtonBarButton3_Picture() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SuButtonBarButton3_Picture", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SuButtonBarButton4_Picture() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SuButtonBarButton4_Picture", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SuButtonBarButton5_Picture() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SuButtonBarButton5_Picture", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SuButtonBarButton6_Picture() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SuButtonBarButton6_Picture", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SuButtonBarButton9_Picture() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SuButtonBarButton9_Picture", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property SUCONCORRENCIA() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("SUCONCORRENCIA", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property XmlExport() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("XmlExport", resourceCulture), System.Drawing.Bitmap)
            End Get
        End Property

    End Module

End Namespace
