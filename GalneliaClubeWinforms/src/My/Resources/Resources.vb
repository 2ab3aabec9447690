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
    Friend Module Resources

        ''' <summary>
        ''' Stays Nothing until ResourceManager is first read. After that the one instance is reused
        ''' by every getter here and in Recursos.
        ''' </summary>
        Private resourceMan As Global.System.Resources.ResourceManager

        ''' <summary>
        ''' Nothing by default, which makes each lookup use the thread's current UI culture. A value
        ''' set through Culture overrides that for every later lookup.
        ''' </summary>
        Private resourceCulture As Global.System.Globalization.CultureInfo

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                ' ReferenceEquals tests for Nothing directly, without going through any overloaded
                ' equality.
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    ' The base name must equal the embedded resources name built from
                    ' Resources.resx in this assembly. If it does not, GetObject raises
                    ' MissingManifestResourceException rather than returning Nothing.
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Galnelia.ClubeWinforms.Resources", GetType(Resources).Assembly)
                    ' The manager is built in a local and assigned only once it is complete, so
                    ' resourceMan never holds a partly constructed manager.
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                ' Returns the stored override, or Nothing when none was set.
                Return resourceCulture
            End Get
            Set
                ' The new culture takes effect on the next getter call. Images and byte arrays
                ' already returned are not reloaded.
                resourceCulture = value
            End Set
        End Property

        Friend ReadOnly Property adicionar() As Global.System.Drawing.Bitmap
            Get
                ' When a specific culture finds no entry with this name, ResourceManager falls
                ' back to the neutral and then the invariant resources before returning Nothing.
                Return CType(ResourceManager.GetObject("adicionar", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property apagar_ultima() As Global.System.Drawing.Bitmap
            Get
                ' The cast is the only check made on the entry. A non-image entry stored under
                ' this name fails here with InvalidCastException.
                Return CType(ResourceManager.GetObject("apagar_ultima", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property barra() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("barra", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property barra_consumo() As Global.System.Drawing.Bitmap
            Get
                ' barra and barra_consumo are distinct entries, so changing one image leaves the
                ' other untouched.
                Return CType(ResourceManager.GetObject("barra_consumo", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property biometria() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("biometria", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property botao_cinza() As Global.System.Drawing.Bitmap
            Get
                ' Each read creates a new Bitmap from the stored data. Reading this inside a paint
                ' loop decodes it on every pass.
                Return CType(ResourceManager.GetObject("botao_cinza", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btABRIR() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("btABRIR", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btADICIONAR() As Global.System.Drawing.Bitmap
            Get
                ' btADICIONAR and adicionar are separate entries, even though both are images.
                Return CType(ResourceManager.GetObject("btADICIONAR", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btCAL() As Global.System.Drawing.Bitmap
            Get
                ' The lookup is by exact key, so the resx entry must be named btCAL to match.
                Return CType(ResourceManager.GetObject("btCAL", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btLIIMPAR() As Global.System.Drawing.Bitmap
            Get
                ' The key is spelled btLIIMPAR, and the resx entry must carry that same spelling
                ' for the lookup to succeed.
                Return CType(ResourceManager.GetObject("btLIIMPAR", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btPROCURAR() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("btPROCURAR", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property btREMOVER() As Global.System.Drawing.Bitmap
            Get
                ' btREMOVER and remover are looked up independently; changing the image behind one
                ' does not change the other.
                Return CType(ResourceManager.GetObject("btREMOVER", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property catraca() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("catraca", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property desmarcar() As Global.System.Drawing.Bitmap
            Get
                ' desmarcar and marcar are two separate entries with no link between them.
                Return CType(ResourceManager.GetObject("desmarcar", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property enviar() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("enviar", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fundo_barra() As Global.System.Drawing.Bitmap
            Get
                ' fundo_barra and fundo_workspace each come from their own entry and are decoded
                ' separately on each access.
                Return CType(ResourceManager.GetObject("fundo_barra", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property fundo_workspace() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("fundo_workspace", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iACOMPANHAMENTOS_M() As Global.System.Drawing.Bitmap
            Get
                ' The name passed to GetObject is case-sensitive by default, so the entry must
                ' keep this exact casing.
                Return CType(ResourceManager.GetObject("iACOMPANHAMENTOS_M", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iAGENDA() As Global.System.Drawing.Bitmap
            Get
                ' This reads only the entry named iAGENDA.
                Return CType(ResourceManager.GetObject("iAGENDA", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iAGENDA1() As Global.System.Drawing.Bitmap
            Get
                ' iAGENDA1 is a separate entry from iAGENDA, and nothing here keeps the two images
                ' alike.
                Return CType(ResourceManager.GetObject("iAGENDA1", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iAJUDA() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iAJUDA", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iAMBIENTES() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iAMBIENTES", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iAVISOS() As Global.System.Drawing.Bitmap
            Get
                ' With resourceCulture Nothing, this resolves against the UI culture of the thread
                ' that reads it, not the thread that created the manager.
                Return CType(ResourceManager.GetObject("iAVISOS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iBACKUP() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iBACKUP", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iBANCOS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iBANCOS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iBLOQEXTRAS() As Global.System.Drawing.Bitmap
            Get
                ' iBLOQEXTRAS and iLIBEXTRAS are separate keys, read independently.
                Return CType(ResourceManager.GetObject("iBLOQEXTRAS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iCAMERA() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iCAMERA", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iCLASSIF() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iCLASSIF", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property ico_boleto_faturado() As Global.System.Drawing.Bitmap
            Get
                ' The key mixes lowercase and an underscore, unlike most names here, and must
                ' still match the entry exactly.
                Return CType(ResourceManager.GetObject("ico_boleto_faturado", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iCONFIG() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iCONFIG", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iCONFIGS_P() As Global.System.Drawing.Bitmap
            Get
                ' iCONFIG and iCONFIGS_P are distinct entries.
                Return CType(ResourceManager.GetObject("iCONFIGS_P", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iCONTA_CORRENTE() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iCONTA_CORRENTE", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iCONTA_PAGAR() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iCONTA_PAGAR", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iCONTA_RECEBER() As Global.System.Drawing.Bitmap
            Get
                ' iCONTA_RECEBER, iCONTA_RECEBER_P and iRECEBER each name a separate entry.
                Return CType(ResourceManager.GetObject("iCONTA_RECEBER", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iCONTA_RECEBER_P() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iCONTA_RECEBER_P", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iDB_LIMPEZA() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iDB_LIMPEZA", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iDICA() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iDICA", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iDIGITAL() As Global.System.Drawing.Bitmap
            Get
                ' iDIGITAL and biometria are separate entries, looked up on their own.
                Return CType(ResourceManager.GetObject("iDIGITAL", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iEMAIL_MULTIPLOS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iEMAIL_MULTIPLOS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iEMAILS() As Global.System.Drawing.Bitmap
            Get
                ' iEMAILS and iEMAIL_MULTIPLOS differ only by key, and each returns its own
                ' Bitmap.
                Return CType(ResourceManager.GetObject("iEMAILS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iEMPRESAS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iEMPRESAS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iENTRADA() As Global.System.Drawing.Bitmap
            Get
                ' iENTRADA and iSAIDA are independent lookups.
                Return CType(ResourceManager.GetObject("iENTRADA", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iENVREC() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iENVREC", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iEQUIP_ESP() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iEQUIP_ESP", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iEQUIP_FUNCOES() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iEQUIP_FUNCOES", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iEQUIPS() As Global.System.Drawing.Bitmap
            Get
                ' iEQUIPS, iEQUIP_ESP and iEQUIP_FUNCOES each read their own entry.
                Return CType(ResourceManager.GetObject("iEQUIPS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iESTADOCIVIL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iESTADOCIVIL", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iETIQUETA() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iETIQUETA", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iFECHAR_TODAS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iFECHAR_TODAS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iFERIADOS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iFERIADOS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iHORARIOS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iHORARIOS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iHORARIOS_P2() As Global.System.Drawing.Bitmap
            Get
                ' iHORARIOS_P2 is its own entry, apart from iHORARIOS.
                Return CType(ResourceManager.GetObject("iHORARIOS_P2", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iLAYOUTS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iLAYOUTS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iLIBEXTRAS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iLIBEXTRAS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iLOGS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iLOGS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iMASSA() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iMASSA", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iMENSAGENS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iMENSAGENS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iMENUS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iMENUS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property imgICONE() As Global.System.Drawing.Bitmap
            Get
                ' A new Bitmap comes back on each read, so a form that assigns it to several
                ' controls can read it once and share that reference.
                Return CType(ResourceManager.GetObject("imgICONE", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property imgREL() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("imgREL", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property imgREL_PERSONALIZADO() As Global.System.Drawing.Bitmap
            Get
                ' imgREL and imgREL_PERSONALIZADO are separate entries.
                Return CType(ResourceManager.GetObject("imgREL_PERSONALIZADO", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iNIVEIS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iNIVEIS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iNIVEIS_P() As Global.System.Drawing.Bitmap
            Get
                ' iNIVEIS and iNIVEIS_P are separate entries.
                Return CType(ResourceManager.GetObject("iNIVEIS_P", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iNUMESP() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iNUMESP", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property invalido() As Global.System.Drawing.Bitmap
            Get
                ' Returns Nothing if no entry named invalido exists, so a caller that draws the
                ' result should allow for that case.
                Return CType(ResourceManager.GetObject("invalido", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iONLINE() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iONLINE", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iPERGUNTAS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iPERGUNTAS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iPESSOAS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iPESSOAS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iPESSOAS_P() As Global.System.Drawing.Bitmap
            Get
                ' iPESSOAS and iPESSOAS_P are separate entries.
                Return CType(ResourceManager.GetObject("iPESSOAS_P", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iPLANTA() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iPLANTA", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iPROCESSO() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iPROCESSO", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iPRODUTOS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iPRODUTOS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iRECEBER() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iRECEBER", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iREGISTRO() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iREGISTRO", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iREGISTRO_MEN() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iREGISTRO_MEN", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iREL_FOTOS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iREL_FOTOS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iREL_P() As Global.System.Drawing.Bitmap
            Get
                ' iREL_P is read separately from iREL_FOTOS and imgREL.
                Return CType(ResourceManager.GetObject("iREL_P", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iSAIDA() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iSAIDA", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iSAIR() As Global.System.Drawing.Bitmap
            Get
                ' iSAIR is its own entry, apart from iSAIDA.
                Return CType(ResourceManager.GetObject("iSAIR", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iSERVICO() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iSERVICO", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iSUPORTE() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iSUPORTE", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iTIPFOTO() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iTIPFOTO", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iTIPO_PRODUTO() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iTIPO_PRODUTO", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iTIPO_SERVICO() As Global.System.Drawing.Bitmap
            Get
                ' iTIPO_SERVICO and iSERVICO are separate entries, as are iTIPO_PRODUTO and
                ' iPRODUTOS.
                Return CType(ResourceManager.GetObject("iTIPO_SERVICO", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iTROCA() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iTROCA", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iTURMA() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iTURMA", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iUSUARIOS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iUSUARIOS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property iVEICULOS() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("iVEICULOS", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property limpar_tudo() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("limpar_tudo", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mao() As Global.System.Drawing.Bitmap
            Get
                ' mao and mao_pqn are two entries, and each is decoded on its own read.
                Return CType(ResourceManager.GetObject("mao", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property mao_pqn() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("mao_pqn", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property marcar() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("marcar", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property receber() As Global.System.Drawing.Bitmap
            Get
                ' receber and iRECEBER are separate keys with no link between them.
                Return CType(ResourceManager.GetObject("receber", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property recepcao_fundo_dentro() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("recepcao_fundo_dentro", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property recepcao_fundo_fora() As Global.System.Drawing.Bitmap
            Get
                ' recepcao_fundo_dentro and recepcao_fundo_fora are separate entries.
                Return CType(ResourceManager.GetObject("recepcao_fundo_fora", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        ''' <summary>
        ''' Unlike the Bitmap getters, this casts to Byte(), so the entry must be stored as binary
        ''' data. Nothing here reads or interprets the bytes.
        ''' </summary>
        Friend ReadOnly Property rel_acessos_pessoa_listagem() As Byte()
            Get
                ' A missing entry gives Nothing here too, so callers get no empty array to fall
                ' back on.
                Return CType(ResourceManager.GetObject("rel_acessos_pessoa_listagem", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property rel_acessos_pessoa_presencas() As Byte()
            Get
                ' This is read the same way as the other Byte() entries, through the shared
                ' manager and culture.
                Return CType(ResourceManager.GetObject("rel_acessos_pessoa_presencas", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property rel_ficha_inscricao() As Byte()
            Get
                ' Another raw byte entry. A change of culture can make this return a different
                ' entry's bytes if localized copies exist.
                Return CType(ResourceManager.GetObject("rel_ficha_inscricao", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property rel_lista_chamada() As Byte()
            Get
                ' A binary entry like the other rel_ getters; the cast fails if the entry is not
                ' stored as bytes.
                Return CType(ResourceManager.GetObject("rel_lista_chamada", resourceCulture), Byte())
            End Get
        End Property

        Friend ReadOnly Property remover() As Global.System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("remover", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property sensor_ani1() As Global.System.Drawing.Bitmap
            Get
                ' Like every Bitmap getter above, this reads through the shared ResourceManager
                ' with the current resourceCulture and returns a new Bitmap each time.
                Return CType(ResourceManager.GetObject("sensor_ani1", resourceCulture), Global.System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
