''' <summary>
''' Sets up and drives the customer report form. On load it points ArquivoIni at estoque.ini in
''' App_Path and runs the company loaders with the record from carregaBancosControll. It then
''' creates Conexao and fills six filter combos through produtosDAO.preenchercombos, each from a
''' query and its shown column; city and state take distinct values from enderecos. Each button
''' builds a fresh ClientesControl to produce the PDF report or the labels.
''' </summary>
Public Class relatorioClientes

    Private Sub relatorioClientes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ArquivoIni = App_Path() & "estoque.ini"
        IniciaEmpresa()
        IniciaEmp01(carregaBancosControll.CarregaDBEmpresa())
        Conexao = New OleDb.OleDbConnection(ConnectionString)

        Dim dao As New produtosDAO
        dao.preenchercombos(cboxClassificacao, "select class_descrição from classificação order by class_descrição", "class_descrição")
        dao.preenchercombos(cboxSeguimento, "select seg_descrição from seguimento order by seg_descrição", "seg_descrição")
        dao.preenchercombos(cboxSituacao, "select Sit_descrição from Situação order by Sit_descrição", "Sit_descrição")
        dao.preenchercombos(cboxRegiao, "select Descricao from Regiao order by Descricao", "Descricao")
        dao.preenchercombos(cboxCidade, "select distinct Cidade from enderecos order by Cidade", "Cidade")
        dao.preenchercombos(cboxEstado, "select distinct Estado from enderecos order by Estado", "Estado")
    End Sub

    Private Sub btRelatorio_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRelatorio.Click
        Call New ClientesControl().ShowPdfClientes()
    End Sub

    Private Sub btEtiquetas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEtiquetas.Click
        Call New ClientesControl().ShowEtiquetaClientes()
    End Sub
End Class
