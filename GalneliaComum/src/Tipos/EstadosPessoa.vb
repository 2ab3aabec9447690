''' <summary>
''' State of a person, as stored in pessoas.estado: 0 active, 1 blocked, 2 released, 3 switched off.
''' The forms name the four states in several ways (Situação1..4 are the combo positions).
''' </summary>
Public Enum TipoEstadoPessoa
    Ativo = 0
    Bloqueado = 1
    Livre = 2
    Desligado = 3
    Todas = -1

    Normal = Ativo
    Trabalha = Ativo
    Situação1 = Ativo
    Ferias = Bloqueado
    ProximoInativar = Bloqueado
    Situação2 = Bloqueado
    Provisorio = Livre
    Inativo = Livre
    Situação3 = Livre
    Demitido = Desligado
    NaoTrabalha = Desligado
    Situação4 = Desligado
End Enum

Public Enum Pessoas_Estado
    Excluido = 3
End Enum

Public Enum SituacoesPessoa
    Espera = 3
End Enum

Public Enum TpSitPessoa
    DESLIGADO = 3
End Enum

Public Class stuPESSOAS
    Public Enum PessoaEstado
        Suspensa = 3
    End Enum
End Class

''' <summary>Number of a person, as stored in pessoas_numeros.tipo_numero (0 n_identificador, 1 n_provisorio).</summary>
Public Enum TiposNumero
    ID = 0
    Provisório = 1
    Nenhum = 2

    Cracha = ID
    Cartao = Provisório
    eNENHUM = Nenhum
End Enum

''' <summary>Sort order of the person listings (the reports' ordem 1..8; anything else sorts by name).</summary>
Public Enum OrdenacaoListagemPessoas
    Matricula = 1
    Horario = 2
    Classificacao = 3
    Nivel = 4
    Situacao = 5
    Vencimento = 6
    Empresa = 7
    Aniversario = 8
End Enum
