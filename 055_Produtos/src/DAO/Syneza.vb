' Looks up one row of the syneza table, either by exact code or by exact description, and copies
' it into a Model.Syneza. Both public lookups put their SQL into MySql and pass it with the search
' value to Consultar. Consultar opens an OleDb connection, binds the value, reads at most the
' first row and hands it to AtualizaCampos. AtualizaCampos reads straight from MyDR, so it only
' works while Consultar holds an open reader positioned on a row. Conexao, cmd, MyDR and MySql
' outlive each call, so every lookup overwrites what the previous one left in them.
Imports Produtos.Model

Namespace DAO

    Public Class Syneza

        ''' <summary>
        ''' Returns the filled Model.Syneza, or Nothing when no row has this code. The return
        ''' type is Object, so callers must cast.
        ''' </summary>
        Public Function ConsultarSynezaPorCódigo(códigodaclassificação As String)

            ' OleDb binds parameters by position, not by name, so this single "?" takes the one
            ' value that Consultar adds.
            MySql = "select * from syneza where codigo= ?"
            Return Consultar(MySql, códigodaclassificação)

        End Function


        ''' <summary>
        ''' Works like the lookup by code but matches descricao exactly. If several rows share a
        ''' description, only the first row the reader returns is used; if none match, the result is
        ''' Nothing.
        ''' </summary>
        Public Function ConsultarSynezaPorDescrição(DescriçãoDaclassificação As String)

            MySql = "select * from syneza where descricao= ?"
            Return Consultar(MySql, DescriçãoDaclassificação)

        End Function

        ''' <summary>
        ''' Shared by both lookups: it runs the given single-parameter query and maps the first row,
        ''' or returns Nothing when the query yields no row.
        ''' </summary>
        Private Function Consultar(mysql As String, valor As String)


            Conexao = New OleDb.OleDbConnection(ConnectionString)
            cmd = New OleDb.OleDbCommand(mysql, Conexao)
            ' A Nothing search value is sent as an empty string rather than as DBNull, so it can
            ' match rows whose column holds an empty string.
            cmd.Parameters.AddWithValue("?", If(valor, String.Empty))

            Try

                cmd.Connection.Open()
                ' CloseConnection ties the connection's lifetime to the reader, so closing the
                ' reader also closes Conexao.
                MyDR = cmd.ExecuteReader(CommandBehavior.CloseConnection)

                If MyDR.Read Then
                    ' The row is mapped while the connection is still open; the Finally block runs
                    ' after this Return and closes the connection.
                    Return AtualizaCampos()
                End If

                Return Nothing

            Catch ex As Exception

                Throw ex

            Finally
                ' The state check skips Close when Open itself threw and the connection never
                ' opened.
                If Conexao.State = ConnectionState.Open Then
                    Conexao.Close()
                End If
            End Try

        End Function

        ''' <summary>
        ''' Precondition: MyDR has just returned True from Read. Each nullable column goes through
        ''' the same pattern: DBNull gives Nothing, otherwise the trimmed text is converted
        ''' implicitly to the Decimal property.
        ''' </summary>
        Private Function AtualizaCampos()

            Dim _classificacaoFiscal As New Model.Syneza

            ' codigo and descricao have no DBNull check, so a NULL in either raises a conversion
            ' error that Consultar passes back to the caller.
            _classificacaoFiscal.Codigo = MyDR.Item("codigo")
            _classificacaoFiscal.Descricao = MyDR.Item("descricao")

            ' Nothing assigned to a Decimal property becomes 0, so a stored NULL reads back the
            ' same as a stored 0. A non-null " 12,5 " is trimmed to "12,5" and converted with the
            ' current culture, giving 12.5 where the comma is the decimal separator.
            If IsDBNull(MyDR.Item("ipi")) Then
                _classificacaoFiscal.Ipi = Nothing
            Else
                _classificacaoFiscal.Ipi = Trim(MyDR.Item("ipi"))
            End If
            If IsDBNull(MyDR.Item("iva")) Then
                _classificacaoFiscal.Iva = Nothing
            Else
                _classificacaoFiscal.Iva = Trim(MyDR.Item("iva"))
            End If
            If IsDBNull(MyDR.Item("ap")) Then
                _classificacaoFiscal.AP = Nothing
            Else
                _classificacaoFiscal.AP = Trim(MyDR.Item("ap"))
            End If
            If IsDBNull(MyDR.Item("ba")) Then
                _classificacaoFiscal.BA = Nothing
            Else
                _classificacaoFiscal.BA = Trim(MyDR.Item("ba"))
            End If
            If IsDBNull(MyDR.Item("ce")) Then
                _classificacaoFiscal.CE = Nothing
            Else
                _classificacaoFiscal.CE = Trim(MyDR.Item("ce"))
            End If
            If IsDBNull(MyDR.Item("df")) Then
                _classificacaoFiscal.DF = Nothing
            Else
                _classificacaoFiscal.DF = Trim(MyDR.Item("df"))
            End If
            If IsDBNull(MyDR.Item("es")) Then
                _classificacaoFiscal.ES = Nothing
            Else
                _classificacaoFiscal.ES = Trim(MyDR.Item("es"))
            End If
            If IsDBNull(MyDR.Item("go")) Then
                _classificacaoFiscal.GO = Nothing
            Else
                _classificacaoFiscal.GO = Trim(MyDR.Item("go"))
            End If
            If IsDBNull(MyDR.Item("ma")) Then
                _classificacaoFiscal.MA = Nothing
            Else
                _classificacaoFiscal.MA = Trim(MyDR.Item("ma"))
            End If
            If IsDBNull(MyDR.Item("mg")) Then
                _classificacaoFiscal.MG = Nothing
            Else
                _classificacaoFiscal.MG = Trim(MyDR.Item("mg"))
            End If
            If IsDBNull(MyDR.Item("ms")) Then
                _classificacaoFiscal.MS = Nothing
            Else
                _classificacaoFiscal.MS = Trim(MyDR.Item("ms"))
            End If
            If IsDBNull(MyDR.Item("mt")) Then
                _classificacaoFiscal.MT = Nothing
            Else
                _classificacaoFiscal.MT = Trim(MyDR.Item("mt"))
            End If
            If IsDBNull(MyDR.Item("pa")) Then
                _classificacaoFiscal.PA = Nothing
            Else
                _classificacaoFiscal.PA = Trim(MyDR.Item("pa"))
            End If
            If IsDBNull(MyDR.Item("pb")) Then
                _classificacaoFiscal.PB = Nothing
            Else
                _classificacaoFiscal.PB = Trim(MyDR.Item("pb"))
            End If
            If IsDBNull(MyDR.Item("pe")) Then
                _classificacaoFiscal.PE = Nothing
            Else
                _classificacaoFiscal.PE = Trim(MyDR.Item("pe"))
            End If
            If IsDBNull(MyDR.Item("pi")) Then
                _classificacaoFiscal.PI = Nothing
            Else
                _classificacaoFiscal.PI = Trim(MyDR.Item("pi"))
            End If
            If IsDBNull(MyDR.Item("pr")) Then
                _classificacaoFiscal.PR = Nothing
            Else
                _classificacaoFiscal.PR = Trim(MyDR.Item("pr"))
            End If
            If IsDBNull(MyDR.Item("rj")) Then
                _classificacaoFiscal.RJ = Nothing
            Else
                _classificacaoFiscal.RJ = Trim(MyDR.Item("rj"))
            End If
            If IsDBNull(MyDR.Item("rn")) Then
                _classificacaoFiscal.RN = Nothing
            Else
                _classificacaoFiscal.RN = Trim(MyDR.Item("rn"))
            End If
            If IsDBNull(MyDR.Item("ro")) Then
                _classificacaoFiscal.RO = Nothing
            Else
                _classificacaoFiscal.RO = Trim(MyDR.Item("ro"))
            End If
            If IsDBNull(MyDR.Item("rr")) Then
                _classificacaoFiscal.RR = Nothing
            Else
                _classificacaoFiscal.RR = Trim(MyDR.Item("rr"))
            End If
            If IsDBNull(MyDR.Item("rs")) Then
                _classificacaoFiscal.RS = Nothing
            Else
                _classificacaoFiscal.RS = Trim(MyDR.Item("rs"))
            End If
            If IsDBNull(MyDR.Item("sc")) Then
                _classificacaoFiscal.SC = Nothing
            Else
                _classificacaoFiscal.SC = Trim(MyDR.Item("sc"))
            End If
            ' Column names are looked up by name, and the reader falls back to a case-insensitive
            ' match, so "SE" and "se" reach the same column.
            If IsDBNull(MyDR.Item("SE")) Then
                _classificacaoFiscal.SE = Nothing
            Else
                _classificacaoFiscal.SE = Trim(MyDR.Item("SE"))
            End If
            If IsDBNull(MyDR.Item("sp")) Then
                _classificacaoFiscal.SP = Nothing
            Else
                _classificacaoFiscal.SP = Trim(MyDR.Item("SP"))
            End If
            If IsDBNull(MyDR.Item("TO")) Then
                _classificacaoFiscal.TO = Nothing
            Else
                _classificacaoFiscal.TO = Trim(MyDR.Item("TO"))
            End If
            If IsDBNull(MyDR.Item("AC")) Then
                _classificacaoFiscal.AC = Nothing
            Else
                ' The check reads "AC" and the value reads "ac"; both resolve to the same column
                ' through the case-insensitive name match.
                _classificacaoFiscal.AC = Trim(MyDR.Item("ac"))
            End If
            If IsDBNull(MyDR.Item("AL")) Then
                _classificacaoFiscal.AL = Nothing
            Else
                _classificacaoFiscal.AL = Trim(MyDR.Item("AL"))
            End If
            If IsDBNull(MyDR.Item("AM")) Then
                _classificacaoFiscal.AM = Nothing
            Else
                _classificacaoFiscal.AM = Trim(MyDR.Item("AM"))
            End If
            ' All thirty-one properties are now set, with a 0 for each NULL decimal column.
            Return _classificacaoFiscal

        End Function

    End Class

End Namespace
