Option Strict On
Option Explicit On

Namespace My.Resources

    '''<summary>
    '''  The images the designers read as Recursos.x, kept in Resources.resx and read through its ResourceManager.
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Recursos

        ''' <summary>
        ''' ResourceManager and Culture resolve to the members of the Resources module in this same
        ''' namespace. These images therefore come from the same lazily created manager and the same
        ''' culture setting. While Culture is Nothing, lookup uses the current UI culture.
        ''' </summary>
        Friend ReadOnly Property empresa_200() As Global.System.Drawing.Bitmap
            Get
                ' GetObject returns Nothing for a name that is not among the resources, and CType
                ' of Nothing gives Nothing, so a missing entry makes this return Nothing. An entry
                ' stored as another type would raise InvalidCastException instead.
                Return CType(ResourceManager.GetObject("empresa_200", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fundovertical() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fundovertical", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icone_barral_64() As Global.System.Drawing.Bitmap
            Get
                ' The key string must match the resx entry name exactly. Renaming only this
                ' property keeps the lookup working, while renaming only the entry makes the
                ' getter return Nothing.
                Return CType(ResourceManager.GetObject("icone_barral_64", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icone_buscar2_400() As Global.System.Drawing.Bitmap
            Get
                ' icone_buscar2_400 and icone_buscar_modulo_400 are separate entries, each looked
                ' up on its own.
                Return CType(ResourceManager.GetObject("icone_buscar2_400", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icone_buscar_modulo_400() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icone_buscar_modulo_400", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icone_cartao_de_acesso_400() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icone_cartao_de_acesso_400", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icone_cofre_400() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("icone_cofre_400", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property icone_login_400_branco() As Global.System.Drawing.Bitmap
            Get
                ' Every access decodes the image again and returns a new Bitmap, so a caller that
                ' uses it repeatedly can keep its own reference.
                Return CType(ResourceManager.GetObject("icone_login_400_branco", Culture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
