' Copies new sales orders from the database behind Conexao into the one behind ConexaoGarmevio
' while a progress bar and a row counter are shown. AtualizarPedidos first reads the highest order
' number already in the target, then loads every source order numbered above it into a DataSet,
' and inserts each row one at a time with positional OleDb parameters. Null source values become
' empty strings through Texto or 0 through IIf. The public counters and mensagem hold the outcome
' for the caller to read, and erro is checked after each row so a value of 2 stops the copy.
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class FrmBarraProgresso
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checked after every row; 2 ends the loop early, and since DoEvents runs pending UI events
    ''' inside the loop, code reacting to them can change it midway.
    ''' </summary>
    Public erro As Integer
    ''' <summary>
    ''' Holds the highest target order number as text, concatenated straight into the source query's
    ''' WHERE clause.
    ''' </summary>
    Public ws_opção As String
    ''' <summary>
    ''' Appended to and never cleared here, so repeated runs keep adding lines.
    ''' </summary>
    Public mensagem As String
    Public contaregistros As Integer
    ''' <summary>
    ''' Running progress percentage, raised by incremento per row and capped at 100.
    ''' </summary>
    Public contador As Decimal
    Public incluidos As Integer
    Public Alterados As Integer
    ''' <summary>
    ''' Percentage that each row adds; with 3 rows it is 100/3 = 33.33…, so contador ends near 99.99
    ''' and the bar shows 100 after rounding.
    ''' </summary>
    Public incremento As Decimal

    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label


    ''' <summary>
    ''' Resets the counters, finds the copy starting point, then inserts each newer order, logging
    ''' per-row failures instead of stopping.
    ''' </summary>
    Public Sub AtualizarPedidos()
        Label1.Text = "Verificando pedidos de venda, aguarde..."
        Label2.Text = ""
        incluidos = 0
        Alterados = 0
        contador = 0
        incremento = 0
        contaregistros = 0
        ' Shown before the queries so the status text is visible while they run.
        Me.Show()
        MySql = "select max(número) as número from pedidos "
        Try
            cmd = New OleDbCommand(MySql, ConexaoGarmevio)
            ' The reader is closed before the inserts below, leaving ConexaoGarmevio open for them.
            MyDR = cmd.ExecuteReader()
            If MyDR.Read = True Then
                ' On an empty pedidos table MAX returns NULL, taken as 0 so that every order is copied.
                ws_opção = If(IsDBNull(MyDR.Item("número")), "0", CStr(MyDR.Item("número")))
            End If
        Catch ex As Exception
            ' On failure the method returns before anything is appended to mensagem.
            MsgBox("Erro verificando pedidos. " & Err.Description)
            Exit Sub
        Finally
            If MyDR IsNot Nothing Then MyDR.Close()
        End Try
        ' Reads from Conexao, not ConexaoGarmevio: only orders numbered above the highest one
        ' already in the offline database are fetched.
        Dim Adp As OleDbDataAdapter = New OleDb.OleDbDataAdapter("SELECT * FROM pedidos where número >" & ws_opção, Conexao)
        Dim objDs As DataSet = New DataSet
        Adp.Fill(objDs, "pedidos")
        If objDs.Tables("pedidos").Rows.Count > 0 Then
            ' Only computed when rows exist, which avoids a division by zero.
            incremento = 100 / CType(objDs.Tables("pedidos").Rows.Count, Integer)
            ProgressBar1.Maximum = 100
            ProgressBar1.Minimum = 0
        End If
        If (objDs.Tables("pedidos").Rows.Count > 0) Then
            For Each DsInventRow As DataRow In objDs.Tables("pedidos").Rows
                contaregistros = contaregistros + 1
                Label2.Text = contaregistros
                contador = contador + incremento
                ' Decimal rounding can push the sum just past 100, and assigning a Value above
                ' Maximum throws.
                If contador > 100 Then
                    contador = 100
                End If
                ' Convert.ToInt32 rounds to the nearest whole number, with halves going to the
                ' even one.
                Me.ProgressBar1.Value = Convert.ToInt32(contador)
                ' Lets the form repaint and handle input between inserts, since the loop runs on
                ' the UI thread.
                System.Windows.Forms.Application.DoEvents()
                Me.Refresh()
                Me.Show()
                Try
                    ' Every column except hora gets a ? placeholder, and hora is always written as
                    ' null, so it has no entry in valores.
                    MySql = " INSERT INTO Pedidos(número,lançamento,produto,referência,cliente,vendedor,qte,valor,desconto,acrescimo,custo,data,Pagto,Operação,status,hora,nome,Transporte,Condição"
                    MySql = MySql & ",obs,SeuPedido,flag,cupom,PerIcms,ValIcms,PerIpi,ValIpi,DatadeEntrega,comissao,tabela,Representante,ComissRepres,TipoPedido,StatusPedido,NumNota,descrição"
                    MySql = MySql & ",Volume,Descrição2,FormaPagto,Chave,Motivo,Correio,Localização,Faturar,Faturado,Faltas,PesoBruto,PesoProduto,VolumeAltura,VolumeLargura,VolumeProfundidade"
                    MySql = MySql & ",PesoEmbalagem,VolumeTotal,DataRecebida,DataRecebidaPor,DataRecebidaDoc,DadosEntrega,ItemCompra,Emissão,Orçamento,Cancelado,DataCancelado,CanceladoObs"
                    MySql = MySql & ",Comanda,CustoPedido,FreteCobrado,Rastreio,Alerta,impresso,FaturaEntrega,FaturaEmissão,DataOcorrências,Ocorrências,ValorEmbalagem,Serviço,OrdemDeCompra)"
                    MySql = MySql & "VALUES(?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,null,?,?,?,?"
                    MySql = MySql & ",?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?"
                    MySql = MySql & ",?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?"
                    MySql = MySql & ",?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)"
                    ' OleDb binds ? placeholders by position, not by name, so this array must
                    ' follow the column list order exactly; data keeps only the date part, and
                    ' several fields pass through as-is, including DBNull.
                    Dim valores As Object() = {
                        DsInventRow!NÚMERO, DsInventRow!lançamento, Texto(DsInventRow!produto), Texto(DsInventRow!referência), DsInventRow!cliente, DsInventRow!vendedor,
                        Texto(DsInventRow!qte), Texto(DsInventRow!valor), Texto(DsInventRow!desconto), Texto(DsInventRow!acrescimo), IIf(IsDBNull(DsInventRow!custo), 0, DsInventRow!custo),
                        If(IsDBNull(DsInventRow!data), DBNull.Value, CObj(CDate(DsInventRow!data).Date)), DsInventRow!pagto,
                        DsInventRow!Operação, Texto(DsInventRow!status), Texto(DsInventRow!nome), DsInventRow!Transporte, IIf(IsDBNull(DsInventRow!condição), 0, DsInventRow!condição), Texto(DsInventRow!obs),
                        Texto(DsInventRow!SeuPedido), Texto(DsInventRow!flag), DsInventRow!cupom, Texto(DsInventRow!PerIcms), Texto(DsInventRow!ValIcms), Texto(DsInventRow!PerIpi),
                        Texto(DsInventRow!ValIpi), DsInventRow!DatadeEntrega, IIf(IsDBNull(DsInventRow!comissao), 0, DsInventRow!comissao), IIf(IsDBNull(DsInventRow!tabela), 0, DsInventRow!tabela), IIf(IsDBNull(DsInventRow!Representante), 0, DsInventRow!Representante), IIf(IsDBNull(DsInventRow!ComissRepres), 0, DsInventRow!ComissRepres),
                        Texto(DsInventRow!TipoPedido), Texto(DsInventRow!StatusPedido), Texto(DsInventRow!NumNota), Texto(DsInventRow!descrição), Texto(DsInventRow!Volume), Texto(DsInventRow!Descrição2),
                        IIf(IsDBNull(DsInventRow!Formapagto), 0, DsInventRow!formapagto), Texto(DsInventRow!Chave), Texto(DsInventRow!Motivo), Texto(DsInventRow!Correio), Texto(DsInventRow!Localização), IIf(IsDBNull(DsInventRow!Faturar), 0, DsInventRow!Faturar),
                        IIf(IsDBNull(DsInventRow!Faturado), 0, DsInventRow!Faturado), IIf(IsDBNull(DsInventRow!Faltas), 0, DsInventRow!Faltas), IIf(IsDBNull(DsInventRow!pesobruto), 0, DsInventRow!pesobruto), IIf(IsDBNull(DsInventRow!PesoProduto), 0, DsInventRow!PesoProduto), IIf(IsDBNull(DsInventRow!VolumeALtura), 0, DsInventRow!VolumeALtura), IIf(IsDBNull(DsInventRow!VolumeLargura), 0, DsInventRow!VolumeLargura),
                        IIf(IsDBNull(DsInventRow!VolumeProfundidade), 0, DsInventRow!VolumeProfundidade), IIf(IsDBNull(DsInventRow!PesoEmbalagem), 0, DsInventRow!PesoEmbalagem), IIf(IsDBNull(DsInventRow!VolumeTotal), 0, DsInventRow!VolumeTotal), DsInventRow!DataRecebida, Texto(DsInventRow!DataRecebidaPor),
                        Texto(DsInventRow!DataRecebidaDoc), Texto(DsInventRow!DadosEntrega), Texto(DsInventRow!ItemCompra), Texto(DsInventRow!Emissão), Texto(DsInventRow!Orçamento), DsInventRow!Cancelado,
                        DsInventRow!dataCancelado, Texto(DsInventRow!CanceladoObs), Texto(DsInventRow!Comanda), IIf(IsDBNull(DsInventRow!CustoPedido), 0, DsInventRow!CustoPedido), IIf(IsDBNull(DsInventRow!FreteCobrado), 0, DsInventRow!FreteCobrado), Texto(DsInventRow!Rastreio),
                        Texto(DsInventRow!Alerta), Texto(DsInventRow!impresso), Texto(DsInventRow!FaturaEntrega), Texto(DsInventRow!FaturaEmissão), Texto(DsInventRow!DataOcorrências), Texto(DsInventRow!Ocorrências),
                        IIf(IsDBNull(DsInventRow!ValorEmbalagem), 0, DsInventRow!ValorEmbalagem), IIf(IsDBNull(DsInventRow!serviço), 0, DsInventRow!serviço), Texto(DsInventRow!OrdemDeCompra)}
                    ' A fresh command per row keeps Parameters empty; reusing one would pile up
                    ' parameters from earlier rows.
                    cmd = New OleDbCommand(MySql, ConexaoGarmevio)
                    cmd.CommandText = MySql
                    For Each valor As Object In valores
                        cmd.Parameters.AddWithValue("?", valor)
                    Next
                    cmd.ExecuteNonQuery()
                    incluidos = incluidos + 1
                Catch ex As Exception
                    MsgBox(Err.Description)
                    MeuLog.log(String.Format(Now & " - Garmevio - OFF-Line - Erro atualizando Status - " & Err.Description), App_Path() & "LOGBackup.dat")
                End Try
                ' Checked after the insert, so the row being processed when cancellation is
                ' requested is still attempted.
                If erro = 2 Then
                    MeuLog.log(String.Format(Now & " - Sistema OFF-Line - Operação pedidos cancelada pelo operador"), App_Path() & "LOGBackup.dat")
                    GoTo sair
                End If
            Next
        End If

' Reached both by normal completion and by cancellation, so the summary reports the rows inserted
' up to that point.
sair:
        mensagem = mensagem + "Pedidos, foram incluídos " & incluidos & " registros" + vbCrLf
    End Sub

    ''' <summary>
    ''' Maps DBNull to an empty string and returns any other value unchanged, for columns that are
    ''' bound as text.
    ''' </summary>
    Private Shared Function Texto(valor As Object) As Object
        If IsDBNull(valor) Then
            Return String.Empty
        End If
        Return valor
    End Function
End Class
