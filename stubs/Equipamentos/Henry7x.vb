' Stand-in for a 7x-series turnstile/reader controller (network protocol not available here).

''' <summary>
''' Offline jobs of a 7x controller, and the settings texts of the controller (equipamentos.config) and of a
''' person (pessoas.h7x_config). On the online server the controller is reached through the Kernel7x object
''' given to UsarKernelInstanciado, at index H7xThread.
''' </summary>
Public Class Henry7x
    Inherits EquipamentoSimulado
    Implements IDisposable

    Public Enum TipoLiberacaoBraco
        Padrao
        Liberado
        Bloqueado
    End Enum

    ''' <summary>Relays a controller fires when it answers by itself (offline).</summary>
    Public Structure Config7xControladora
        Public Rele1, Rele2, Rele3 As Boolean
    End Structure

    ''' <summary>Relays fired for one person.</summary>
    Public Structure Config7xPessoa
        Public Rele1, Rele2, Rele3 As Boolean
    End Structure

    ''' <summary>The settings of one controller, kept in equipamentos.config.</summary>
    Public Structure ConfigHenry7x
        Public Serial485, BiometriaOnline, LiberarAmbos, LeitorasNDigitais, AmbosLadosLeitoras, AmbosLadosExcetoVisitantes As Boolean
        ''' <summary>Reader kind of ports 1 and 3 (3: the reader always gives an entry).</summary>
        Public Leitor1, Leitor3 As Integer
        Public ProcessoPortaAbertaID, ProcessoPortaArrombadaID, ProcessoBotoeiraID, ProcessoPortaForcadaID As Integer
        Public TipoLiberacaoBraco As TipoLiberacaoBraco
        Public Controladora As Config7xControladora
    End Structure

    Public Property ComunicandoServidor As Boolean
    Public Property H7xThread As Integer
    Private mKernel As Kernel7x.Alternativo

    Public Sub New(ByVal SessaoAtual As Sessao)
        MyBase.New(SessaoAtual)
    End Sub

    ''' <summary>Takes the kernel the online server holds; the jobs still go to the memory of the equipment id.</summary>
    Public Sub UsarKernelInstanciado(ByVal Kernel As Kernel7x.Alternativo)
        mKernel = Kernel
    End Sub

    ''' <summary>The maker's registration file for online biometrics cannot be had here: never registered.</summary>
    Public ReadOnly Property RegistrarBiometriaOnline As Boolean
        Get
            Return False
        End Get
    End Property

    Public Function EnviarDataHora(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaDataHora(Equipamento)
    End Function

    Public Function EnviarPessoasHorarios(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal SomenteSemDigital As Boolean,
                                          ByVal IgnorarBloqueados As Boolean, ByVal SomenteMasters As Boolean) As stuRESPOSTA_OFFLINE
        Return GravaPessoas(Equipamento, SomenteSemDigital, IgnorarBloqueados, SomenteMasters)
    End Function

    Public Function RecebeRegistrosOffline(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal ComunicandoServidor As Boolean) As stuRESPOSTA_OFFLINE
        Return ColetaRegistros(Equipamento)
    End Function

    Public Function RetornaListaDadosOffline() As List(Of stuDADOSOFFLINE)
        Return ListaOffline
    End Function

    Public Sub ApagaListaDadosOffline()
        LimpaListaOffline()
    End Sub

    Public Function EnviaConfiguracoes(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaConfiguracao(Equipamento)
    End Function

    Public Function RecebeConfiguracoes(ByRef Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return LeConfiguracao(Equipamento)
    End Function

    Public Function EnviaMensagensEspecificas(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return GravaMensagensEspecificas(Equipamento)
    End Function

    Public Function EnviaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return GravaDigitais(Equipamento, Lista)
    End Function

    Public Function RecebeListaDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByRef Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return ListaDigitais(Equipamento, Lista)
    End Function

    Public Function RecebeDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Lista As DataTableListaDigitais) As stuRESPOSTA_OFFLINE
        Return ImportaDigitais(Equipamento, Lista)
    End Function

    Public Function ApagarDigitais(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO, ByVal Codigos As String()) As stuRESPOSTA_OFFLINE
        Return RemoveDigitais(Equipamento, Codigos)
    End Function

    Public Function ApagarDigitaisTodas(ByVal Equipamento As Equipamentos.stuEQUIPAMENTO) As stuRESPOSTA_OFFLINE
        Return RemoveDigitais(Equipamento)
    End Function

    Public Function RetornaConfigEquipamento(ByVal Config As String) As ConfigHenry7x
        Return MemoriaEquipamento.LeConfig(Of ConfigHenry7x)(Config)
    End Function

    Public Function RetornaConfig7xControladora(ByVal Config As String) As Config7xControladora
        Return RetornaConfigEquipamento(Config).Controladora
    End Function

    Public Function RetornaConfig7xPessoa(ByVal Config As String) As Config7xPessoa
        Return MemoriaEquipamento.LeConfig(Of Config7xPessoa)(Config)
    End Function

    Public Function RetornaString(ByVal Config As Config7xPessoa) As String
        Return MemoriaEquipamento.TextoConfig(Config)
    End Function

    ''' <summary>The code a 7x controller knows a template by: matrícula, finger and whether it is a master's.</summary>
    Public Function RetornaTemplateCodigo7x(ByVal Matricula As String, ByVal Dedo As Byte, ByVal Master As Boolean) As String
        Return Matricula & "-" & Dedo.ToString & If(Master, "-M", "")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        mKernel = Nothing
    End Sub

End Class
