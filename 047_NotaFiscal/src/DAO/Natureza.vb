' Looks up one row of the Natureza table, by code or by description, and maps it into a
' Model.Natureza object. Both public lookups build a query with a "?" placeholder and pass it to
' Consultar. Consultar opens a new OleDb connection, binds the values and maps only the first
' matching row. AtualizaCampos reads from the reader MyDR that Consultar has just positioned, so
' it must only run while that reader is on a row. When no row matches, or an error occurs, the
' result is Nothing; an error also shows a message box first.
Imports System.Data.OleDb
Imports NotaFiscal.Model


Namespace DAO
Public Class Natureza

    ''' <summary>
    ''' Returns Nothing when no row has this code; otherwise the first matching row as a
    ''' Model.Natureza.
    ''' </summary>
    Function ConsultarNaturezaPorCódigo(ByVal CódigoDaNatureza As String)
        MySql = "select * from Natureza where código= ?"
        Return Consultar(MySql, CódigoDaNatureza)
    End Function
    Function ConsultarNaturezaPorDescrição(ByVal DescriçãoDaNatureza As String)
        MySql = "select * from Natureza where descrição= ?"
        Return Consultar(MySql, DescriçãoDaNatureza)
    End Function
    ''' <summary>
    ''' OLE DB binds parameters by position, not by name, so the values must come in the same order
    ''' as the "?" marks. A Nothing value is sent as an empty string.
    ''' </summary>
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As String)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        For Each valor As String In valores
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try
            cmd.Connection.Open()
            ' With CloseConnection, closing the reader also closes the connection. The Finally
            ' block closes the connection anyway if it is still open.
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

            ' Only the first matching row is mapped; any further matches are ignored.
            If MyDR.Read Then
                Return AtualizaCampos()
            Else
                Return Nothing
            End If

        Catch ex As Exception
            ' Err.Description holds the message of the exception caught here.
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Copies the current row of MyDR into a new model object. Most flag columns follow one rule:
    ''' the text "0" gives False and any other value, such as "1", gives True.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim MinhaNatureza As New Model.Natureza
        MinhaNatureza.Código = MyDR("código")
        MinhaNatureza.Descrição = MyDR("descrição")

        ' A null text field defaults to "N", both here and in the two base-calculation fields
        ' below.
        If IsDBNull(MyDR("EntrSaída")) Then
            MinhaNatureza.EntrSaída = "N"
        Else
            MinhaNatureza.EntrSaída = MyDR("EntrSaída")
        End If

        If IsDBNull(MyDR("IcmsSobreIPI")) Then
            MinhaNatureza.IcmsSobreIPI = "N"
        Else
            MinhaNatureza.IcmsSobreIPI = MyDR("IcmsSobreIPI")
        End If

        ' For these two flags only "S" gives True, and any other non-null value gives False. This
        ' differs from the later flags, where only "0" gives False.
        If IsDBNull(MyDR("CalcularIPI")) Then
            MinhaNatureza.CalcularIPI = "N"
        ElseIf MyDR("CalcularIPI") = "S" Then
            MinhaNatureza.CalcularIPI = True
        Else
            MinhaNatureza.CalcularIPI = False
        End If

        If IsDBNull(MyDR("CalcularICMS")) Then
            MinhaNatureza.CalcularIcms = "N"
        ElseIf MyDR("CalcularICMS") = "S" Then
            MinhaNatureza.CalcularIcms = True
        Else
            MinhaNatureza.CalcularIcms = False
        End If

        If IsDBNull(MyDR("BaseCálculoICMS")) Then
            MinhaNatureza.BaseCálculoIcms = "N"
        Else
            MinhaNatureza.BaseCálculoIcms = MyDR("BaseCálculoIcms")
        End If

        If IsDBNull(MyDR("BaseCálculoIPI")) Then
            MinhaNatureza.BaseCálculoIPI = "N"
        Else
            MinhaNatureza.BaseCálculoIPI = MyDR("BaseCálculoIPI")
        End If

        ' A null message becomes a single space, not an empty string.
        If IsDBNull(MyDR("Mensagem")) Then
            MinhaNatureza.Mensagem = " "
        Else
            MinhaNatureza.Mensagem = MyDR("Mensagem")
        End If

        If IsDBNull(MyDR("MensagemXX")) Then
            MinhaNatureza.MensagemXX = " "
        Else
            MinhaNatureza.MensagemXX = MyDR("MensagemXX")
        End If

        ' From this flag through AtualizaEstoque, there is no null check before the comparison
        ' with "0".
        If MyDR("calcularIBPT") = "0" Then
            MinhaNatureza.calcularIBPT = False
        Else
            MinhaNatureza.calcularIBPT = True
        End If


        If MyDR("calcularPis") = "0" Then
            MinhaNatureza.calcularPis = False
        Else
            MinhaNatureza.calcularPis = True
        End If

        If MyDR("calcularcofins") = "0" Then
            MinhaNatureza.calcularCofins = False
        Else
            MinhaNatureza.calcularCofins = True
        End If

        If MyDR("CalcularICMSST") = "0" Then
            MinhaNatureza.CalcularICMSST = False
        Else
            MinhaNatureza.CalcularICMSST = True
        End If

        If MyDR("PermitirICMS") = "0" Then
            MinhaNatureza.PermitirICMS = False
        Else
            MinhaNatureza.PermitirICMS = True
        End If

        If MyDR("CalcularPartilhaICMS") = "0" Then
            MinhaNatureza.CalcularPartilhaICMS = False
        Else
            MinhaNatureza.CalcularPartilhaICMS = True
        End If

        If MyDR("ZonaFranca") = "0" Then
            MinhaNatureza.ZonaFranca = False
        Else
            MinhaNatureza.ZonaFranca = True
        End If


        If MyDR("mensagemdifal") = "0" Then
            MinhaNatureza.MensagemDifal = False
        Else
            MinhaNatureza.MensagemDifal = True
        End If

        If MyDR("NotaRefer") = "0" Then
            MinhaNatureza.NotaRefer = False
        Else
            MinhaNatureza.NotaRefer = True
        End If

        If MyDR("VerificarFaturar") = "0" Then
            MinhaNatureza.VerificarFaturar = False
        Else
            MinhaNatureza.VerificarFaturar = True
        End If

        If MyDR("VerificarFaturado") = "0" Then
            MinhaNatureza.VerificarFaturado = False
        Else
            MinhaNatureza.VerificarFaturado = True
        End If

        If MyDR("AtualizarNFeNoPedido") = "0" Then
            MinhaNatureza.AtualizarNFeNoPedido = False
        Else
            MinhaNatureza.AtualizarNFeNoPedido = True
        End If

        If MyDR("AtualizarEstoque") = "0" Then
            MinhaNatureza.AtualizarEstoque = False
        Else
            MinhaNatureza.AtualizarEstoque = True
        End If

        ' Null is treated the same as "0", giving False; the later flags with a null check do the
        ' same.
        If IsDBNull(MyDR("verificarSynezaPro")) Then
            MinhaNatureza.VerificarSynezaPro = False
        Else
            If MyDR("verificarSynezaPro") = "0" Then
                MinhaNatureza.VerificarSynezaPro = False
            Else
                MinhaNatureza.VerificarSynezaPro = True
            End If
        End If

        'Campo para fazer a listagem automática de todos os relatórios
        If IsDBNull(MyDR("ListarRelatorios")) Then
            MinhaNatureza.ListarRelatorio = False
        Else
            If MyDR("ListarRelatorios") = "0" Then
                MinhaNatureza.ListarRelatorio = False
            Else
                MinhaNatureza.ListarRelatorio = True
            End If
        End If

        'Campo para visualizar apenas cliente não contribuinte
        If IsDBNull(MyDR("SomenteNContribuinte")) Then
            MinhaNatureza.SomenteNContribuinte = False
        Else
            If MyDR("SomenteNContribuinte") = "0" Then
                MinhaNatureza.SomenteNContribuinte = False
            Else
                MinhaNatureza.SomenteNContribuinte = True
            End If
        End If

        'Forma de pagamento
        If IsDBNull(MyDR("FormaPagto")) Then
            ' A null payment form becomes an empty string.
            MinhaNatureza.FormaPagto = ""
        Else
            MinhaNatureza.FormaPagto = MyDR("FormaPagto")
        End If

        If IsDBNull(MyDR("CalcularIBSCBS")) Then
            MinhaNatureza.CalcularIBSCBS = False
        Else
            If MyDR("CalcularIBSCBS") = "0" Then
                MinhaNatureza.CalcularIBSCBS = False
            Else
                MinhaNatureza.CalcularIBSCBS = True
            End If
        End If

        Return MinhaNatureza
    End Function
End Class
End Namespace
