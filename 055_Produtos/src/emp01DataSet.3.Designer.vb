Option Strict Off
Option Explicit On

Partial Public Class emp01DataSet
    Inherits Global.System.Data.DataSet
    
    Partial Public Class ProdutosRow
        Inherits Global.System.Data.DataRow
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_pesobru() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_pesobruColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_pesobru' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_pesobruColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_unidade() As String
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_unidadeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_unidade' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_unidadeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_codfor() As String
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_codforColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_codfor' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_codforColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_ultdata() As Date
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_ultdataColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_ultdata' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_ultdataColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_ultqte() As String
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_ultqteColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_ultqte' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_ultqteColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_ultcusto() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_ultcustoColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_ultcusto' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_ultcustoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_ultprazo() As String
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_ultprazoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_ultprazo' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_ultprazoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_linha() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_linhaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_linha' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_linhaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_setor() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_setorColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_setor' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_setorColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_figura() As String
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_figuraColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_figura' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_figuraColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_memo() As String
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_memoColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_memo' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_memoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_icms() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_icmsColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_icms' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_icmsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_Cadastro() As Date
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_CadastroColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_Cadastro' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_CadastroColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_UltVenda() As Date
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_UltVendaColumn),Date)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_UltVenda' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_UltVendaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_margem() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_margemColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_margem' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_margemColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_margem2() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_margem2Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_margem2' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_margem2Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_margem3() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_margem3Column),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_margem3' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_margem3Column) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_marca() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_marcaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_marca' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_marcaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_grade() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_gradeColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_grade' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_gradeColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_ativo() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_ativoColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_ativo' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_ativoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property Moeda() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.MoedaColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'Moeda' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.MoedaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property estoque_local() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.estoque_localColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'estoque_local' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.estoque_localColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property TipoProduto() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.TipoProdutoColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'TipoProduto' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.TipoProdutoColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SitTributária() As String
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.SitTributáriaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SitTributária' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.SitTributáriaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property decimais() As String
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.decimaisColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'decimais' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.decimaisColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property comissionar() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.comissionarColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'comissionar' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.comissionarColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property BaixaEstoque() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.BaixaEstoqueColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'BaixaEstoque' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.BaixaEstoqueColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IcmsBaseCalc() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.IcmsBaseCalcColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IcmsBaseCalc' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.IcmsBaseCalcColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SubstTributária() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.SubstTributáriaColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SubstTributária' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.SubstTributáriaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CodSubstTributária() As String
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.CodSubstTributáriaColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodSubstTributária' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.CodSubstTributáriaColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SubstMargem() As String
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.SubstMargemColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SubstMargem' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.SubstMargemColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ModalBCIcms() As String
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.ModalBCIcmsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ModalBCIcms' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.ModalBCIcmsColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property ModalBCIcmsSubst() As String
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.ModalBCIcmsSubstColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'ModalBCIcmsSubst' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.ModalBCIcmsSubstColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property SitTribIpi() As String
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.SitTribIpiColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'SitTribIpi' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.SitTribIpiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property CodEnquadIPi() As String
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.CodEnquadIPiColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'CodEnquadIPi' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.CodEnquadIPiColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property IcmsSubsTTrib() As Decimal
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.IcmsSubsTTribColumn),Decimal)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'IcmsSubsTTrib' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.IcmsSubsTTribColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property cfop() As String
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.cfopColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'cfop' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.cfopColumn) = value
            End Set
        End Property
        
        <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
         Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Data.Design.TypedDataSetGenerator", "4.0.0.0")>  _
        Public Property NCM() As String
            Get
                Try 
                    Return CType(Me(Me.tableProdutos.NCMColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("The value for column 'NCM' in table 'Produtos' is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableProdutos.NCMColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
