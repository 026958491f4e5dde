' Finds a syneza row by code or by description and maps it to a Model.Syneza holding Ipi, Iva, one
' decimal for each two-letter column, plus CST and Cfop. Both public lookups differ only in the
' WHERE column and funnel into Consultar, which opens the connection, reads at most one row and
' hands it to AtualizaCampos. A lookup that matches nothing still returns a model, not Nothing,
' while database or conversion errors propagate to the caller.
Imports System.Data.OleDb
Imports NotaFiscal.Model

Namespace DAO
''' <summary>
''' Reads one row of the syneza table into a Model.Syneza. MySql, Conexao, cmd and MyDR are
''' shared fields, not locals, so Consultar and AtualizaCampos must run in that order against the
''' same reader.
''' </summary>
Public Class Syneza
    ''' <summary>
    ''' Matches the codigo column exactly; the value is passed as a parameter, not concatenated into
    ''' the SQL.
    ''' </summary>
    Public Function ConsultarSynezaPorCódigo(ByVal códigodaclassificação As String)
        MySql = "select * from syneza where codigo= ?"
        Return Consultar(MySql, códigodaclassificação)

    End Function

    Public Function ConsultarSynezaPorDescrição(ByVal DescriçãoDaclassificação As String)
        MySql = "select * from syneza where descricao= ?"
        Return Consultar(MySql, DescriçãoDaclassificação)

    End Function
    Private Function Consultar(ByVal mysql As String, ByVal valor As String)
        Conexao = New OleDbConnection(ConnectionString)
        cmd = New OleDbCommand(mysql, Conexao)
        ' OleDb binds parameters by position, so this fills the single ?; a Nothing argument is
        ' sent as an empty string.
        cmd.Parameters.AddWithValue("?", If(valor, ""))
        Try
            cmd.Connection.Open()
            MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)
            ' Only the first row is read; any further rows with the same code or description are
            ' ignored.
            If MyDR.Read = True Then
                Return AtualizaCampos()
            Else
                ' A miss returns a new model whose Ipi and Iva hold Decimal's default 0, and whose
                ' other properties keep whatever the model initializes them to.
                Dim syneza As New Model.Syneza()
                Dim ipi As Decimal
                Dim iva As Decimal
                syneza.Ipi = ipi
                syneza.Iva = iva
                Return syneza

            End If

        Catch ex As Exception
            ' Errors go to the caller instead of being shown here; the Finally still closes the
            ' connection before the exception leaves.
            Throw ex

        Finally
            ' Runs after AtualizaCampos has copied the row into the model, so closing the
            ' connection here loses no data.
            If Conexao.State = ConnectionState.Open Then
                Conexao.Close()
            End If

        End Try
    End Function
    Private Function AtualizaCampos()
        Dim syneza As New Model.Syneza
        ' Codigo and Descricao are read without a null check, unlike every numeric column below.
        syneza.Codigo = MyDR.Item("codigo")
        syneza.Descricao = MyDR.Item("descricao")
        ' Each numeric column follows one pattern: a null becomes a freshly declared Decimal,
        ' which is 0, and any other value is trimmed and converted with CDec.
        If IsDBNull(MyDR.Item("ipi")) = True Then
            Dim ipi As Decimal
            syneza.Ipi = ipi

        Else
            ' For example a stored " 12.5 " trims to "12.5" and becomes 12.5 where the current
            ' culture uses a period as decimal separator; text that is not numeric makes CDec
            ' throw, and Consultar rethrows it.
            syneza.Ipi = CDec(Trim(MyDR.Item("ipi")))
        End If

        If IsDBNull(MyDR.Item("iva")) = True Then
            Dim iva As Decimal
            syneza.Iva = iva

        Else
            syneza.Iva = CDec(Trim(MyDR.Item("iva")))
        End If


        If IsDBNull(MyDR.Item("ap")) = True Then
            Dim ap As Decimal
            syneza.AP = ap

        Else
            syneza.AP = CDec(Trim(MyDR.Item("ap")))
        End If

        If IsDBNull(MyDR.Item("ba")) = True Then
            Dim ba As Decimal
            syneza.BA = ba

        Else
            syneza.BA = CDec(Trim(MyDR.Item("ba")))
        End If
        If IsDBNull(MyDR.Item("ce")) = True Then
            Dim ce As Decimal
            syneza.CE = ce

        Else
            syneza.CE = CDec(Trim(MyDR.Item("ce")))
        End If
        If IsDBNull(MyDR.Item("df")) = True Then
            Dim df As Decimal
            syneza.DF = df

        Else
            syneza.DF = CDec(Trim(MyDR.Item("df")))
        End If
        If IsDBNull(MyDR.Item("es")) = True Then
            Dim es As Decimal
            syneza.ES = es

        Else
            syneza.ES = CDec(Trim(MyDR.Item("es")))
        End If

        If IsDBNull(MyDR.Item("go")) = True Then
            Dim go As Decimal
            syneza.GO = go

        Else
            syneza.GO = CDec(Trim(MyDR.Item("go")))
        End If

        If IsDBNull(MyDR.Item("ma")) = True Then
            Dim ma As Decimal
            syneza.MA = ma

        Else
            syneza.MA = CDec(Trim(MyDR.Item("ma")))
        End If


        If IsDBNull(MyDR.Item("mg")) = True Then
            Dim mg As Decimal
            syneza.MG = mg

        Else
            syneza.MG = CDec(Trim(MyDR.Item("mg")))
        End If


        If IsDBNull(MyDR.Item("ms")) = True Then
            Dim ms As Decimal
            syneza.MS = ms

        Else
            syneza.MS = CDec(Trim(MyDR.Item("ms")))
        End If

        If IsDBNull(MyDR.Item("mt")) = True Then
            Dim mt As Decimal
            syneza.MT = mt

        Else
            syneza.MT = CDec(Trim(MyDR.Item("mt")))
        End If

        If IsDBNull(MyDR.Item("pa")) = True Then
            Dim pa As Decimal
            syneza.PA = pa

        Else
            syneza.PA = CDec(Trim(MyDR.Item("pa")))
        End If
        If IsDBNull(MyDR.Item("pb")) = True Then
            Dim pb As Decimal
            syneza.PB = pb

        Else
            syneza.PB = CDec(Trim(MyDR.Item("pb")))
        End If

        If IsDBNull(MyDR.Item("pe")) = True Then
            Dim pe As Decimal
            syneza.PE = pe

        Else
            syneza.PE = CDec(Trim(MyDR.Item("pe")))
        End If


        If IsDBNull(MyDR.Item("pi")) = True Then
            Dim pi As Decimal
            syneza.PI = pi

        Else
            syneza.PI = CDec(Trim(MyDR.Item("pi")))
        End If

        If IsDBNull(MyDR.Item("pr")) = True Then
            Dim pr As Decimal
            syneza.PR = pr

        Else
            syneza.PR = CDec(Trim(MyDR.Item("pr")))
        End If


        If IsDBNull(MyDR.Item("rj")) = True Then
            Dim rj As Decimal
            syneza.RJ = rj

        Else
            syneza.RJ = CDec(Trim(MyDR.Item("rj")))
        End If


        If IsDBNull(MyDR.Item("rn")) = True Then
            Dim rn As Decimal
            syneza.RN = rn

        Else
            syneza.RN = CDec(Trim(MyDR.Item("rn")))
        End If

        If IsDBNull(MyDR.Item("ro")) = True Then
            Dim ro As Decimal
            syneza.RO = ro

        Else
            syneza.RO = CDec(Trim(MyDR.Item("ro")))
        End If

        If IsDBNull(MyDR.Item("rr")) = True Then
            Dim rr As Decimal
            syneza.RR = rr

        Else
            syneza.RR = CDec(Trim(MyDR.Item("rr")))
        End If
        If IsDBNull(MyDR.Item("rs")) = True Then
            Dim rs As Decimal
            syneza.RS = rs

        Else
            syneza.RS = CDec(Trim(MyDR.Item("rs")))
        End If
        If IsDBNull(MyDR.Item("sc")) = True Then
            Dim sc As Decimal
            syneza.SC = sc

        Else
            syneza.SC = CDec(Trim(MyDR.Item("sc")))
        End If

        If IsDBNull(MyDR.Item("SE")) = True Then
            Dim SE As Decimal
            syneza.SE = SE

        Else
            syneza.SE = CDec(Trim(MyDR.Item("SE")))
        End If


        If IsDBNull(MyDR.Item("sp")) = True Then
            Dim sp As Decimal
            syneza.SP = sp

        Else
            ' The null check reads "sp" and the conversion reads "SP"; the reader's name lookup
            ' falls back to a case-insensitive match, so both reach the same column.
            syneza.SP = CDec(Trim(MyDR.Item("SP")))
        End If

        If IsDBNull(MyDR.Item("TO")) = True Then
            ' TO is bracketed because To is a Visual Basic keyword and cannot otherwise name a
            ' local.
            Dim [TO] As Decimal
            syneza.TO = [TO]

        Else
            syneza.TO = CDec(Trim(MyDR.Item("TO")))
        End If

        If IsDBNull(MyDR.Item("AC")) = True Then
            Dim [Ac] As Decimal
            syneza.AC = [Ac]

        Else
            syneza.AC = CDec(Trim(MyDR.Item("ac")))
        End If
        If IsDBNull(MyDR.Item("AL")) = True Then
            ' This Ac is a different local from the one above, since each is scoped to its own If
            ' block; both only supply 0.
            Dim [Ac] As Decimal
            syneza.AL = [Ac]

        Else
            syneza.AL = CDec(Trim(MyDR.Item("AL")))
        End If
        If IsDBNull(MyDR.Item("AM")) = True Then
            Dim [Am] As Decimal
            syneza.AM = [Am]

        Else
            syneza.AM = CDec(Trim(MyDR.Item("AM")))
        End If
        ''Campos para CST
        If IsDBNull(MyDR.Item("CST")) = True Then
            ' CST and Cfop become 0 when null; otherwise the trimmed text is assigned and
            ' converted implicitly to the type the property declares.
            syneza.CST = 0

        Else
            syneza.CST = Trim(MyDR.Item("cst"))
        End If
        If IsDBNull(MyDR.Item("cfop")) = True Then
            syneza.Cfop = 0

        Else
            syneza.Cfop = Trim(MyDR.Item("cfop"))
        End If
        Return syneza

    End Function

End Class

End Namespace
