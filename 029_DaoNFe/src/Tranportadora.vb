' Fetches one carrier by its code and maps the row onto a ModelNFe.Transportadora. The query runs
' through the BancoDeDados instance created from the system folder. DalToModel copies each column
' only when it is neither DBNull nor blank, so unfilled properties keep the model's defaults. No
' table or no rows gives Nothing.
Imports Microsoft.VisualBasic
Imports System.Data
Imports ModelNFe

Public Class Tranportadora
    Private BancoDeDados
    Public Sub New(ByRef PastaSistema As String)
        BancoDeDados = New BancoDeDados(PastaSistema)
    End Sub
    Public Function ConsultarTransportadoraPorCódigo(ByVal CódigoDaTransportadora As Integer)
        Dim Sql As String
        ' The Integer becomes plain digits in the SQL, so code 7 gives "where Código = 7". No
        ' ordering is applied, so if several rows share the code, the first row the database
        ' returns is the one used.
        Sql = "select * from Transportadora where Código = " & Trim(CódigoDaTransportadora) & ""
        ConsultarTransportadoraPorCódigo = DalToModel(BancoDeDados.Consultar(Sql))
    End Function
    Private Function DalToModel(ByRef tabela As DataTable) As ModelNFe.Transportadora
        Dim ModelTransportadora As ModelNFe.Transportadora = New ModelNFe.Transportadora
        If tabela Is Nothing Then Return Nothing
        If tabela.Rows.Count = 0 Then
            Return Nothing
        End If
        ' Every column read below must exist in the result table, because indexing a DataRow by a
        ' missing column name raises an ArgumentException instead of skipping the field.
        Dim linha As System.Data.DataRow = tabela.Rows(0)
        If Not IsDBNull(linha("Código")) Then
            ' Código is checked numerically rather than for blank text. Val of 0, a negative
            ' number or text not starting with a digit is not above zero, so in those cases the
            ' model's Código stays at its default.
            If Val(linha("Código")) > 0 Then ModelTransportadora.Código = linha("Código")
        End If
        If Not IsDBNull(linha("Empresa")) Then
            If Trim(linha("Empresa")) <> "" Then ModelTransportadora.Empresa = linha("Empresa")
        End If
        If Not IsDBNull(linha("Fantasia")) Then
            If Trim(linha("Fantasia")) <> "" Then
                ModelTransportadora.Fantasia = linha("Fantasia")
            End If
        End If
        If Not IsDBNull(linha("Endereço")) Then
            If Trim(linha("Endereço")) <> "" Then ModelTransportadora.Endereço = linha("Endereço")
        End If
        If Not IsDBNull(linha("Cidade")) Then
            If Trim(linha("Cidade")) <> "" Then ModelTransportadora.Cidade = linha("Cidade")
        End If
        If Not IsDBNull(linha("Bairro")) Then
            If Trim(linha("Bairro")) <> "" Then ModelTransportadora.Bairro = linha("Bairro")
        End If
        If Not IsDBNull(linha("Estado")) Then
            If Trim(linha("Estado")) <> "" Then ModelTransportadora.Estado = linha("Estado")
        End If
        If Not IsDBNull(linha("CEP")) Then
            If Trim(linha("CEP")) <> "" Then ModelTransportadora.CEP = linha("CEP")
        End If
        If Not IsDBNull(linha("CGC")) Then
            If Trim(linha("CGC")) <> "" Then ModelTransportadora.CGC = linha("CGC")
        End If
        If Not IsDBNull(linha("Inscrição")) Then
            If Trim(linha("Inscrição")) <> "" Then ModelTransportadora.Inscrição = linha("Inscrição")
        End If
        If Not IsDBNull(linha("Fone1")) Then
            If Trim(linha("Fone1")) <> "" Then ModelTransportadora.Fone1 = linha("Fone1")
        End If
        If Not IsDBNull(linha("Ramal1")) Then
            If Trim(linha("Ramal1")) <> "" Then
                ModelTransportadora.Ramal1 = linha("Ramal1")
            End If
        End If
        If Not IsDBNull(linha("Fone2")) Then
            If Trim(linha("Fone2")) <> "" Then ModelTransportadora.Fone2 = linha("Fone2")
        End If
        If Not IsDBNull(linha("Ramal2")) Then
            If Trim(linha("Ramal2")) <> "" Then ModelTransportadora.Ramal2 = linha("Ramal2")
        End If
        If Not IsDBNull(linha("Fax")) Then
            If Trim(linha("Fax")) <> "" Then ModelTransportadora.Fax = linha("Fax")
        End If
        If Not IsDBNull(linha("Contato")) Then
            If Trim(linha("Contato")) <> "" Then ModelTransportadora.Contato = linha("Contato")
        End If
        If Not IsDBNull(linha("E-Mail")) Then
            ' The source column name carries a hyphen, while the model property is Email.
            If Trim(linha("E-Mail")) <> "" Then ModelTransportadora.Email = linha("E-Mail")
        End If
        If Not IsDBNull(linha("Internet")) Then
            If Trim(linha("Internet")) <> "" Then ModelTransportadora.Internet = linha("Internet")
        End If
        If Not IsDBNull(linha("Situação")) Then
            If Trim(linha("Situação")) <> "" Then ModelTransportadora.Situação = linha("Situação")
        End If
        If Not IsDBNull(linha("Atividade")) Then
            ' Atividade is the only field converted explicitly. CInt on non-numeric text raises
            ' InvalidCastException, which reaches the caller of ConsultarTransportadoraPorCódigo
            ' because nothing here catches it.
            If Trim(linha("Atividade")) <> "" Then ModelTransportadora.Atividade = CInt(linha("Atividade"))
        End If
        Return ModelTransportadora
    End Function
End Class
