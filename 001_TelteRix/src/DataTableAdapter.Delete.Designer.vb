Partial Public NotInheritable Class DataTableAdapter
    Inherits Global.System.ComponentModel.Component

    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
     Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
     Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Delete, true)>  _
    Public Function DeleteRecord(ByVal Original_PermiteId As Integer, ByVal Original_Permite_CNPJ As String, ByVal Original_Permite_IE As String, ByVal Original_Permite_Nome As String, ByVal Original_Permite_Endereco As String, ByVal Original_Permite_Numero As String, ByVal Original_Permite_Compl As String, ByVal Original_Permite_Bairro As String, ByVal Original_Permite_Municipio As String, ByVal Original_Permite_CodigoMun As String, ByVal Original_Permite_UF As String, ByVal Original_Permite_CEP As String, ByVal Original_Permite_Fone As String, ByVal Original_Permite_Contato As String, ByVal Original_Permite_IM As String, ByVal Original_OrgaoId As String, ByVal Original_Permite_EventosRegraID As String, ByVal Original_Permite_AgendaExpiracao As String, ByVal Original_Obrigatorio_ApresID As String, ByVal Original_Obrigatorio_QtdeDesloc As String, ByVal Original_Obrigatorio_HoraRef As String, ByVal Original_Obrigatorio_Faixa1De As String, ByVal Original_Obrigatorio_Faixa1Ate As String, ByVal Original_Obrigatorio_Faixa1PPU As String, ByVal Original_Obrigatorio_Faixa2De As String, ByVal Original_Obrigatorio_Faixa2Ate As String, ByVal Original_Obrigatorio_Faixa2PPU As String, ByVal Original_Obrigatorio_Faixa3De As String, ByVal Original_Obrigatorio_Faixa3Ate As String, ByVal Original_Obrigatorio_Faixa3PPU As String, ByVal Original_Obrigatorio_Faixa4De As String, ByVal Original_Obrigatorio_Faixa4Ate As String, ByVal Original_Obrigatorio_Faixa4PPU As String, ByVal Original_Obrigatorio_Faixa5De As String, ByVal Original_Obrigatorio_Faixa5Ate As String, ByVal Original_Obrigatorio_Faixa5PPU As String, ByVal Original_Obrigatorio_Faixa6De As String, ByVal Original_Obrigatorio_Faixa6Ate As String, ByVal Original_Obrigatorio_Faixa6PPU As String, ByVal Original_Obrigatorio_Faixa7De As String, ByVal Original_Obrigatorio_Faixa7Ate As String, ByVal Original_Obrigatorio_Faixa7PPU As String, ByVal Original_Obrigatorio_Faixa8De As String, ByVal Original_Obrigatorio_Faixa8Ate As String, ByVal Original_Obrigatorio_Faixa8PPU As String, ByVal Original_Obrigatorio_Faixa9De As String, ByVal Original_Obrigatorio_Faixa9Ate As String, ByVal Original_Obrigatorio_Faixa9PPU As String, ByVal Original_Obrigatorio_Faixa10De As String, ByVal Original_Obrigatorio_Faixa10Ate As String, ByVal Original_Obrigatorio_Faixa10PPU As String, ByVal Original_Permite_PrazoPagto As String, ByVal Original_Obrigatorio_CobraHoraCheia As String, ByVal Original_Obrigatorio_CobraDiariaFixa As String, ByVal Original_Obrigatorio_CobraBandeirada As String, ByVal Original_Obrigatorio_TipoTransporte As String, ByVal Original_Obrigatorio_TPTransporte As String, ByVal Original_Obrigatorio_Media As String, ByVal Original_Obrigatorio_Alerta As String, ByVal Original_Permite_TarifEixosDupla As String, ByVal Original_Permite_TarifEixosTripla As String, ByVal Original_Permite_Tolerancia As String, ByVal Original_Obrigatorio_CobraDesloc As String, ByVal Original_Permite_ValorDiaria1 As String, ByVal Original_Permite_ValorDiaria2 As String, ByVal Original_Permite_ValorHoraDif As String, ByVal Original_Permite_AjudanteValor As String, ByVal Original_Obrigatorio_BanheiroPorChbk As String, ByVal Original_RemovBasicaQtde As String, ByVal Original_RemovMediaQtde As String, ByVal Original_RemovGrandeQtde As String, ByVal Original_RemovGiganteQtde As String, ByVal Original_ToneladaKMRodado As String, ByVal Original_ToneladaKMRodadoVazio As String, ByVal Original_RemovBasicaValor As String, ByVal Original_RemovMediaValor As String, ByVal Original_RemovGrandeValor As String, ByVal Original_RemovGiganteValor As String, ByVal Original_RemovSaidaMat As String, ByVal Original_RemovDocumentos As String, ByVal Original_SaidaMater_Tempo_ID1 As String, ByVal Original_SaidaMater_Valor1 As String, ByVal Original_SaidaMater_Valor2 As String, ByVal Original_Permite_SaidaMaterTempoID As String, ByVal Original_EstadiaEmbarcadoras As String, ByVal Original_ChamadaExtraValor2 As String, ByVal Original_ChamadaExtraTempoDeslocValor1 As String, ByVal Original_ChamadaExtraTempoDeslocValor2 As String, ByVal Original_ChamadaExtraTempoDeslocID1 As String, ByVal Original_ChamadaExtraTempoDeslocID2 As String, ByVal Original_RastreadorMensalidade As String, ByVal Original_RastreadorImplantação As String, ByVal Original_ComBaseFatorCubagem As String, ByVal Original_Permite_PedagioPerc As String, ByVal Original_EmpTaxaCubagem As String, ByVal Original_Permite_PessoaFisica As String) As Integer
        Me.GetDataAdapter().DeleteCommand.Parameters(0).Value = CType(0,Integer)
        Me.GetDataAdapter().DeleteCommand.Parameters(1).Value = CType(Original_PermiteId,Integer)
        If (Original_Permite_CNPJ Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(2).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(3).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(2).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(3).Value = CType(Original_Permite_CNPJ,String)
        End If
        If (Original_Permite_IE Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(4).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(5).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(4).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(5).Value = CType(Original_Permite_IE,String)
        End If
        If (Original_Permite_Nome Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(6).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(7).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(6).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(7).Value = CType(Original_Permite_Nome,String)
        End If
        If (Original_Permite_Endereco Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(8).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(9).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(8).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(9).Value = CType(Original_Permite_Endereco,String)
        End If
        If (Original_Permite_Numero Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(10).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(11).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(10).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(11).Value = CType(Original_Permite_Numero,String)
        End If
        If (Original_Permite_Compl Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(12).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(13).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(12).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(13).Value = CType(Original_Permite_Compl,String)
        End If
        If (Original_Permite_Bairro Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(14).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(15).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(14).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(15).Value = CType(Original_Permite_Bairro,String)
        End If
        If (Original_Permite_Municipio Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(16).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(16).Value = CType(Original_Permite_Municipio,String)
        End If
        If (Original_Permite_CodigoMun Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(17).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(18).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(17).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(18).Value = CType(Original_Permite_CodigoMun,String)
        End If
        If (Original_Permite_UF Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(19).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(19).Value = CType(Original_Permite_UF,String)
        End If
        If (Original_Permite_CEP Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(20).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(21).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(20).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(21).Value = CType(Original_Permite_CEP,String)
        End If
        If (Original_Permite_Fone Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(22).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(23).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(22).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(23).Value = CType(Original_Permite_Fone,String)
        End If
        If (Original_Permite_Contato Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(24).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(25).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(24).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(25).Value = CType(Original_Permite_Contato,String)
        End If
        If (Original_Permite_IM Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(26).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(27).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(26).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(27).Value = CType(Original_Permite_IM,String)
        End If
        If (Original_OrgaoId Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(28).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(29).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(28).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(29).Value = CType(Original_OrgaoId,String)
        End If
        If (Original_Permite_EventosRegraID Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(30).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(31).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(30).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(31).Value = CType(Original_Permite_EventosRegraID,String)
        End If
        If (Original_Permite_AgendaExpiracao Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(32).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(33).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(32).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(33).Value = CType(Original_Permite_AgendaExpiracao,String)
        End If
        If (Original_Obrigatorio_ApresID Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(34).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(35).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(34).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(35).Value = CType(Original_Obrigatorio_ApresID,String)
        End If
        If (Original_Obrigatorio_QtdeDesloc Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(36).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(37).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(36).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(37).Value = CType(Original_Obrigatorio_QtdeDesloc,String)
        End If
        If (Original_Obrigatorio_HoraRef Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(38).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(39).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(38).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(39).Value = CType(Original_Obrigatorio_HoraRef,String)
        End If
        If (Original_Obrigatorio_Faixa1De Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(40).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(41).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(40).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(41).Value = CType(Original_Obrigatorio_Faixa1De,String)
        End If
        If (Original_Obrigatorio_Faixa1Ate Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(42).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(43).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(42).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(43).Value = CType(Original_Obrigatorio_Faixa1Ate,String)
        End If
        If (Original_Obrigatorio_Faixa1PPU Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(44).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(45).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(44).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(45).Value = CType(Original_Obrigatorio_Faixa1PPU,String)
        End If
        If (Original_Obrigatorio_Faixa2De Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(46).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(47).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(46).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(47).Value = CType(Original_Obrigatorio_Faixa2De,String)
        End If
        If (Original_Obrigatorio_Faixa2Ate Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(48).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(49).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(48).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(49).Value = CType(Original_Obrigatorio_Faixa2Ate,String)
        End If
        If (Original_Obrigatorio_Faixa2PPU Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(50).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(51).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(50).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(51).Value = CType(Original_Obrigatorio_Faixa2PPU,String)
        End If
        If (Original_Obrigatorio_Faixa3De Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(52).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(53).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(52).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(53).Value = CType(Original_Obrigatorio_Faixa3De,String)
        End If
        If (Original_Obrigatorio_Faixa3Ate Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(54).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(55).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(54).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(55).Value = CType(Original_Obrigatorio_Faixa3Ate,String)
        End If
        If (Original_Obrigatorio_Faixa3PPU Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(56).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(57).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(56).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(57).Value = CType(Original_Obrigatorio_Faixa3PPU,String)
        End If
        If (Original_Obrigatorio_Faixa4De Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(58).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(59).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(58).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(59).Value = CType(Original_Obrigatorio_Faixa4De,String)
        End If
        If (Original_Obrigatorio_Faixa4Ate Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(60).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(61).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(60).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(61).Value = CType(Original_Obrigatorio_Faixa4Ate,String)
        End If
        If (Original_Obrigatorio_Faixa4PPU Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(62).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(63).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(62).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(63).Value = CType(Original_Obrigatorio_Faixa4PPU,String)
        End If
        If (Original_Obrigatorio_Faixa5De Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(64).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(65).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(64).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(65).Value = CType(Original_Obrigatorio_Faixa5De,String)
        End If
        If (Original_Obrigatorio_Faixa5Ate Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(66).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(66).Value = CType(Original_Obrigatorio_Faixa5Ate,String)
        End If
        If (Original_Obrigatorio_Faixa5PPU Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(67).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(68).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(67).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(68).Value = CType(Original_Obrigatorio_Faixa5PPU,String)
        End If
        If (Original_Obrigatorio_Faixa6De Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(69).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(70).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(69).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(70).Value = CType(Original_Obrigatorio_Faixa6De,String)
        End If
        If (Original_Obrigatorio_Faixa6Ate Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(71).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(72).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(71).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(72).Value = CType(Original_Obrigatorio_Faixa6Ate,String)
        End If
        If (Original_Obrigatorio_Faixa6PPU Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(73).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(74).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(73).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(74).Value = CType(Original_Obrigatorio_Faixa6PPU,String)
        End If
        If (Original_Obrigatorio_Faixa7De Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(75).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(76).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(75).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(76).Value = CType(Original_Obrigatorio_Faixa7De,String)
        End If
        If (Original_Obrigatorio_Faixa7Ate Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(77).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(78).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(77).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(78).Value = CType(Original_Obrigatorio_Faixa7Ate,String)
        End If
        If (Original_Obrigatorio_Faixa7PPU Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(79).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(80).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(79).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(80).Value = CType(Original_Obrigatorio_Faixa7PPU,String)
        End If
        If (Original_Obrigatorio_Faixa8De Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(81).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(82).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(81).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(82).Value = CType(Original_Obrigatorio_Faixa8De,String)
        End If
        If (Original_Obrigatorio_Faixa8Ate Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(83).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(84).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(83).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(84).Value = CType(Original_Obrigatorio_Faixa8Ate,String)
        End If
        If (Original_Obrigatorio_Faixa8PPU Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(85).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(86).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(85).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(86).Value = CType(Original_Obrigatorio_Faixa8PPU,String)
        End If
        If (Original_Obrigatorio_Faixa9De Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(87).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(88).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(87).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(88).Value = CType(Original_Obrigatorio_Faixa9De,String)
        End If
        If (Original_Obrigatorio_Faixa9Ate Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(89).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(90).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(89).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(90).Value = CType(Original_Obrigatorio_Faixa9Ate,String)
        End If
        If (Original_Obrigatorio_Faixa9PPU Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(91).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(92).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(91).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(92).Value = CType(Original_Obrigatorio_Faixa9PPU,String)
        End If
        If (Original_Obrigatorio_Faixa10De Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(93).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(94).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(93).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(94).Value = CType(Original_Obrigatorio_Faixa10De,String)
        End If
        If (Original_Obrigatorio_Faixa10Ate Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(95).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(96).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(95).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(96).Value = CType(Original_Obrigatorio_Faixa10Ate,String)
        End If
        If (Original_Obrigatorio_Faixa10PPU Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(97).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(98).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(97).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(98).Value = CType(Original_Obrigatorio_Faixa10PPU,String)
        End If
        If (Original_Permite_PrazoPagto Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(99).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(100).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(99).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(100).Value = CType(Original_Permite_PrazoPagto,String)
        End If
        If (Original_Obrigatorio_CobraHoraCheia Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(101).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(102).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(101).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(102).Value = CType(Original_Obrigatorio_CobraHoraCheia,String)
        End If
        If (Original_Obrigatorio_CobraDiariaFixa Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(103).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(104).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(103).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(104).Value = CType(Original_Obrigatorio_CobraDiariaFixa,String)
        End If
        If (Original_Obrigatorio_CobraBandeirada Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(105).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(106).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(105).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(106).Value = CType(Original_Obrigatorio_CobraBandeirada,String)
        End If
        If (Original_Obrigatorio_TipoTransporte Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(107).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(108).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(107).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(108).Value = CType(Original_Obrigatorio_TipoTransporte,String)
        End If
        If (Original_Obrigatorio_TPTransporte Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(109).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(110).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(109).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(110).Value = CType(Original_Obrigatorio_TPTransporte,String)
        End If
        If (Original_Obrigatorio_Media Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(111).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(112).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(111).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(112).Value = CType(Original_Obrigatorio_Media,String)
        End If
        If (Original_Obrigatorio_Alerta Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(113).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(114).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(113).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(114).Value = CType(Original_Obrigatorio_Alerta,String)
        End If
        If (Original_Permite_TarifEixosDupla Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(115).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(116).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(115).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(116).Value = CType(Original_Permite_TarifEixosDupla,String)
        End If
        If (Original_Permite_TarifEixosTripla Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(117).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(118).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(117).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(118).Value = CType(Original_Permite_TarifEixosTripla,String)
        End If
        If (Original_Permite_Tolerancia Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(119).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(120).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(119).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(120).Value = CType(Original_Permite_Tolerancia,String)
        End If
        If (Original_Obrigatorio_CobraDesloc Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(121).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(122).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(121).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(122).Value = CType(Original_Obrigatorio_CobraDesloc,String)
        End If
        If (Original_Permite_ValorDiaria1 Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(123).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(124).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(123).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(124).Value = CType(Original_Permite_ValorDiaria1,String)
        End If
        If (Original_Permite_ValorDiaria2 Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(125).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(126).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(125).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(126).Value = CType(Original_Permite_ValorDiaria2,String)
        End If
        If (Original_Permite_ValorHoraDif Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(127).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(128).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(127).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(128).Value = CType(Original_Permite_ValorHoraDif,String)
        End If
        If (Original_Permite_AjudanteValor Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(129).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(130).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(129).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(130).Value = CType(Original_Permite_AjudanteValor,String)
        End If
        If (Original_Obrigatorio_BanheiroPorChbk Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(131).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(132).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(131).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(132).Value = CType(Original_Obrigatorio_BanheiroPorChbk,String)
        End If
        If (Original_RemovBasicaQtde Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(133).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(134).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(133).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(134).Value = CType(Original_RemovBasicaQtde,String)
        End If
        If (Original_RemovMediaQtde Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(135).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(136).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(135).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(136).Value = CType(Original_RemovMediaQtde,String)
        End If
        If (Original_RemovGrandeQtde Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(137).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(138).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(137).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(138).Value = CType(Original_RemovGrandeQtde,String)
        End If
        If (Original_RemovGiganteQtde Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(139).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(140).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(139).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(140).Value = CType(Original_RemovGiganteQtde,String)
        End If
        If (Original_ToneladaKMRodado Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(141).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(141).Value = CType(Original_ToneladaKMRodado,String)
        End If
        If (Original_ToneladaKMRodadoVazio Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(142).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(143).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(142).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(143).Value = CType(Original_ToneladaKMRodadoVazio,String)
        End If
        If (Original_RemovBasicaValor Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(144).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(145).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(144).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(145).Value = CType(Original_RemovBasicaValor,String)
        End If
        If (Original_RemovMediaValor Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(146).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(147).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(146).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(147).Value = CType(Original_RemovMediaValor,String)
        End If
        If (Original_RemovGrandeValor Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(148).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(149).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(148).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(149).Value = CType(Original_RemovGrandeValor,String)
        End If
        If (Original_RemovGiganteValor Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(150).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(151).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(150).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(151).Value = CType(Original_RemovGiganteValor,String)
        End If
        If (Original_RemovSaidaMat Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(152).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(153).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(152).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(153).Value = CType(Original_RemovSaidaMat,String)
        End If
        If (Original_RemovDocumentos Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(154).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(155).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(154).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(155).Value = CType(Original_RemovDocumentos,String)
        End If
        If (Original_SaidaMater_Tempo_ID1 Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(156).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(157).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(156).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(157).Value = CType(Original_SaidaMater_Tempo_ID1,String)
        End If
        If (Original_SaidaMater_Valor1 Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(158).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(159).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(158).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(159).Value = CType(Original_SaidaMater_Valor1,String)
        End If
        If (Original_SaidaMater_Valor2 Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(160).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(161).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(160).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(161).Value = CType(Original_SaidaMater_Valor2,String)
        End If
        If (Original_Permite_SaidaMaterTempoID Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(162).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(163).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(162).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(163).Value = CType(Original_Permite_SaidaMaterTempoID,String)
        End If
        If (Original_EstadiaEmbarcadoras Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(164).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(165).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(164).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(165).Value = CType(Original_EstadiaEmbarcadoras,String)
        End If
        If (Original_ChamadaExtraValor2 Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(166).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(167).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(166).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(167).Value = CType(Original_ChamadaExtraValor2,String)
        End If
        If (Original_ChamadaExtraTempoDeslocValor1 Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(168).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(169).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(168).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(169).Value = CType(Original_ChamadaExtraTempoDeslocValor1,String)
        End If
        If (Original_ChamadaExtraTempoDeslocValor2 Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(170).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(171).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(170).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(171).Value = CType(Original_ChamadaExtraTempoDeslocValor2,String)
        End If
        If (Original_ChamadaExtraTempoDeslocID1 Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(172).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(173).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(172).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(173).Value = CType(Original_ChamadaExtraTempoDeslocID1,String)
        End If
        If (Original_ChamadaExtraTempoDeslocID2 Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(174).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(175).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(174).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(175).Value = CType(Original_ChamadaExtraTempoDeslocID2,String)
        End If
        If (Original_RastreadorMensalidade Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(176).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(177).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(176).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(177).Value = CType(Original_RastreadorMensalidade,String)
        End If
        If (Original_RastreadorImplantação Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(178).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(179).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(178).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(179).Value = CType(Original_RastreadorImplantação,String)
        End If
        If (Original_ComBaseFatorCubagem Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(180).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(180).Value = CType(Original_ComBaseFatorCubagem,String)
        End If
        If (Original_Permite_PedagioPerc Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(181).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(182).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(181).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(182).Value = CType(Original_Permite_PedagioPerc,String)
        End If
        If (Original_EmpTaxaCubagem Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(183).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(184).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(183).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(184).Value = CType(Original_EmpTaxaCubagem,String)
        End If
        If (Original_Permite_PessoaFisica Is Nothing) Then
            Me.GetDataAdapter().DeleteCommand.Parameters(185).Value = CType(1,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(186).Value = Global.System.DBNull.Value
        Else
            Me.GetDataAdapter().DeleteCommand.Parameters(185).Value = CType(0,Object)
            Me.GetDataAdapter().DeleteCommand.Parameters(186).Value = CType(Original_Permite_PessoaFisica,String)
        End If
        Dim previousConnectionState As Global.System.Data.ConnectionState = Me.GetDataAdapter().DeleteCommand.Connection.State
        If ((Me.GetDataAdapter().DeleteCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                    <> Global.System.Data.ConnectionState.Open) Then
            Me.GetDataAdapter().DeleteCommand.Connection.Open
        End If
        Try 
            Dim returnValue As Integer = Me.GetDataAdapter().DeleteCommand.ExecuteNonQuery
            Return returnValue
        Finally
            If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                Me.GetDataAdapter().DeleteCommand.Connection.Close
            End If
        End Try
    End Function

End Class
