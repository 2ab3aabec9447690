Imports System.IO
Imports System.Drawing.Imaging
Imports Galnelia.DBA

''' <summary>
''' The biometric templates of the people (pessoas_digitais) and when each was last sent to each equipment
''' (pessoas_digitais_envios).
''' </summary>
Partial Public Class PessoasDigitais
    ''' <summary>
    ''' Session handed in by the constructor; every method takes its database connection and the
    ''' current user's id from it.
    ''' </summary>
    Private minhaSESSAO As Sessao

    Sub New(ByRef SessaoAtual As Sessao)
        minhaSESSAO = SessaoAtual
    End Sub

    Public Function IncluirDigital(ByVal Dados As stuDIGITAL) As ResultadoGravacaoDigital
        ' Passing 0 as the id means the duplicate-code check excludes only a row with id 0, so any
        ' existing template with the same code blocks the insert.
        Dim resultado As ResultadoGravacaoDigital = Checa_Dados(0, Dados)
        If resultado <> ResultadoGravacaoDigital.Sucesso Then Return resultado
        Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
        bd.Inicia_Insert("pessoas_digitais")
        InsereCampos(bd, Dados)
        ' Only an insert writes the creation user and date; AlterarDigital writes the alteration
        ' pair instead and leaves these as they were.
        bd.Insere_Campo("criacao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
        bd.Insere_Campo("criacao_data", Now, TiposCampos.Data)
        bd.Atualiza()
        Return ResultadoGravacaoDigital.Sucesso
    End Function

    Public Function AlterarDigital(ByVal DigitalID As Integer, ByVal Dados As stuDIGITAL) As ResultadoGravacaoDigital
        Dim resultado As ResultadoGravacaoDigital = Checa_Dados(DigitalID, Dados)
        If resultado <> ResultadoGravacaoDigital.Sucesso Then Return resultado
        Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
        bd.Inicia_Update("pessoas_digitais")
        InsereCampos(bd, Dados)
        bd.Insere_Campo("alteracao_usu_id", minhaSESSAO.DadosUsuario.ID, TiposCampos.Inteiro)
        bd.Insere_Campo("alteracao_data", Now, TiposCampos.Data)
        ' The WHERE on id limits the update to this template; the same validation as the insert
        ' runs first, with this id so the row does not count as its own duplicate.
        bd.Insere_Where("id", DigitalID, TiposCampos.Inteiro)
        bd.Atualiza()
        Return ResultadoGravacaoDigital.Sucesso
    End Function

    Public Sub ExcluirDigital(ByVal DigitalID As Integer)
        ' Send records go first so that none is left pointing at a template id that no longer
        ' exists.
        Exclui(minhaSESSAO, "pessoas_digitais_envios", "digital_id", DigitalID)
        Exclui(minhaSESSAO, "pessoas_digitais", "id", DigitalID)
    End Sub

    ''' <summary>
    ''' Returns False with Dados untouched when the id is not found; otherwise every field,
    ''' including the audit pair, is overwritten from the row.
    ''' </summary>
    Public Function LocalizarDigital(ByVal DigitalID As Integer, ByRef Dados As stuDIGITAL) As Boolean
        Using dt As DataTable = Consulta(minhaSESSAO, "select * from pessoas_digitais where id = @p0", DigitalID)
            If dt.Rows.Count = 0 Then Return False
            Dim linha As DataRow = dt.Rows(0)
            Dados.PessoaID = CInt(linha("pessoa_id"))
            Dados.MatriculaDigital = LeTexto(linha, "matricula_digital")
            Dados.Dedo = CByte(LeInteiro(linha, "dedo"))
            Dados.Master = CBool(linha("master"))
            Dados.Panico = CBool(linha("panico"))
            ' A NULL template comes back as Nothing, the same value InsereCampos turns into DBNull
            ' when saving.
            Dados.Template = If(IsDBNull(linha("template")), Nothing, CType(linha("template"), Byte()))
            Dados.TemplateCodigo = LeTexto(linha, "template_codigo")
            Dados.TemplateQualidade = CByte(LeInteiro(linha, "template_qualidade"))
            ' The -1 given here is the value RetornaListaManutencaoDigitais treats as a template
            ' of no biometric kind.
            Dados.TipoBiometria = LeInteiro(linha, "tipo_biometria", -1)
            ' The column holds the blob written by BytesImagens.
            Dados.ImagensDigitais = LeImagens(linha("imagens_digitais"))
            Dados.ControleReg.CriacaoIDUsuario = LeInteiro(linha, "criacao_usu_id")
            Dados.ControleReg.CriacaoData = LeData(linha, "criacao_data")
            Dados.ControleReg.AlteracaoIDUsuario = LeInteiro(linha, "alteracao_usu_id")
            Dados.ControleReg.AlteracaoData = LeData(linha, "alteracao_data")
        End Using
        Return True
    End Function

    ''' <summary>The id of the template with that code, 0 when there is none.</summary>
    Public Function RetornaID(ByVal TemplateCodigo As String) As Integer
        Return IDPorDescricao(minhaSESSAO, "pessoas_digitais", TemplateCodigo, "template_codigo")
    End Function

    ''' <summary>Records that the template was sent to the equipment at DataEnvio; Nothing: it is no longer there.</summary>
    Public Sub AtualizaDataEnvio(ByVal DigitalID As Integer, ByVal EquipamentoID As Integer, ByVal DataEnvio As Date)
        Dim bd As IDBConnection = Cria_Database(minhaSESSAO)
        ' Deleting before inserting keeps this method from leaving more than one send row for a
        ' template and equipment pair.
        bd.Inicia_Delete("pessoas_digitais_envios")
        bd.Insere_Where("digital_id", DigitalID, TiposCampos.Inteiro)
        bd.Insere_Where("equipamento_id", EquipamentoID, TiposCampos.Inteiro)
        bd.Atualiza()
        ' Nothing for a Date is its default value, so passing it only removes the send record and
        ' inserts nothing.
        If DataEnvio <> Nothing Then Inclui(minhaSESSAO, "pessoas_digitais_envios", "digital_id", DigitalID, "equipamento_id", EquipamentoID, "data", DataEnvio)
    End Sub

    ''' <summary>The equipments the template is on: code, description and when it was sent.</summary>
    Public Function RetornaDatasEnvio(ByVal DigitalID As Integer) As DataTable
        Return Consulta(minhaSESSAO, "select e.codigo, e.descricao, d.data from pessoas_digitais_envios d, equipamentos e " &
                        "where e.id = d.equipamento_id and d.digital_id = @p0 order by e.codigo", DigitalID)
    End Function

    ''' <summary>
    ''' The templates of this kind (and those of no kind) to keep on the equipment, with the finger as a letter in
    ''' dedo_nome (A = 0): with SomenteNaoEnviadas only those not sent to it since their last change, with
    ''' SomenteLiberadas only those of people who are not blocked.
    ''' </summary>
    Public Function RetornaListaManutencaoDigitais(ByVal EquipamentoID As Integer, ByVal TipoBiometria As Integer,
                                                   ByVal SomenteNaoEnviadas As Boolean, ByVal SomenteLiberadas As Boolean) As DataTable
        ' Through the coalesce, a template whose kind is NULL or -1 matches any requested kind:
        ' with TipoBiometria 3, rows of kind 3, NULL and -1 are all returned.
        Dim sql As String = "select p.n_identificador, d.dedo, d.master, d.panico, d.template_codigo, d.tipo_biometria " &
                            "from pessoas_digitais d, pessoas p where p.id = d.pessoa_id and p.n_identificador is not null " &
                            "and coalesce(d.tipo_biometria, -1) in (@p1, -1)"
        ' A send counts only if it is at or after the last change (or creation when never
        ' changed), so a template altered after it was sent shows up again.
        If SomenteNaoEnviadas Then sql &= " and not exists (select 1 from pessoas_digitais_envios e where e.digital_id = d.id " &
                                          "and e.equipamento_id = @p0 and e.data >= coalesce(d.alteracao_data, d.criacao_data))"
        If SomenteLiberadas Then sql &= " and p.estado <> 1"
        ' Arguments bind by position, so EquipamentoID is @p0 and TipoBiometria is @p1 in the SQL
        ' above.
        Dim lista As DataTable = Consulta(minhaSESSAO, sql & " order by p.n_identificador, d.dedo", EquipamentoID, TipoBiometria)
        lista.Columns.Add("dedo_nome", GetType(String))
        For Each linha As DataRow In lista.Rows
            ' The finger index becomes a letter by adding the code of "A": dedo 2 gives 67, which
            ' is "C".
            linha("dedo_nome") = Chr(LeInteiro(linha, "dedo") + 65)
        Next
        Return lista
    End Function

    Private Function Checa_Dados(ByVal DigitalID As Integer, ByVal Dados As stuDIGITAL) As ResultadoGravacaoDigital
        ' The checks run in this order and the first failure is the one reported, so a missing
        ' person hides any problem with the codes.
        If Valor(minhaSESSAO, "select id from pessoas where id = @p0", Dados.PessoaID) Is Nothing Then Return ResultadoGravacaoDigital.PessoaNaoEncontrada
        If Valor(minhaSESSAO, "select id from usuarios where id = @p0", minhaSESSAO.DadosUsuario.ID) Is Nothing Then Return ResultadoGravacaoDigital.UsuarioNaoEncontrado
        If String.IsNullOrEmpty(Dados.MatriculaDigital) Then Return ResultadoGravacaoDigital.NIdentificadorInvalido
        If ContemSQLInvalido(Dados.MatriculaDigital) Then Return ResultadoGravacaoDigital.CodigoInvalido
        If String.IsNullOrEmpty(Dados.TemplateCodigo) OrElse ContemSQLInvalido(Dados.TemplateCodigo) Then Return ResultadoGravacaoDigital.TemplateInvalido
        ' The id in "id <> @p1" lets an altered template keep its own code while any other row
        ' with that code makes it a duplicate.
        If Valor(minhaSESSAO, "select id from pessoas_digitais where template_codigo = @p0 and id <> @p1", Dados.TemplateCodigo, DigitalID) IsNot Nothing Then
            Return ResultadoGravacaoDigital.CodigoDuplicado
        End If
        Return ResultadoGravacaoDigital.Sucesso
    End Function

    Private Shared Sub InsereCampos(ByVal bd As IDBConnection, ByVal Dados As stuDIGITAL)
        bd.Insere_Campo("pessoa_id", Dados.PessoaID, TiposCampos.Inteiro)
        bd.Insere_Campo("matricula_digital", Dados.MatriculaDigital, TiposCampos.Texto)
        ' A template of Nothing is stored as NULL; no field type is given for this binary column.
        bd.Insere_Campo("template", If(Dados.Template, CObj(DBNull.Value)))
        bd.Insere_Campo("template_codigo", Dados.TemplateCodigo, TiposCampos.Texto)
        ' The byte values are widened to Integer to match the integer field type.
        bd.Insere_Campo("dedo", CInt(Dados.Dedo), TiposCampos.Inteiro)
        bd.Insere_Campo("master", Dados.Master, TiposCampos.Logico)
        bd.Insere_Campo("panico", Dados.Panico, TiposCampos.Logico)
        bd.Insere_Campo("template_qualidade", CInt(Dados.TemplateQualidade), TiposCampos.Inteiro)
        bd.Insere_Campo("tipo_biometria", Dados.TipoBiometria, TiposCampos.Inteiro)
        ' The images are packed into one blob, or NULL when there is no array.
        bd.Insere_Campo("imagens_digitais", BytesImagens(Dados.ImagensDigitais))
    End Sub

    ''' <summary>The images one after another, each as PNG after its length (0 for a missing image).</summary>
    Private Shared Function BytesImagens(ByVal Imagens As Image()) As Object
        ' No array gives NULL, while an empty array gives an empty blob, so the two read back
        ' differently.
        If Imagens Is Nothing Then Return DBNull.Value
        Using ms As New MemoryStream, escritor As New BinaryWriter(ms)
            For Each imagem As Image In Imagens
                Using png As New MemoryStream
                    If imagem IsNot Nothing Then imagem.Save(png, ImageFormat.Png)
                    ' BinaryWriter writes the length as a four-byte little-endian integer; a
                    ' missing image leaves png empty and writes length 0 with no bytes. Two images
                    ' of 1200 bytes and none give 4 + 1200 + 4 = 1208 bytes.
                    escritor.Write(CInt(png.Length))
                    escritor.Write(png.ToArray)
                End Using
            Next
            Return ms.ToArray
        End Using
    End Function

    Private Shared Function LeImagens(ByVal Bytes As Object) As Image()
        If IsDBNull(Bytes) Then Return Nothing
        Dim imagens As New List(Of Image)
        Using leitor As New BinaryReader(New MemoryStream(CType(Bytes, Byte())))
            ' Reads length-and-bytes pairs until the blob ends, so the order of the images and the
            ' gaps left by missing ones are restored.
            While leitor.BaseStream.Position < leitor.BaseStream.Length
                Dim tamanho As Integer = leitor.ReadInt32
                ' A length of 0 puts Nothing back in that position. The stream given to
                ' Image.FromStream is left open, since GDI+ needs it for as long as the image
                ' lives.
                imagens.Add(If(tamanho = 0, Nothing, Image.FromStream(New MemoryStream(leitor.ReadBytes(tamanho)))))
            End While
        End Using
        Return imagens.ToArray
    End Function
End Class
