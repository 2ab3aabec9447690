Imports Galnelia.Comum

''' <summary>The members the WPF access viewer (VisuClubeNet AccessViewerWindow) calls, through its own calls.</summary>
Public Class VisualizadorTests

    ''' <summary>
    ''' Replays the viewer's equipment list and last-access lookup against one denied access,
    ''' checking every field the viewer shows.
    ''' </summary>
    <Fact>
    Public Sub ListaEUltimoAcessoComoOVisualizadorConsulta()
        Using d As New Cenario
            Dim classif As String = Unico("Classif"), codigo As String = Unico("V")
            Dim c = d.Novo("classificacoes", "descricao", classif)
            Dim p = d.Pessoa("classificacao_id", c, "n_identificador", "4242")
            Dim e = d.Equipamento("codigo", codigo, "descricao", "Portaria")
            ' This access is expected to be the newest row in eventos_acessos, which the lookup
            ' below finds.
            d.Acesso(p, e, Cenario.Dia, "08:05", Negado:=True)

            ' PreencheLista
            Dim oCONSULTA As New CONSULTAS(d.Sessao)
            Dim dt As DataTable
            dt = oCONSULTA.RetornaTabela("select id, codigo + ' - ' + descricao as descricao from equipamentos order by codigo", 0, False)
            ' The viewer labels each equipment as its code, " - ", then its description, so the
            ' code is needed to find this row.
            Assert.Equal(codigo & " - Portaria", dt.Select("id = " & e)(0)("descricao").ToString)

            ' VerificaEventosAcessos
            Dim sSQL As New Text.StringBuilder
            ' Sorting ids in descending order puts the highest id in the first row, and that row
            ' is taken as the last access. If the table is empty, Rows(0) throws.
            dt = oCONSULTA.RetornaTabela("select id from eventos_acessos order by id desc", 1, False)
            Dim ultimo_acesso_id As ULong = ULong.Parse(dt.Rows(0)("id").ToString)
            sSQL.Append("select a.pessoa_id, a.negado, a.descricao, a.equipamento_id,")
            sSQL.Append(" p.n_identificador, p.nome, p.rg, a.data, a.hora,")
            sSQL.Append(" e.codigo as equip_codigo, e.descricao as equip_descricao,")
            sSQL.Append(" c.descricao as classificacao, p.classificacao_id")
            sSQL.Append(" from eventos_acessos a, pessoas p, equipamentos e, classificacoes c")
            ' These are inner joins written in the where clause, so an access whose person,
            ' equipment or classification row is missing returns no rows, and dt.Rows(0) then
            ' fails.
            sSQL.Append(" where p.id = a.pessoa_id and e.id = a.equipamento_id and c.id = p.classificacao_id and a.id = ")
            sSQL.Append(ultimo_acesso_id.ToString)
            dt = oCONSULTA.RetornaTabela(sSQL.ToString, 0, False)

            With dt.Rows(0)
                Assert.Equal(d.Nome(p), .Item("nome").ToString)
                Assert.Equal("4242", .Item("n_identificador").ToString)
                Assert.Equal(codigo, .Item("equip_codigo").ToString)
                Assert.Equal(classif, .Item("classificacao").ToString)
                Assert.Equal(c, CInt(.Item("classificacao_id")))
                ' The negado value is read through its text form, so CBool has to accept whatever
                ' text the provider gives for a boolean.
                Assert.True(CBool(.Item("negado").ToString))
                ' The time is checked only after modPUBLICO.HoraSegundos turns the stored integer
                ' hora back into hh:mm:ss, so the "08:05" given to Acesso must come back as
                ' "08:05:00".
                Assert.Equal("10/03/2021 - 08:05:00", CDate(.Item("data")).ToString("dd/MM/yyyy") & " - " & modPUBLICO.HoraSegundos(CInt(.Item("hora"))))
            End With
        End Using
    End Sub

    <Fact>
    Public Sub FotoMostradaNoVisualizador()
        Using d As New Cenario
            Dim p = d.Pessoa()
            ' An ordem of -1 puts this photo type ahead of types with a higher ordem in the
            ' viewer's query, so the loop below tries it first.
            Dim f = d.Novo("fotos_cadastro", "descricao, ordem, mostrar_visu", Unico("Foto"), -1, True)
            d.AoFim("delete from pessoas_fotos where pessoa_id = " & p)
            Dim oCLUBE_PESSOAS As New Galnelia.Clube.Pessoas(d.Sessao)
            ' The width and height differ, so the size check would catch swapped dimensions.
            oCLUBE_PESSOAS.SalvaFoto(p, f, New Drawing.Bitmap(30, 40))

            ' VerificaFoto
            Dim foto As System.Drawing.Image = Nothing
            Dim oCONSULTAS As New Galnelia.Comum.Consultas(d.Sessao)
            Using dt = oCONSULTAS.RetornaTabela(("select id from fotos_cadastro where mostrar_visu = " &
                                                    oCONSULTAS.BooleanSQL(True) & " order by ordem"), 0, False)
                ' Stops at the first photo type, by ordem, that has an image for this person. If
                ' none has one, foto stays Nothing and the size assert throws.
                For Each dr As DataRow In dt.Rows
                    foto = oCLUBE_PESSOAS.AbreFoto(p, CInt(dr("id")))
                    If Not foto Is Nothing Then
                        Exit For
                    End If
                Next
            End Using

            Assert.Equal(New Drawing.Size(30, 40), foto.Size)
            ' Saving as GIF checks that the returned image can actually be encoded, not only
            ' measured.
            foto.Save(New IO.MemoryStream(), System.Drawing.Imaging.ImageFormat.Gif)
        End Using
    End Sub

    ''' <summary>
    ''' Checks that a classification's configured background colour reaches the viewer, and that a
    ''' classification with no config gets a default.
    ''' </summary>
    <Fact>
    Public Sub CorDaClassificacaoNoVisualizador()
        Using d As New Cenario
            Dim c = d.Classificacao()
            Dim semTela = d.Classificacao()
            d.Liga("config_telas_pessoas", "classificacao_id, cor_fundo_tela", c, Drawing.Color.LightGreen.ToArgb)

            ' VerificaCorTela
            Dim telas As New ConfigTelasPessoas(d.Sessao)
            Dim configTela = telas.RetornaConfigTela(c)
            Assert.Equal(c, configTela.ClassificacaoID)
            Assert.Equal(Drawing.Color.LightGreen.ToArgb, configTela.CorFundoTela.ToArgb)
            ' A classification with no config still returns an object, with ClassificacaoID 0,
            ' rather than Nothing.
            Assert.Equal(0, telas.RetornaConfigTela(semTela).ClassificacaoID)
        End Using
    End Sub
End Class
