' Loads the payment conditions into the combo box, shows the cheque amount from frmTelaValorCheque
' locked against editing, and clears the cheque before closing.
Partial Public Class Cheque
    Inherits System.Windows.Forms.Form

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles BtnChSair.Click
        LimparCheque()
        Close()
    End Sub

    Private Sub Cheque_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Code to populate the Payment methods 
        Sql = "Select * from Condições"
        Conexao = New OleDb.OleDbConnection(ConnectionString)
        cmd = New OleDb.OleDbCommand(Sql, Conexao)
        cmd.Connection.Open()
        ' CloseConnection ties Conexao to MyDrCheque, so closing the reader also closes the
        ' connection.
        MyDrCheque = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Do While MyDrCheque.Read
            CmbCondições.Items.Add(MyDrCheque.Item("Descrição"))
        Loop
        ' Converting through Decimal means text that is not numeric raises an exception here.
        TxtChValor.Text = CStr(CDec(frmTelaValorCheque.txtValorCheque.Text))
        TxtChValor.Enabled = False
        InibirCombobox()
    End Sub

End Class
