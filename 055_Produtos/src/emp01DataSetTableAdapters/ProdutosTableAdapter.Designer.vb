Namespace emp01DataSetTableAdapters
    
    Partial Public Class ProdutosTableAdapter
        Inherits Global.System.ComponentModel.Component
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Design.HelpKeywordAttribute("vs.data.TableAdapter"),  _
         Global.System.ComponentModel.DataObjectMethodAttribute(Global.System.ComponentModel.DataObjectMethodType.Insert, true)>  _
        Public Overloads Overridable Function Insert(ByVal estoque_codigo As String, ByVal estoque_referência As String, ByVal estoque_descrição As String, ByVal estoque_descrição2 As String, ByVal estoque_DescrReduzida As String, ByVal estoque_CodBarras As String, ByVal Estoque_Anterior As Global.System.Nullable(Of Decimal), ByVal Entradas As Global.System.Nullable(Of Decimal), ByVal Saídas As Global.System.Nullable(Of Decimal), ByVal estoque_reserva As Global.System.Nullable(Of Decimal), ByVal estoque_minimo As Global.System.Nullable(Of Decimal), ByVal estoque_pedido As Global.System.Nullable(Of Decimal), ByVal estoque_custoMédio As Global.System.Nullable(Of Decimal), ByVal estoque_CustoReposição As Global.System.Nullable(Of Decimal), ByVal estoque_avista As Global.System.Nullable(Of Decimal), ByVal estoque_tabela As Global.System.Nullable(Of Decimal), ByVal estoque_promocao As Global.System.Nullable(Of Decimal), ByVal estoque_desconto As Global.System.Nullable(Of Decimal), ByVal estoque_syneza As String, ByVal estoque_pesoliq As Global.System.Nullable(Of Decimal), ByVal estoque_pesobru As Global.System.Nullable(Of Decimal), ByVal estoque_unidade As String, ByVal estoque_codfor As String, ByVal estoque_ultdata As Global.System.Nullable(Of Date), ByVal estoque_ultqte As String, ByVal estoque_ultcusto As Global.System.Nullable(Of Decimal), ByVal estoque_ultprazo As String, ByVal estoque_linha As Global.System.Nullable(Of Integer), ByVal estoque_setor As Global.System.Nullable(Of Integer), ByVal estoque_figura As String, ByVal estoque_memo As String, ByVal estoque_icms As Global.System.Nullable(Of Decimal), ByVal estoque_Cadastro As Global.System.Nullable(Of Date), ByVal estoque_UltVenda As Global.System.Nullable(Of Date), ByVal estoque_margem As Global.System.Nullable(Of Decimal), ByVal estoque_margem2 As Global.System.Nullable(Of Decimal), ByVal estoque_margem3 As Global.System.Nullable(Of Decimal), ByVal estoque_marca As Global.System.Nullable(Of Integer), ByVal estoque_grade As Boolean, ByVal estoque_ativo As Boolean, ByVal Moeda As Global.System.Nullable(Of Integer), ByVal estoque_local As Global.System.Nullable(Of Integer), ByVal TipoProduto As Global.System.Nullable(Of Integer), ByVal SitTributária As String, ByVal decimais As String, ByVal comissionar As Boolean, ByVal BaixaEstoque As Boolean, ByVal IcmsBaseCalc As Global.System.Nullable(Of Decimal), ByVal SubstTributária As Boolean, ByVal CodSubstTributária As String, ByVal SubstMargem As String, ByVal ModalBCIcms As String, ByVal ModalBCIcmsSubst As String, ByVal SitTribIpi As String, ByVal CodEnquadIPi As String, ByVal IcmsSubsTTrib As Global.System.Nullable(Of Decimal), ByVal cfop As String, ByVal NCM As String, ByVal Percomissao As Global.System.Nullable(Of Decimal)) As Integer
            If (estoque_codigo Is Nothing) Then
                Throw New Global.System.ArgumentNullException("estoque_codigo")
            Else
                Me.Adapter.InsertCommand.Parameters(0).Value = CType(estoque_codigo,String)
            End If
            If (estoque_referência Is Nothing) Then
                Throw New Global.System.ArgumentNullException("estoque_referência")
            Else
                Me.Adapter.InsertCommand.Parameters(1).Value = CType(estoque_referência,String)
            End If
            If (estoque_descrição Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(2).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(2).Value = CType(estoque_descrição,String)
            End If
            If (estoque_descrição2 Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(3).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(3).Value = CType(estoque_descrição2,String)
            End If
            If (estoque_DescrReduzida Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(4).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(4).Value = CType(estoque_DescrReduzida,String)
            End If
            If (estoque_CodBarras Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(5).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(5).Value = CType(estoque_CodBarras,String)
            End If
            If (Estoque_Anterior.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(6).Value = CType(Estoque_Anterior.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(6).Value = Global.System.DBNull.Value
            End If
            If (Entradas.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(7).Value = CType(Entradas.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(7).Value = Global.System.DBNull.Value
            End If
            If (Saídas.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(8).Value = CType(Saídas.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(8).Value = Global.System.DBNull.Value
            End If
            If (estoque_reserva.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(9).Value = CType(estoque_reserva.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(9).Value = Global.System.DBNull.Value
            End If
            If (estoque_minimo.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(10).Value = CType(estoque_minimo.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(10).Value = Global.System.DBNull.Value
            End If
            If (estoque_pedido.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(11).Value = CType(estoque_pedido.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(11).Value = Global.System.DBNull.Value
            End If
            If (estoque_custoMédio.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(12).Value = CType(estoque_custoMédio.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(12).Value = Global.System.DBNull.Value
            End If
            If (estoque_CustoReposição.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(13).Value = CType(estoque_CustoReposição.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(13).Value = Global.System.DBNull.Value
            End If
            If (estoque_avista.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(14).Value = CType(estoque_avista.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(14).Value = Global.System.DBNull.Value
            End If
            If (estoque_tabela.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(15).Value = CType(estoque_tabela.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(15).Value = Global.System.DBNull.Value
            End If
            If (estoque_promocao.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(16).Value = CType(estoque_promocao.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(16).Value = Global.System.DBNull.Value
            End If
            If (estoque_desconto.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(17).Value = CType(estoque_desconto.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(17).Value = Global.System.DBNull.Value
            End If
            If (estoque_syneza Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(18).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(18).Value = CType(estoque_syneza,String)
            End If
            If (estoque_pesoliq.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(19).Value = CType(estoque_pesoliq.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(19).Value = Global.System.DBNull.Value
            End If
            If (estoque_pesobru.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(20).Value = CType(estoque_pesobru.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(20).Value = Global.System.DBNull.Value
            End If
            If (estoque_unidade Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(21).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(21).Value = CType(estoque_unidade,String)
            End If
            If (estoque_codfor Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(22).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(22).Value = CType(estoque_codfor,String)
            End If
            If (estoque_ultdata.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(23).Value = CType(estoque_ultdata.Value,Date)
            Else
                Me.Adapter.InsertCommand.Parameters(23).Value = Global.System.DBNull.Value
            End If
            If (estoque_ultqte Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(24).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(24).Value = CType(estoque_ultqte,String)
            End If
            If (estoque_ultcusto.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(25).Value = CType(estoque_ultcusto.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(25).Value = Global.System.DBNull.Value
            End If
            If (estoque_ultprazo Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(26).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(26).Value = CType(estoque_ultprazo,String)
            End If
            If (estoque_linha.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(27).Value = CType(estoque_linha.Value,Integer)
            Else
                Me.Adapter.InsertCommand.Parameters(27).Value = Global.System.DBNull.Value
            End If
            If (estoque_setor.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(28).Value = CType(estoque_setor.Value,Integer)
            Else
                Me.Adapter.InsertCommand.Parameters(28).Value = Global.System.DBNull.Value
            End If
            If (estoque_figura Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(29).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(29).Value = CType(estoque_figura,String)
            End If
            If (estoque_memo Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(30).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(30).Value = CType(estoque_memo,String)
            End If
            If (estoque_icms.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(31).Value = CType(estoque_icms.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(31).Value = Global.System.DBNull.Value
            End If
            If (estoque_Cadastro.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(32).Value = CType(estoque_Cadastro.Value,Date)
            Else
                Me.Adapter.InsertCommand.Parameters(32).Value = Global.System.DBNull.Value
            End If
            If (estoque_UltVenda.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(33).Value = CType(estoque_UltVenda.Value,Date)
            Else
                Me.Adapter.InsertCommand.Parameters(33).Value = Global.System.DBNull.Value
            End If
            If (estoque_margem.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(34).Value = CType(estoque_margem.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(34).Value = Global.System.DBNull.Value
            End If
            If (estoque_margem2.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(35).Value = CType(estoque_margem2.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(35).Value = Global.System.DBNull.Value
            End If
            If (estoque_margem3.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(36).Value = CType(estoque_margem3.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(36).Value = Global.System.DBNull.Value
            End If
            If (estoque_marca.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(37).Value = CType(estoque_marca.Value,Integer)
            Else
                Me.Adapter.InsertCommand.Parameters(37).Value = Global.System.DBNull.Value
            End If
            Me.Adapter.InsertCommand.Parameters(38).Value = CType(estoque_grade,Boolean)
            Me.Adapter.InsertCommand.Parameters(39).Value = CType(estoque_ativo,Boolean)
            If (Moeda.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(40).Value = CType(Moeda.Value,Integer)
            Else
                Me.Adapter.InsertCommand.Parameters(40).Value = Global.System.DBNull.Value
            End If
            If (estoque_local.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(41).Value = CType(estoque_local.Value,Integer)
            Else
                Me.Adapter.InsertCommand.Parameters(41).Value = Global.System.DBNull.Value
            End If
            If (TipoProduto.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(42).Value = CType(TipoProduto.Value,Integer)
            Else
                Me.Adapter.InsertCommand.Parameters(42).Value = Global.System.DBNull.Value
            End If
            If (SitTributária Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(43).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(43).Value = CType(SitTributária,String)
            End If
            If (decimais Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(44).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(44).Value = CType(decimais,String)
            End If
            Me.Adapter.InsertCommand.Parameters(45).Value = CType(comissionar,Boolean)
            Me.Adapter.InsertCommand.Parameters(46).Value = CType(BaixaEstoque,Boolean)
            If (IcmsBaseCalc.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(47).Value = CType(IcmsBaseCalc.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(47).Value = Global.System.DBNull.Value
            End If
            Me.Adapter.InsertCommand.Parameters(48).Value = CType(SubstTributária,Boolean)
            If (CodSubstTributária Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(49).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(49).Value = CType(CodSubstTributária,String)
            End If
            If (SubstMargem Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(50).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(50).Value = CType(SubstMargem,String)
            End If
            If (ModalBCIcms Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(51).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(51).Value = CType(ModalBCIcms,String)
            End If
            If (ModalBCIcmsSubst Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(52).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(52).Value = CType(ModalBCIcmsSubst,String)
            End If
            If (SitTribIpi Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(53).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(53).Value = CType(SitTribIpi,String)
            End If
            If (CodEnquadIPi Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(54).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(54).Value = CType(CodEnquadIPi,String)
            End If
            If (IcmsSubsTTrib.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(55).Value = CType(IcmsSubsTTrib.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(55).Value = Global.System.DBNull.Value
            End If
            If (cfop Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(56).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(56).Value = CType(cfop,String)
            End If
            If (NCM Is Nothing) Then
                Me.Adapter.InsertCommand.Parameters(57).Value = Global.System.DBNull.Value
            Else
                Me.Adapter.InsertCommand.Parameters(57).Value = CType(NCM,String)
            End If
            If (Percomissao.HasValue = true) Then
                Me.Adapter.InsertCommand.Parameters(58).Value = CType(Percomissao.Value,Decimal)
            Else
                Me.Adapter.InsertCommand.Parameters(58).Value = Global.System.DBNull.Value
            End If
            Dim previousConnectionState As Global.System.Data.ConnectionState = Me.Adapter.InsertCommand.Connection.State
            If ((Me.Adapter.InsertCommand.Connection.State And Global.System.Data.ConnectionState.Open)  _
                        <> Global.System.Data.ConnectionState.Open) Then
                Me.Adapter.InsertCommand.Connection.Open
            End If
            Try 
                Dim returnValue As Integer = Me.Adapter.InsertCommand.ExecuteNonQuery
                Return returnValue
            Finally
                If (previousConnectionState = Global.System.Data.ConnectionState.Closed) Then
                    Me.Adapter.InsertCommand.Connection.Close
                End If
            End Try
        End Function
        
    End Class
    
End Namespace
