' Launches the system's separate module programs from the menu and switches the active company.
' Each launcher appends a backslash and a fixed file name to App_Path(), checks the result with
' File.Exists, and then either starts it through Shell with a chosen window style or shows a
' critical message box. Shell returns as soon as the program starts, so the menu stays usable
' while modules run. Choosing or typing a company goes through VerificarComboEmpresa. That method
' ends tracked processes, loads the company record into shared variables, opens its database,
' checks the logged user there, stores both codes in the registry, and rebuilds the status bar and
' menu.
Imports System.IO
Imports System.Data.OleDb

Partial Public Class Menu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets the pattern for the launchers that follow: build the module path, test it, and start it
    ''' or report it missing. Only the file name, window style and message differ from one handler
    ''' to the next.
    ''' </summary>
    Private Sub BTCupom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTCupom.Click

        ' File.Exists returns False for a missing file, and also for an invalid path or one the
        ' process cannot access. Each of these cases ends in the "not found" message rather than
        ' an exception.
        If File.Exists(App_Path() & "\cupom.ex") Then
            ' Shell starts the program asynchronously and returns its process ID, which is ignored
            ' here. The menu does not wait for the module or track it through this call.
            Shell(App_Path() & "\cupom.ex", AppWinStyle.NormalFocus)
        Else
            ' When the module file is absent, nothing is started and the user only sees this
            ' critical box. The handler then returns normally.
            MsgBox("Módulo Cupom, Não encontrado.", MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' Same launch pattern as the coupon module, aimed at produtos.ex.
    ''' </summary>
    Private Sub BTProdutos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTProdutos.Click

        ' The lowercase file name still matches on Windows, because the file system compares names
        ' without regard to case.
        If File.Exists(App_Path() & "\produtos.ex") Then
            Shell(App_Path() & "\produtos.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Produtos, Não encontrado.", MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' Opens the outgoing invoice module, NotaFiscal.ex, with normal focus.
    ''' </summary>
    Private Sub BTNFe_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNFe.Click

        If File.Exists(App_Path() & "\NotaFiscal.ex") Then
            Shell(App_Path() & "\NotaFiscal.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo NotaFiscal, Não encontrado.", MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' Opens the incoming invoice module. It is a separate executable from NotaFiscal.ex.
    ''' </summary>
    Private Sub BTNFEntrada_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BTNFEntrada.Click
        If File.Exists(App_Path() & "\NotaFiscalEntrada.ex") Then
            Shell(App_Path() & "\NotaFiscalEntrada.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo de Nota Fiscal de Entradas, Não Encontrado.", MsgBoxStyle.Critical)
        End If

    End Sub

    Private Sub BTReceber_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Menu-strip launchers from here on follow the same check-then-Shell pattern as the buttons
    ''' above.
    ''' </summary>
    Private Sub TransportadorasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransportadorasToolStripMenuItem.Click
        If File.Exists(App_Path() & "\Transportadoras.ex") Then
            Shell(App_Path() & "\Transportadoras.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Transportadoras, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' The file is vendedores.ex, but the message names users and sellers together, so both are
    ''' handled by one module.
    ''' </summary>
    Private Sub VendedoresToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VendedoresToolStripMenuItem.Click
        If File.Exists(App_Path() & "\vendedores.ex") Then
            Shell(App_Path() & "\vendedores.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Usuários/Vendedores, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts PedStatus.ex. The signature has no Handles clause, so it runs only when attached to
    ''' an event by other code.
    ''' </summary>
    Private Sub StatusToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If File.Exists(App_Path() & "\PedStatus.ex") Then
            Shell(App_Path() & "\PedStatus.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Pedidos Status, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts PedResumo.ex with the same pattern as the status launcher above.
    ''' </summary>
    Private Sub ResumoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If File.Exists(App_Path() & "\PedResumo.ex") Then
            Shell(App_Path() & "\PedResumo.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Pedidos Resumo, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub ProfissõesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfissõesToolStripMenuItem.Click
        ' The file name contains accented characters, so the module must be saved under exactly
        ' that Unicode name for File.Exists to find it.
        If File.Exists(App_Path() & "\Profissões.ex") Then
            Shell(App_Path() & "\Profissões.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Profissões, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts PreçoCli.ex, whose name also contains an accented character.
    ''' </summary>
    Private Sub PreçoPorClienteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreçoPorClienteToolStripMenuItem.Click
        If File.Exists(App_Path() & "\PreçoCli.ex") Then
            Shell(App_Path() & "\PreçoCli.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Preços Por Cliente, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts Regiões.ex, whose name also contains accented characters.
    ''' </summary>
    Private Sub RegiõesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RegiõesToolStripMenuItem.Click
        If File.Exists(App_Path() & "\Regiões.ex") Then
            Shell(App_Path() & "\Regiões.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Regiões, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' The menu item is plural but the executable is Seguimento.ex, in the singular.
    ''' </summary>
    Private Sub SeguimentosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SeguimentosToolStripMenuItem.Click
        If File.Exists(App_Path() & "\Seguimento.ex") Then
            Shell(App_Path() & "\Seguimento.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Seguimentos, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' The menu item points at Situação.ex.
    ''' </summary>
    Private Sub SituaçãoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SituaçãoToolStripMenuItem.Click
        If File.Exists(App_Path() & "\Situação.ex") Then
            ' This module opens with MinimizedFocus: its window starts minimized but still takes
            ' focus, unlike most launchers here.
            Shell(App_Path() & "\Situação.ex", AppWinStyle.MinimizedFocus)
        Else
            MsgBox("Módulo Situação, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' The executable name, CodOriginal.ex, is shortened from the menu caption.
    ''' </summary>
    Private Sub CódigoOriginalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CódigoOriginalToolStripMenuItem.Click
        If File.Exists(App_Path() & "\CodOriginal.ex") Then
            Shell(App_Path() & "\CodOriginal.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo CodOriginal, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' The menu item has a generic designer name, so the target CatECF.ex is the only clue to which
    ''' entry this is.
    ''' </summary>
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        If File.Exists(App_Path() & "\CatECF.ex") Then
            ' Like Situação, this module is started minimized with focus.
            Shell(App_Path() & "\CatECF.ex", AppWinStyle.MinimizedFocus)
        Else
            MsgBox("Módulo CatECF, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' The file name empresa.ex is lowercase and singular; the case-insensitive match makes the
    ''' capitalization irrelevant.
    ''' </summary>
    Private Sub EmpresasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmpresasToolStripMenuItem.Click
        If File.Exists(App_Path() & "\empresa.ex") Then
            Shell(App_Path() & "\empresa.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Empresas, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts Estados.ex with the usual pattern.
    ''' </summary>
    Private Sub EstadosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EstadosToolStripMenuItem.Click
        If File.Exists(App_Path() & "\Estados.ex") Then
            Shell(App_Path() & "\Estados.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Estados, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' The message calls the module CCusto, while the file is CentroCusto.ex.
    ''' </summary>
    Private Sub CentroDeCustoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CentroDeCustoToolStripMenuItem.Click
        If File.Exists(App_Path() & "\CentroCusto.ex") Then
            Shell(App_Path() & "\CentroCusto.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo CCusto, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Targets the same CondPagto.ex as CondiçõesDePagamentoToolStripMenuItem_Click further down,
    ''' so two menu entries open one program; only the message wording differs.
    ''' </summary>
    Private Sub CondiçõesDePagamentoToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CondiçõesDePagamentoToolStripMenuItem1.Click
        If File.Exists(App_Path() & "\CondPagto.ex") Then
            Shell(App_Path() & "\CondPagto.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Condições de Pagto., Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts FormaPagto.ex for payment forms.
    ''' </summary>
    Private Sub FormasDePagamentoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormasDePagamentoToolStripMenuItem.Click
        If File.Exists(App_Path() & "\FormaPagto.ex") Then
            Shell(App_Path() & "\FormaPagto.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Formas de Pagto., Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts TiposDocto.ex for document types.
    ''' </summary>
    Private Sub TiposDeDocumentoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TiposDeDocumentoToolStripMenuItem.Click
        If File.Exists(App_Path() & "\TiposDocto.ex") Then
            Shell(App_Path() & "\TiposDocto.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Tipos de Documento, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' The tax classification entry launches an executable whose name does not follow the caption,
    ''' so renaming the menu item does not affect it.
    ''' </summary>
    Private Sub ClassificaçãoFiscalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClassificaçãoFiscalToolStripMenuItem.Click
        If File.Exists(App_Path() & "\synezapro.ex") Then
            Shell(App_Path() & "\synezapro.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo classificação Fiscal, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' This is the second entry point into CondPagto.ex; see the handler for
    ''' CondiçõesDePagamentoToolStripMenuItem1.
    ''' </summary>
    Private Sub CondiçõesDePagamentoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CondiçõesDePagamentoToolStripMenuItem.Click
        If File.Exists(App_Path() & "\CondPagto.ex") Then
            Shell(App_Path() & "\CondPagto.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Condições de Pagamento, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts natureza.ex; the file name is lowercase and singular.
    ''' </summary>
    Private Sub NaturezaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NaturezaToolStripMenuItem.Click
        If File.Exists(App_Path() & "\natureza.ex") Then
            Shell(App_Path() & "\natureza.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Naturezas, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts RegrasNfe.ex. Like the order launchers, this handler carries no Handles clause.
    ''' </summary>
    Private Sub RegrasNotaFiscalEletrônicaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If File.Exists(App_Path() & "\RegrasNfe.ex") Then
            Shell(App_Path() & "\RegrasNfe.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Regras Nfe, Não encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Another designer-named item; its target is Operação.ex.
    ''' </summary>
    Private Sub ToolStripMenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem18.Click
        If File.Exists(App_Path() & "\Operação.ex") Then
            Shell(App_Path() & "\Operação.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Operações, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' The stock adjustment entry starts Ajuste.ex.
    ''' </summary>
    Private Sub AjusteDeEstoqueToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AjusteDeEstoqueToolStripMenuItem.Click
        If File.Exists(App_Path() & "\Ajuste.ex") Then
            Shell(App_Path() & "\Ajuste.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Ajuste, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts AtualizarPed.ex. This handler also has no Handles clause.
    ''' </summary>
    Private Sub AtualizarPedidosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If File.Exists(App_Path() & "\AtualizarPed.ex") Then
            ' NormalNoFocus shows the window at normal size but leaves focus on the menu, so the
            ' user can keep working while this module runs.
            Shell(App_Path() & "\AtualizarPed.ex", AppWinStyle.NormalNoFocus)
        Else
            MsgBox("Módulo Atualizar Pedidos, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub CaixaToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Starts Checkout.ex with normal focus.
    ''' </summary>
    Private Sub CheckOutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckOutToolStripMenuItem.Click
        If File.Exists(App_Path() & "\Checkout.ex") Then
            Shell(App_Path() & "\Checkout.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Checkout, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Consignação.ex relies on accented characters in its file name, like the other accented
    ''' modules.
    ''' </summary>
    Private Sub ConsignaçãoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsignaçãoToolStripMenuItem.Click
        If File.Exists(App_Path() & "\Consignação.ex") Then
            Shell(App_Path() & "\Consignação.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Consignação, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts Retira.ex with the usual pattern.
    ''' </summary>
    Private Sub RetiraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RetiraToolStripMenuItem.Click
        If File.Exists(App_Path() & "\Retira.ex") Then
            Shell(App_Path() & "\Retira.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Retira, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Despite the "import" name, this handler checks and starts exportardados.ex, the same file as
    ''' the export entry below, with the same message.
    ''' </summary>
    Private Sub ImportarDadosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If File.Exists(App_Path() & "\exportardados.ex") Then
            Shell(App_Path() & "\exportardados.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Exportar Dados, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Export data entry; it shares its executable with ImportarDadosToolStripMenuItem_Click.
    ''' </summary>
    Private Sub ExportarDadosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportarDadosToolStripMenuItem.Click
        If File.Exists(App_Path() & "\exportardados.ex") Then
            Shell(App_Path() & "\exportardados.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Exportar Dados, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts ExportarProd.ex, a separate executable for exporting the product register.
    ''' </summary>
    Private Sub ExportarCadastroDeProdutosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportarCadastroDeProdutosToolStripMenuItem.Click
        If File.Exists(App_Path() & "\ExportarProd.ex") Then
            Shell(App_Path() & "\ExportarProd.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Exportar Produtos, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts LimparBanco.ex with no confirmation prompt, so any confirmation is left to the
    ''' launched module.
    ''' </summary>
    Private Sub LimparBancoDeDadosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LimparBancoDeDadosToolStripMenuItem.Click
        If File.Exists(App_Path() & "\LimparBanco.ex") Then
            Shell(App_Path() & "\LimparBanco.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Limpar Banco de Dados, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts Opções.ex, another accented file name.
    ''' </summary>
    Private Sub OpçõesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpçõesToolStripMenuItem.Click
        If File.Exists(App_Path() & "\Opções.ex") Then
            Shell(App_Path() & "\Opções.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Opções, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts funções.ex; the lowercase, accented file name has to exist exactly as written.
    ''' </summary>
    Private Sub FunçõesDoSistemaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If File.Exists(App_Path() & "\funções.ex") Then
            Shell(App_Path() & "\funções.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Funções, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts Permissão.ex, spelled with the accent. This is a different file from Permissao.ex,
    ''' which SenhasDeUsuárioToolStripMenuItem_Click checks.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If File.Exists(App_Path() & "\Permissão.ex") Then
            Shell(App_Path() & "\Permissão.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Permissão, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' The backup module is started minimized with focus.
    ''' </summary>
    Private Sub EfetuarBackupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If File.Exists(App_Path() & "\backup.ex") Then
            ' MinimizedFocus keeps the backup window out of the way while still giving it the
            ' keyboard.
            Shell(App_Path() & "\backup.ex", AppWinStyle.MinimizedFocus)
        Else
            MsgBox("Módulo Backup, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Starts Restaurar.ex at normal size, unlike the minimized backup module.
    ''' </summary>
    Private Sub RestaurarBackupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If File.Exists(App_Path() & "\Restaurar.ex") Then
            Shell(App_Path() & "\Restaurar.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Restaurar, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Unlike the launchers, this handler does no existence check: the folder from App_Path() is
    ''' handed straight to Windows Explorer.
    ''' </summary>
    Private Sub ExplorarPastaGarmevioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExplorarPastaGarmevioToolStripMenuItem.Click
        ' The folder is appended after a space without quotes, so Explorer receives the path as
        ' written on its command line.
        Shell("explorer " + App_Path(), AppWinStyle.NormalFocus)
    End Sub
    ''' <summary>
    ''' Passes a web address to explorer, which hands it to the system's default handler for web
    ''' links.
    ''' </summary>
    Private Sub SiteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SiteToolStripMenuItem.Click
        Shell("explorer http://www.sistema-gestao.example", AppWinStyle.NormalFocus)
    End Sub
    ''' <summary>
    ''' Starts the remote support program when present. Otherwise the message tells the user to
    ''' contact support instead of naming a module.
    ''' </summary>
    Private Sub ConexãoRemotaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConexãoRemotaToolStripMenuItem.Click
        ' Para testar o Acesso Remoto de Suporte.
        If File.Exists(App_Path() & "\suporte.ex") Then
            ' Normal focus brings the support tool to the front so the session can begin at once.
            Shell(App_Path() & "\suporte.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Arquivo de Suporte Não Encontrado, Entre em Contato Com o Suporte.", MsgBoxStyle.Critical)
        End If
    End Sub
    ''' <summary>
    ''' Opens the about form as a modal dialog using the My.Forms default instance. The menu is
    ''' blocked until that form closes.
    ''' </summary>
    Private Sub SobreOGarmevioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SobreOGarmevioToolStripMenuItem.Click
        My.Forms.Sobre.ShowDialog()
    End Sub
    ''' <summary>
    ''' Starts linha.ex. Its not-found message is worded the same as the products module's.
    ''' </summary>
    Private Sub LinhasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinhasToolStripMenuItem.Click
        If File.Exists(App_Path() & "\linha.ex") Then
            Shell(App_Path() & "\linha.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Produtos, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub
    ''' <summary>
    ''' Starts marca.ex with the same message wording as the lines launcher.
    ''' </summary>
    Private Sub MarcasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarcasToolStripMenuItem.Click
        If File.Exists(App_Path() & "\marca.ex") Then
            Shell(App_Path() & "\marca.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Produtos, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub
    ''' <summary>
    ''' Starts setor.ex, again with the products message.
    ''' </summary>
    Private Sub SetoresToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetoresToolStripMenuItem.Click
        If File.Exists(App_Path() & "\setor.ex") Then
            Shell(App_Path() & "\setor.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Produtos, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub
    ''' <summary>
    ''' Starts unidades.ex. Its message names the units module.
    ''' </summary>
    Private Sub UnidadesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnidadesToolStripMenuItem.Click
        If File.Exists(App_Path() & "\unidades.ex") Then
            Shell(App_Path() & "\unidades.ex", AppWinStyle.NormalFocus)
        Else
            MsgBox("Módulo Unidades, Não Encontrado.", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Reacts to a pick from the company list. The Carrega flag suppresses this while it is True,
    ''' so filling the combo does not trigger a company switch.
    ''' </summary>
    Private Sub ComboEmpresas_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboEmpresas.SelectedIndexChanged

        ' When Carrega is False, the full switch in VerificarComboEmpresa runs, including the
        ' database open and the menu rebuild.
        If Carrega = False Then VerificarComboEmpresa()

    End Sub

    ''' <summary>
    ''' Changing the selection also changes Text, so a single pick can raise both this handler and
    ''' SelectedIndexChanged, and each runs VerificarComboEmpresa. Typing runs the lookup on every
    ''' non-blank keystroke.
    ''' </summary>
    Private Sub ComboEmpresas_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboEmpresas.TextChanged
        ' Blank or whitespace-only text is ignored, so clearing the combo leaves the current
        ' company and its processes untouched.
        If Trim(ComboEmpresas.Text) <> "" Then
            ' EncerrarProcessos is called here only when the process list exists.
            ' VerificarComboEmpresa then calls it again without that check.
            If ListaDeProcessos IsNot Nothing Then
                EncerrarProcessos()
            End If
            VerificarComboEmpresa()
        End If
    End Sub

    ''' <summary>
    ''' Runs the whole company switch in order: stop processes, resolve the company, copy its
    ''' fields, open its database, validate the user, persist the codes, refresh the status bar, and
    ''' rebuild the menu. Each later step depends on the shared values set by the earlier ones.
    ''' </summary>
    Private Sub VerificarComboEmpresa()
        ' This runs before the lookup, so processes are ended even when the typed name turns out
        ' not to match any company.
        EncerrarProcessos() ' Para assegurar.
        ' The lookup uses the trade name exactly as shown in the combo, so a partly typed name
        ' resolves only if ConsultarEmpresaPorFantasia matches it.
        empresas = Oempresas.ConsultarEmpresaPorFantasia(ComboEmpresas.Text)
        ' Nothing means no company matched. The method leaves before any shared company variable
        ' is changed, so the previous company's code, name and database setting remain.
        If empresas Is Nothing Then
            MsgBox("Empresa não encontrada.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' These four fields are assigned before AbreBancoDados, so that call and everything after
        ' it work with the newly chosen company.
        CódigoDaEmpresa = empresas.Código
        NomeDaEmpresa = empresas.Fantasia
        AtualizaPedido = empresas.Atualiza_Pedido
        BancoDeDados = empresas.BancoDeDados

        ' # Abre o Banco de Dados da Empresa Selecionada.
        AbreBancoDados(CódigoDaEmpresa)
        ' The user code "999" skips the per-company user lookup and keeps its current code.
        If CódigoDoUsuário <> "999" Then
            ' With no user name recorded, there is nothing to look up, so the check is skipped and
            ' the switch continues.
            If NomeDoUsuário IsNot Nothing Then
                ' The connection is created after AbreBancoDados, so it uses whatever
                ' ConnectionString holds once the new company's database has been opened.
                Conexao = New OleDbConnection(ConnectionString)
                ' A newly created OleDbConnection is closed, so this test always leads to Open
                ' here.
                If Conexao.State = ConnectionState.Closed Then Conexao.Open()
                ' Lendo a tabela usuário para verificar se usuário logado existe na empresa selecionada. 
                MySql = "select * from usuario where usuario=?"
                ' OleDb binds parameters by position, so the single ? takes the value added next;
                ' the "@usuario" name is only a label.
                cmd = New OleDbCommand(MySql, Conexao)
                cmd.Parameters.AddWithValue("@usuario", NomeDoUsuário)
                Try
                    ' CommandBehavior.CloseConnection closes the connection when the reader is
                    ' closed. The Finally block also closes it directly, and closing an already
                    ' closed connection does no harm.
                    MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
                    If MyDR.Read = True Then
                        ' The user's code is replaced by this company's idusuario. The same login
                        ' name can therefore carry a different code in each company, and that code
                        ' is the one saved and used for the menu.
                        CódigoDoUsuário = MyDR("idusuario")
                    Else
                        ' A user missing from this company stops the switch here. The registry,
                        ' status bar and menu are not updated, although the new company's database
                        ' has already been opened.
                        MsgBox("Usuário: " & NomeDoUsuário & " Não Encontrado na empresa", MsgBoxStyle.Critical)
                        ' Exit Sub inside Try still runs the Finally block, so the reader and
                        ' connection are closed.
                        Exit Sub
                    End If
                Catch ex As Exception
                    ' Any failure while reading the user table aborts the switch at the same point
                    ' as a missing user, with the error text appended to the message.
                    MsgBox("Erro Durante Leitura da Tabela usuários: " + Err.Description, MsgBoxStyle.Critical)
                    Exit Sub
                Finally
                    ' The guard covers the case where MyDR was never assigned a reader.
                    If MyDR IsNot Nothing Then MyDR.Close()
                    ' Closes the connection explicitly, in case no reader was opened to close it
                    ' through CloseConnection.
                    Conexao.Close()
                End Try
            End If
        End If

        ' ## Registrar o Código da Empresa no Registro do Windows.
        SaveSetting("Garmevio", "Empresa", "CódigoDaEmpresa", CódigoDaEmpresa)
        ' SaveSetting writes under the current user's Visual Basic program settings registry key.
        ' Both codes are stored only after a successful switch, for later sessions to read.
        SaveSetting("Garmevio", "Usuário", "CódigoDoUsuário", CódigoDoUsuário)

        ' ## Exibe o Registro da Empresa e do Usuário na Barra de Status.
        AtualizarBarraDeStatus()
        ' The status strip is cleared before Barra is added back, so repeated company switches do
        ' not pile up duplicate items.
        Status.Items.Clear()
        Status.Items.Add(Barra)
        '## Monta o Menu do Usuário.
        MontarMenudoUsuário()

    End Sub

    ''' <summary>
    ''' Checks Permissao.ex without the accent, so this entry and ToolStripMenuItem1_Click look for
    ''' two different files.
    ''' </summary>
    Private Sub SenhasDeUsuárioToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If File.Exists(App_Path() & "\Permissao.ex") Then
            ' The permissions module opens with normal focus.
            Shell(App_Path() & "\Permissao.ex", AppWinStyle.NormalFocus)
        Else
            ' The message covers users and permissions together, matching the module this entry
            ' starts.
            MsgBox("Módulo Usuários e Permissões, Não Encontrado.", MsgBoxStyle.Critical)
        End If

    End Sub

End Class
