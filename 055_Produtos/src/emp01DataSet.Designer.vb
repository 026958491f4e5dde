Partial Public Class emp01DataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ProdutosDataTable
        Inherits Global.System.Data.TypedTableBase(Of ProdutosRow)
        
        Private columnestoque_codigo As Global.System.Data.DataColumn
        
        Private columnestoque_referência As Global.System.Data.DataColumn
        
        Private columnestoque_descrição As Global.System.Data.DataColumn
        
        Private columnestoque_descrição2 As Global.System.Data.DataColumn
        
        Private columnestoque_DescrReduzida As Global.System.Data.DataColumn
        
        Private columnestoque_CodBarras As Global.System.Data.DataColumn
        
        Private columnEstoque_Anterior As Global.System.Data.DataColumn
        
        Private columnEntradas As Global.System.Data.DataColumn
        
        Private columnSaídas As Global.System.Data.DataColumn
        
        Private columnestoque_reserva As Global.System.Data.DataColumn
        
        Private columnestoque_minimo As Global.System.Data.DataColumn
        
        Private columnestoque_pedido As Global.System.Data.DataColumn
        
        Private columnestoque_custoMédio As Global.System.Data.DataColumn
        
        Private columnestoque_CustoReposição As Global.System.Data.DataColumn
        
        Private columnestoque_avista As Global.System.Data.DataColumn
        
        Private columnestoque_tabela As Global.System.Data.DataColumn
        
        Private columnestoque_promocao As Global.System.Data.DataColumn
        
        Private columnestoque_desconto As Global.System.Data.DataColumn
        
        Private columnestoque_syneza As Global.System.Data.DataColumn
        
        Private columnestoque_pesoliq As Global.System.Data.DataColumn
        
        Private columnestoque_pesobru As Global.System.Data.DataColumn
        
        Private columnestoque_unidade As Global.System.Data.DataColumn
        
        Private columnestoque_codfor As Global.System.Data.DataColumn
        
        Private columnestoque_ultdata As Global.System.Data.DataColumn
        
        Private columnestoque_ultqte As Global.System.Data.DataColumn
        
        Private columnestoque_ultcusto As Global.System.Data.DataColumn
        
        Private columnestoque_ultprazo As Global.System.Data.DataColumn
        
        Private columnestoque_linha As Global.System.Data.DataColumn
        
        Private columnestoque_setor As Global.System.Data.DataColumn
        
        Private columnestoque_figura As Global.System.Data.DataColumn
        
        Private columnestoque_memo As Global.System.Data.DataColumn
        
        Private columnestoque_icms As Global.System.Data.DataColumn
        
        Private columnestoque_Cadastro As Global.System.Data.DataColumn
        
        Private columnestoque_UltVenda As Global.System.Data.DataColumn
        
        Private columnestoque_margem As Global.System.Data.DataColumn
        
        Private columnestoque_margem2 As Global.System.Data.DataColumn
        
        Private columnestoque_margem3 As Global.System.Data.DataColumn
        
        Private columnestoque_marca As Global.System.Data.DataColumn
        
        Private columnestoque_grade As Global.System.Data.DataColumn
        
        Private columnestoque_ativo As Global.System.Data.DataColumn
        
        Private columnMoeda As Global.System.Data.DataColumn
        
        Private columnestoque_local As Global.System.Data.DataColumn
        
        Private columnTipoProduto As Global.System.Data.DataColumn
        
        Private columnSitTributária As Global.System.Data.DataColumn
        
        Private columndecimais As Global.System.Data.DataColumn
        
        Private columncomissionar As Global.System.Data.DataColumn
        
        Private columnBaixaEstoque As Global.System.Data.DataColumn
        
        Private columnIcmsBaseCalc As Global.System.Data.DataColumn
        
        Private columnSubstTributária As Global.System.Data.DataColumn
        
        Private columnCodSubstTributária As Global.System.Data.DataColumn
        
        Private columnSubstMargem As Global.System.Data.DataColumn
        
        Private columnModalBCIcms As Global.System.Data.DataColumn
        
        Private columnModalBCIcmsSubst As Global.System.Data.DataColumn
        
        Private columnSitTribIpi As Global.System.Data.DataColumn
        
        Private columnCodEnquadIPi As Global.System.Data.DataColumn
        
        Private columnIcmsSubsTTrib As Global.System.Data.DataColumn
        
        Private columncfop As Global.System.Data.DataColumn
        
        Private columnNCM As Global.System.Data.DataColumn
        
        Private columnPercomissao As Global.System.Data.DataColumn
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property decimaisColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columndecimais
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property comissionarColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncomissionar
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property BaixaEstoqueColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnBaixaEstoque
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IcmsBaseCalcColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIcmsBaseCalc
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SubstTributáriaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSubstTributária
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CodSubstTributáriaColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodSubstTributária
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SubstMargemColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSubstMargem
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ModalBCIcmsColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnModalBCIcms
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property ModalBCIcmsSubstColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnModalBCIcmsSubst
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property SitTribIpiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnSitTribIpi
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property CodEnquadIPiColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnCodEnquadIPi
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property IcmsSubsTTribColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnIcmsSubsTTrib
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property cfopColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columncfop
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property NCMColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnNCM
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public ReadOnly Property PercomissaoColumn() As Global.System.Data.DataColumn
            Get
                Return Me.columnPercomissao
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0"),  _
         Global.System.ComponentModel.Browsable(false)>  _
        Public ReadOnly Property Count() As Integer
            Get
                Return Me.Rows.Count
            End Get
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Default ReadOnly Property Item(ByVal index As Integer) As ProdutosRow
            Get
                Return CType(Me.Rows(index),ProdutosRow)
            End Get
        End Property
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ProdutosRowChanging As ProdutosRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ProdutosRowChanged As ProdutosRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ProdutosRowDeleting As ProdutosRowChangeEventHandler
        
        <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Event ProdutosRowDeleted As ProdutosRowChangeEventHandler
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Sub AddProdutosRow(ByVal row As ProdutosRow)
            Me.Rows.Add(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overloads Function AddProdutosRow( _
                    ByVal parentmovimentoRowBymovimento_Produtos As movimentoRow,  _
                    ByVal estoque_referência As String,  _
                    ByVal estoque_descrição As String,  _
                    ByVal estoque_descrição2 As String,  _
                    ByVal estoque_DescrReduzida As String,  _
                    ByVal estoque_CodBarras As String,  _
                    ByVal Estoque_Anterior As Decimal,  _
                    ByVal Entradas As Decimal,  _
                    ByVal Saídas As Decimal,  _
                    ByVal estoque_reserva As Decimal,  _
                    ByVal estoque_minimo As Decimal,  _
                    ByVal estoque_pedido As Decimal,  _
                    ByVal estoque_custoMédio As Decimal,  _
                    ByVal estoque_CustoReposição As Decimal,  _
                    ByVal estoque_avista As Decimal,  _
                    ByVal estoque_tabela As Decimal,  _
                    ByVal estoque_promocao As Decimal,  _
                    ByVal estoque_desconto As Decimal,  _
                    ByVal estoque_syneza As String,  _
                    ByVal estoque_pesoliq As Decimal,  _
                    ByVal estoque_pesobru As Decimal,  _
                    ByVal estoque_unidade As String,  _
                    ByVal estoque_codfor As String,  _
                    ByVal estoque_ultdata As Date,  _
                    ByVal estoque_ultqte As String,  _
                    ByVal estoque_ultcusto As Decimal,  _
                    ByVal estoque_ultprazo As String,  _
                    ByVal estoque_linha As Integer,  _
                    ByVal estoque_setor As Integer,  _
                    ByVal estoque_figura As String,  _
                    ByVal estoque_memo As String,  _
                    ByVal estoque_icms As Decimal,  _
                    ByVal estoque_Cadastro As Date,  _
                    ByVal estoque_UltVenda As Date,  _
                    ByVal estoque_margem As Decimal,  _
                    ByVal estoque_margem2 As Decimal,  _
                    ByVal estoque_margem3 As Decimal,  _
                    ByVal estoque_marca As Integer,  _
                    ByVal estoque_grade As Boolean,  _
                    ByVal estoque_ativo As Boolean,  _
                    ByVal Moeda As Integer,  _
                    ByVal estoque_local As Integer,  _
                    ByVal TipoProduto As Integer,  _
                    ByVal SitTributária As String,  _
                    ByVal decimais As String,  _
                    ByVal comissionar As Boolean,  _
                    ByVal BaixaEstoque As Boolean,  _
                    ByVal IcmsBaseCalc As Decimal,  _
                    ByVal SubstTributária As Boolean,  _
                    ByVal CodSubstTributária As String,  _
                    ByVal SubstMargem As String,  _
                    ByVal ModalBCIcms As String,  _
                    ByVal ModalBCIcmsSubst As String,  _
                    ByVal SitTribIpi As String,  _
                    ByVal CodEnquadIPi As String,  _
                    ByVal IcmsSubsTTrib As Decimal,  _
                    ByVal cfop As String,  _
                    ByVal NCM As String,  _
                    ByVal Percomissao As Decimal) As ProdutosRow
            Dim rowProdutosRow As ProdutosRow = CType(Me.NewRow,ProdutosRow)
            Dim columnValuesArray() As Object = New Object() {Nothing, estoque_referência, estoque_descrição, estoque_descrição2, estoque_DescrReduzida, estoque_CodBarras, Estoque_Anterior, Entradas, Saídas, estoque_reserva, estoque_minimo, estoque_pedido, estoque_custoMédio, estoque_CustoReposição, estoque_avista, estoque_tabela, estoque_promocao, estoque_desconto, estoque_syneza, estoque_pesoliq, estoque_pesobru, estoque_unidade, estoque_codfor, estoque_ultdata, estoque_ultqte, estoque_ultcusto, estoque_ultprazo, estoque_linha, estoque_setor, estoque_figura, estoque_memo, estoque_icms, estoque_Cadastro, estoque_UltVenda, estoque_margem, estoque_margem2, estoque_margem3, estoque_marca, estoque_grade, estoque_ativo, Moeda, estoque_local, TipoProduto, SitTributária, decimais, comissionar, BaixaEstoque, IcmsBaseCalc, SubstTributária, CodSubstTributária, SubstMargem, ModalBCIcms, ModalBCIcmsSubst, SitTribIpi, CodEnquadIPi, IcmsSubsTTrib, cfop, NCM, Percomissao}
            If (Not (parentmovimentoRowBymovimento_Produtos) Is Nothing) Then
                columnValuesArray(0) = parentmovimentoRowBymovimento_Produtos(0)
            End If
            rowProdutosRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowProdutosRow)
            Return rowProdutosRow
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function FindByestoque_codigo(ByVal estoque_codigo As String) As ProdutosRow
            Return CType(Me.Rows.Find(New Object() {estoque_codigo}),ProdutosRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As ProdutosDataTable = CType(MyBase.Clone,ProdutosDataTable)
            cln.InitVars
            Return cln
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New ProdutosDataTable()
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub InitVars()
            Me.columnestoque_codigo = MyBase.Columns("estoque_codigo")
            Me.columnestoque_referência = MyBase.Columns("estoque_referência")
            Me.columnestoque_descrição = MyBase.Columns("estoque_descrição")
            Me.columnestoque_descrição2 = MyBase.Columns("estoque_descrição2")
            Me.columnestoque_DescrReduzida = MyBase.Columns("estoque_DescrReduzida")
            Me.columnestoque_CodBarras = MyBase.Columns("estoque_CodBarras")
            Me.columnEstoque_Anterior = MyBase.Columns("Estoque_Anterior")
            Me.columnEntradas = MyBase.Columns("Entradas")
            Me.columnSaídas = MyBase.Columns("Saídas")
            Me.columnestoque_reserva = MyBase.Columns("estoque_reserva")
            Me.columnestoque_minimo = MyBase.Columns("estoque_minimo")
            Me.columnestoque_pedido = MyBase.Columns("estoque_pedido")
            Me.columnestoque_custoMédio = MyBase.Columns("estoque_custoMédio")
            Me.columnestoque_CustoReposição = MyBase.Columns("estoque_CustoReposição")
            Me.columnestoque_avista = MyBase.Columns("estoque_avista")
            Me.columnestoque_tabela = MyBase.Columns("estoque_tabela")
            Me.columnestoque_promocao = MyBase.Columns("estoque_promocao")
            Me.columnestoque_desconto = MyBase.Columns("estoque_desconto")
            Me.columnestoque_syneza = MyBase.Columns("estoque_syneza")
            Me.columnestoque_pesoliq = MyBase.Columns("estoque_pesoliq")
            Me.columnestoque_pesobru = MyBase.Columns("estoque_pesobru")
            Me.columnestoque_unidade = MyBase.Columns("estoque_unidade")
            Me.columnestoque_codfor = MyBase.Columns("estoque_codfor")
            Me.columnestoque_ultdata = MyBase.Columns("estoque_ultdata")
            Me.columnestoque_ultqte = MyBase.Columns("estoque_ultqte")
            Me.columnestoque_ultcusto = MyBase.Columns("estoque_ultcusto")
            Me.columnestoque_ultprazo = MyBase.Columns("estoque_ultprazo")
            Me.columnestoque_linha = MyBase.Columns("estoque_linha")
            Me.columnestoque_setor = MyBase.Columns("estoque_setor")
            Me.columnestoque_figura = MyBase.Columns("estoque_figura")
            Me.columnestoque_memo = MyBase.Columns("estoque_memo")
            Me.columnestoque_icms = MyBase.Columns("estoque_icms")
            Me.columnestoque_Cadastro = MyBase.Columns("estoque_Cadastro")
            Me.columnestoque_UltVenda = MyBase.Columns("estoque_UltVenda")
            Me.columnestoque_margem = MyBase.Columns("estoque_margem")
            Me.columnestoque_margem2 = MyBase.Columns("estoque_margem2")
            Me.columnestoque_margem3 = MyBase.Columns("estoque_margem3")
            Me.columnestoque_marca = MyBase.Columns("estoque_marca")
            Me.columnestoque_grade = MyBase.Columns("estoque_grade")
            Me.columnestoque_ativo = MyBase.Columns("estoque_ativo")
            Me.columnMoeda = MyBase.Columns("Moeda")
            Me.columnestoque_local = MyBase.Columns("estoque_local")
            Me.columnTipoProduto = MyBase.Columns("TipoProduto")
            Me.columnSitTributária = MyBase.Columns("SitTributária")
            Me.columndecimais = MyBase.Columns("decimais")
            Me.columncomissionar = MyBase.Columns("comissionar")
            Me.columnBaixaEstoque = MyBase.Columns("BaixaEstoque")
            Me.columnIcmsBaseCalc = MyBase.Columns("IcmsBaseCalc")
            Me.columnSubstTributária = MyBase.Columns("SubstTributária")
            Me.columnCodSubstTributária = MyBase.Columns("CodSubstTributária")
            Me.columnSubstMargem = MyBase.Columns("SubstMargem")
            Me.columnModalBCIcms = MyBase.Columns("ModalBCIcms")
            Me.columnModalBCIcmsSubst = MyBase.Columns("ModalBCIcmsSubst")
            Me.columnSitTribIpi = MyBase.Columns("SitTribIpi")
            Me.columnCodEnquadIPi = MyBase.Columns("CodEnquadIPi")
            Me.columnIcmsSubsTTrib = MyBase.Columns("IcmsSubsTTrib")
            Me.columncfop = MyBase.Columns("cfop")
            Me.columnNCM = MyBase.Columns("NCM")
            Me.columnPercomissao = MyBase.Columns("Percomissao")
        End Sub
        
    End Class
    
End Class
