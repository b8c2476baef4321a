Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Addons.ERP.Primavera.Contabilidade.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property Copy_32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("Copy_32x32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property clear_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("clear_16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property clear_32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("clear_32x32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property documentmap_16x161() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("documentmap_16x161"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property documentmap_32x321() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("documentmap_32x321"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property navigationbar_16x161() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("navigationbar_16x161"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property navigationbar_16x162() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("navigationbar_16x162"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property navigationbar_32x321() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("navigationbar_32x321"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property navigationbar_32x322() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("navigationbar_32x322"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property open_16x161() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("open_16x161"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property open_32x321() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("open_32x321"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property refresh_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("refresh_16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property refresh_32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("refresh_32x32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property replace_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("replace_16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property replace_32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("replace_32x32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property saveandnew_16x16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("saveandnew_16x16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property saveandnew_32x32() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("saveandnew_32x32"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property splash_screen_100() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("splash_screen_100"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property wizard_16x161() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("wizard_16x161"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property wizard_32x321() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("wizard_32x321"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
