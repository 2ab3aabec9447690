Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Recursos

        Private resourceMan As Global.System.Resources.ResourceManager

        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galnelia.ClubeWinforms.Recursos", GetType(Recursos).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property empresa_200() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("empresa_200", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fundovertical() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fundovertical", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icone_barral_64() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icone_barral_64", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icone_buscar2_400() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icone_buscar2_400", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icone_buscar_modulo_400() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icone_buscar_modulo_400", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icone_cartao_de_acesso_400() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icone_cartao_de_acesso_400", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icone_cofre_400() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icone_cofre_400", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icone_login_400_branco() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icone_login_400_branco", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
