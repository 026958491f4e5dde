Partial Public Class emp01DataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ProdutosDataTable
        Inherits Global.System.Data.TypedTableBase(Of ProdutosRow)
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Private Sub InitClass()
            Me.columnestoque_codigo = New Global.System.Data.DataColumn("estoque_codigo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_codigo)
            Me.columnestoque_referência = New Global.System.Data.DataColumn("estoque_referência", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_referência)
            Me.columnestoque_descrição = New Global.System.Data.DataColumn("estoque_descrição", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_descrição)
            Me.columnestoque_descrição2 = New Global.System.Data.DataColumn("estoque_descrição2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_descrição2)
            Me.columnestoque_DescrReduzida = New Global.System.Data.DataColumn("estoque_DescrReduzida", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_DescrReduzida)
            Me.columnestoque_CodBarras = New Global.System.Data.DataColumn("estoque_CodBarras", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_CodBarras)
            Me.columnEstoque_Anterior = New Global.System.Data.DataColumn("Estoque_Anterior", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEstoque_Anterior)
            Me.columnEntradas = New Global.System.Data.DataColumn("Entradas", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEntradas)
            Me.columnSaídas = New Global.System.Data.DataColumn("Saídas", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSaídas)
            Me.columnestoque_reserva = New Global.System.Data.DataColumn("estoque_reserva", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_reserva)
            Me.columnestoque_minimo = New Global.System.Data.DataColumn("estoque_minimo", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_minimo)
            Me.columnestoque_pedido = New Global.System.Data.DataColumn("estoque_pedido", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_pedido)
            Me.columnestoque_custoMédio = New Global.System.Data.DataColumn("estoque_custoMédio", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_custoMédio)
            Me.columnestoque_CustoReposição = New Global.System.Data.DataColumn("estoque_CustoReposição", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_CustoReposição)
            Me.columnestoque_avista = New Global.System.Data.DataColumn("estoque_avista", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_avista)
            Me.columnestoque_tabela = New Global.System.Data.DataColumn("estoque_tabela", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_tabela)
            Me.columnestoque_promocao = New Global.System.Data.DataColumn("estoque_promocao", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_promocao)
            Me.columnestoque_desconto = New Global.System.Data.DataColumn("estoque_desconto", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_desconto)
            Me.columnestoque_syneza = New Global.System.Data.DataColumn("estoque_syneza", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_syneza)
            Me.columnestoque_pesoliq = New Global.System.Data.DataColumn("estoque_pesoliq", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_pesoliq)
            Me.columnestoque_pesobru = New Global.System.Data.DataColumn("estoque_pesobru", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_pesobru)
            Me.columnestoque_unidade = New Global.System.Data.DataColumn("estoque_unidade", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_unidade)
            Me.columnestoque_codfor = New Global.System.Data.DataColumn("estoque_codfor", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_codfor)
            Me.columnestoque_ultdata = New Global.System.Data.DataColumn("estoque_ultdata", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_ultdata)
            Me.columnestoque_ultqte = New Global.System.Data.DataColumn("estoque_ultqte", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_ultqte)
            Me.columnestoque_ultcusto = New Global.System.Data.DataColumn("estoque_ultcusto", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_ultcusto)
            Me.columnestoque_ultprazo = New Global.System.Data.DataColumn("estoque_ultprazo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_ultprazo)
            Me.columnestoque_linha = New Global.System.Data.DataColumn("estoque_linha", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_linha)
            Me.columnestoque_setor = New Global.System.Data.DataColumn("estoque_setor", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_setor)
            Me.columnestoque_figura = New Global.System.Data.DataColumn("estoque_figura", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_figura)
            Me.columnestoque_memo = New Global.System.Data.DataColumn("estoque_memo", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_memo)
            Me.columnestoque_icms = New Global.System.Data.DataColumn("estoque_icms", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_icms)
            Me.columnestoque_Cadastro = New Global.System.Data.DataColumn("estoque_Cadastro", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_Cadastro)
            Me.columnestoque_UltVenda = New Global.System.Data.DataColumn("estoque_UltVenda", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_UltVenda)
            Me.columnestoque_margem = New Global.System.Data.DataColumn("estoque_margem", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_margem)
            Me.columnestoque_margem2 = New Global.System.Data.DataColumn("estoque_margem2", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_margem2)
            Me.columnestoque_margem3 = New Global.System.Data.DataColumn("estoque_margem3", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_margem3)
            Me.columnestoque_marca = New Global.System.Data.DataColumn("estoque_marca", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_marca)
            Me.columnestoque_grade = New Global.System.Data.DataColumn("estoque_grade", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_grade)
            Me.columnestoque_ativo = New Global.System.Data.DataColumn("estoque_ativo", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_ativo)
            Me.columnMoeda = New Global.System.Data.DataColumn("Moeda", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMoeda)
            Me.columnestoque_local = New Global.System.Data.DataColumn("estoque_local", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnestoque_local)
            Me.columnTipoProduto = New Global.System.Data.DataColumn("TipoProduto", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnTipoProduto)
            Me.columnSitTributária = New Global.System.Data.DataColumn("SitTributária", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSitTributária)
            Me.columndecimais = New Global.System.Data.DataColumn("decimais", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columndecimais)
            Me.columncomissionar = New Global.System.Data.DataColumn("comissionar", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncomissionar)
            Me.columnBaixaEstoque = New Global.System.Data.DataColumn("BaixaEstoque", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnBaixaEstoque)
            Me.columnIcmsBaseCalc = New Global.System.Data.DataColumn("IcmsBaseCalc", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIcmsBaseCalc)
            Me.columnSubstTributária = New Global.System.Data.DataColumn("SubstTributária", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSubstTributária)
            Me.columnCodSubstTributária = New Global.System.Data.DataColumn("CodSubstTributária", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodSubstTributária)
            Me.columnSubstMargem = New Global.System.Data.DataColumn("SubstMargem", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSubstMargem)
            Me.columnModalBCIcms = New Global.System.Data.DataColumn("ModalBCIcms", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnModalBCIcms)
            Me.columnModalBCIcmsSubst = New Global.System.Data.DataColumn("ModalBCIcmsSubst", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnModalBCIcmsSubst)
            Me.columnSitTribIpi = New Global.System.Data.DataColumn("SitTribIpi", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnSitTribIpi)
            Me.columnCodEnquadIPi = New Global.System.Data.DataColumn("CodEnquadIPi", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnCodEnquadIPi)
            Me.columnIcmsSubsTTrib = New Global.System.Data.DataColumn("IcmsSubsTTrib", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnIcmsSubsTTrib)
            Me.columncfop = New Global.System.Data.DataColumn("cfop", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columncfop)
            Me.columnNCM = New Global.System.Data.DataColumn("NCM", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnNCM)
            Me.columnPercomissao = New Global.System.Data.DataColumn("Percomissao", GetType(Decimal), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPercomissao)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("Constraint1", New Global.System.Data.DataColumn() {Me.columnestoque_codigo}, true))
            Me.columnestoque_codigo.AllowDBNull = false
            Me.columnestoque_codigo.Unique = true
            Me.columnestoque_codigo.MaxLength = 6
            Me.columnestoque_referência.MaxLength = 35
            Me.columnestoque_descrição.MaxLength = 65
            Me.columnestoque_descrição2.MaxLength = 65
            Me.columnestoque_DescrReduzida.MaxLength = 50
            Me.columnestoque_CodBarras.MaxLength = 50
            Me.columnestoque_syneza.MaxLength = 10
            Me.columnestoque_unidade.MaxLength = 10
            Me.columnestoque_codfor.MaxLength = 6
            Me.columnestoque_ultqte.MaxLength = 7
            Me.columnestoque_ultprazo.MaxLength = 35
            Me.columnestoque_figura.MaxLength = 15
            Me.columnestoque_memo.MaxLength = 536870910
            Me.columnSitTributária.MaxLength = 50
            Me.columndecimais.MaxLength = 2
            Me.columnCodSubstTributária.MaxLength = 6
            Me.columnSubstMargem.MaxLength = 6
            Me.columnModalBCIcms.MaxLength = 10
            Me.columnModalBCIcmsSubst.MaxLength = 10
            Me.columnSitTribIpi.MaxLength = 2
            Me.columnCodEnquadIPi.MaxLength = 3
            Me.columncfop.MaxLength = 5
            Me.columnNCM.MaxLength = 10
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Function NewProdutosRow() As ProdutosRow
            Return CType(Me.NewRow,ProdutosRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New ProdutosRow(builder)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(ProdutosRow)
        End Function
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent ProdutosRowChanged(Me, New ProdutosRowChangeEvent(CType(e.Row,ProdutosRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent ProdutosRowChanging(Me, New ProdutosRowChangeEvent(CType(e.Row,ProdutosRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent ProdutosRowDeleted(Me, New ProdutosRowChangeEvent(CType(e.Row,ProdutosRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent ProdutosRowDeleting(Me, New ProdutosRowChangeEvent(CType(e.Row,ProdutosRow), e.Action))
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Sub RemoveProdutosRow(ByVal row As ProdutosRow)
            Me.Rows.Remove(row)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Shared Function GetTypedTableSchema(ByVal xs As Global.System.Xml.Schema.XmlSchemaSet) As Global.System.Xml.Schema.XmlSchemaComplexType
            Dim type As Global.System.Xml.Schema.XmlSchemaComplexType = New Global.System.Xml.Schema.XmlSchemaComplexType()
            Dim sequence As Global.System.Xml.Schema.XmlSchemaSequence = New Global.System.Xml.Schema.XmlSchemaSequence()
            Dim ds As Global.Produtos.emp01DataSet = New Global.Produtos.emp01DataSet()
            Dim any1 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any1.Namespace = "http://www.w3.org/2001/XMLSchema"
            any1.MinOccurs = New Decimal(0)
            any1.MaxOccurs = Decimal.MaxValue
            any1.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any1)
            Dim any2 As Global.System.Xml.Schema.XmlSchemaAny = New Global.System.Xml.Schema.XmlSchemaAny()
            any2.Namespace = "urn:schemas-microsoft-com:xml-diffgram-v1"
            any2.MinOccurs = New Decimal(1)
            any2.ProcessContents = Global.System.Xml.Schema.XmlSchemaContentProcessing.Lax
            sequence.Items.Add(any2)
            Dim attribute1 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute1.Name = "namespace"
            attribute1.FixedValue = ds.Namespace
            type.Attributes.Add(attribute1)
            Dim attribute2 As Global.System.Xml.Schema.XmlSchemaAttribute = New Global.System.Xml.Schema.XmlSchemaAttribute()
            attribute2.Name = "tableTypeName"
            attribute2.FixedValue = "ProdutosDataTable"
            type.Attributes.Add(attribute2)
            type.Particle = sequence
            Dim dsSchema As Global.System.Xml.Schema.XmlSchema = ds.GetSchemaSerializable
            If xs.Contains(dsSchema.TargetNamespace) Then
                Dim s1 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Dim s2 As Global.System.IO.MemoryStream = New Global.System.IO.MemoryStream()
                Try 
                    Dim schema As Global.System.Xml.Schema.XmlSchema = Nothing
                    dsSchema.Write(s1)
                    Dim schemas As Global.System.Collections.IEnumerator = xs.Schemas(dsSchema.TargetNamespace).GetEnumerator
                    Do While schemas.MoveNext
                        schema = CType(schemas.Current,Global.System.Xml.Schema.XmlSchema)
                        s2.SetLength(0)
                        schema.Write(s2)
                        If (s1.Length = s2.Length) Then
                            s1.Position = 0
                            s2.Position = 0
                            
                            Do While ((s1.Position <> s1.Length)  _
                                        AndAlso (s1.ReadByte = s2.ReadByte))
                                
                                
                            Loop
                            If (s1.Position = s1.Length) Then
                                Return type
                            End If
                        End If
                        
                    Loop
                Finally
                    If (Not (s1) Is Nothing) Then
                        s1.Close
                    End If
                    If (Not (s2) Is Nothing) Then
                        s2.Close
                    End If
                End Try
            End If
            xs.Add(dsSchema)
            Return type
        End Function
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    Partial Public Class movimentoRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tablemovimento = CType(Me.Table,movimentoDataTable)
        End Sub
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CodPro() As String
            Get
                Try 
                    Return CType(Me(Me.tablemovimento.CodProColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodPro' in table 'movimento' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablemovimento.CodProColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Data() As Date
            Get
                Try 
                    Return CType(Me(Me.tablemovimento.DataColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Data' in table 'movimento' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablemovimento.DataColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property lançamento() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablemovimento.lançamentoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'lançamento' in table 'movimento' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablemovimento.lançamentoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property referência() As String
            Get
                Try 
                    Return CType(Me(Me.tablemovimento.referênciaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'referência' in table 'movimento' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablemovimento.referênciaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property tipo() As String
            Get
                Try 
                    Return CType(Me(Me.tablemovimento.tipoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'tipo' in table 'movimento' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablemovimento.tipoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CliFor() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablemovimento.CliForColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CliFor' in table 'movimento' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablemovimento.CliForColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NumDoc() As String
            Get
                Try 
                    Return CType(Me(Me.tablemovimento.NumDocColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NumDoc' in table 'movimento' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablemovimento.NumDocColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property qte() As Double
            Get
                Try 
                    Return CType(Me(Me.tablemovimento.qteColumn),Double)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'qte' in table 'movimento' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablemovimento.qteColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Custo() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablemovimento.CustoColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Custo' in table 'movimento' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablemovimento.CustoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ValUnitário() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablemovimento.ValUnitárioColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ValUnitário' in table 'movimento' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablemovimento.ValUnitárioColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property desconto() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablemovimento.descontoColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'desconto' in table 'movimento' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablemovimento.descontoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property acrescimo() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tablemovimento.acrescimoColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'acrescimo' in table 'movimento' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablemovimento.acrescimoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property atualizado() As String
            Get
                Try 
                    Return CType(Me(Me.tablemovimento.atualizadoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'atualizado' in table 'movimento' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablemovimento.atualizadoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property vendedor() As Integer
            Get
                Try 
                    Return CType(Me(Me.tablemovimento.vendedorColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'vendedor' in table 'movimento' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tablemovimento.vendedorColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
