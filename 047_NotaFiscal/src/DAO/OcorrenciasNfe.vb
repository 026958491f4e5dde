' Loads every row of the Ocorrencias table for an invoice number, optionally narrowed to one event
' type, as a list of Model.OcorrenciasNfe. Consultar connects through ConnectionStringNfe and
' fills the reader MyDrRegras. AtualizaCampos reads that reader's current row on each pass of
' Consultar's loop. When there are no rows, or an error occurs, the result is Nothing rather than
' an empty list.
Imports System.Data.OleDb
Imports NotaFiscal.Model

Namespace DAO
Public Class OcorrenciasNfe


    Function ConsultarOcorrenciaNúmeroDaNota(ByVal NotaFiscal As String)
        MySql = "select * from Ocorrencias where  númerodaNota= ?"
        Return Consultar(MySql, NotaFiscal)
    End Function
    Function ConsultarOcorrenciaNúmeroDaNotaEvento(ByVal NotaFiscal As String, ByVal Evento As String)
        MySql = "select * from Ocorrencias where  númerodaNota= ? and TipoEvento=?"
        ' The arguments go in the same order as the "?" marks: invoice number first, then event
        ' type.
        Return Consultar(MySql, NotaFiscal, Evento)
    End Function
    Private Function Consultar(ByVal mysql As String, ByVal ParamArray valores() As String)
        ConexaoNfe = New OleDbConnection(ConnectionStringNfe)
        cmd = New OleDbCommand(mysql, ConexaoNfe)
        For Each valor As String In valores
            cmd.Parameters.AddWithValue("?", If(valor, ""))
        Next
        Try
            cmd.Connection.Open()
            MyDrRegras = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Because of this HasRows check, callers receive Nothing instead of an empty list.
            If MyDrRegras.HasRows Then
                Dim Regras As New List(Of Model.OcorrenciasNfe)
                While MyDrRegras.Read
                    Regras.Add(AtualizaCampos())
                End While
                Return Regras
            Else
                Return Nothing
            End If
        Catch ex As Exception
            MsgBox("Erro: " & Err.Description)
            Return Nothing
        Finally
            If ConexaoNfe.State = ConnectionState.Open Then
                ConexaoNfe.Close()
            End If
        End Try
    End Function
    ''' <summary>
    ''' Null tipoEvento and Ocorrencia values become empty strings; the other columns are copied as
    ''' they are.
    ''' </summary>
    Private Function AtualizaCampos()
        Dim Ocorrencia As New Model.OcorrenciasNfe

        Ocorrencia.NúmeroDaNota = MyDrRegras("númerodaNota")
        Ocorrencia.Contador = MyDrRegras("contador")
        If IsDBNull(MyDrRegras("tipoEvento")) Then
            Ocorrencia.TipoEvento = ""
        Else
            Ocorrencia.TipoEvento = MyDrRegras("tipoEvento")
        End If
        Ocorrencia.NúmeroEvento = MyDrRegras("NúmeroEvento")
        Ocorrencia.SeqEvento = MyDrRegras("SeqEvento")
        Ocorrencia.DataOcorrencia = MyDrRegras("DataOcorrencia")
        If IsDBNull(MyDrRegras("Ocorrencia")) Then
            Ocorrencia.Ocorrencia = ""
        Else
            Ocorrencia.Ocorrencia = MyDrRegras("Ocorrencia")
        End If
        Return Ocorrencia
    End Function


End Class
End Namespace
