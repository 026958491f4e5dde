Imports System.Reflection

''' <summary>
''' Answers the message boxes and dialogs a job shows, so no test waits: a timer on the test's thread finds each open
''' MessageBox, records its text in Textos and closes it with the next answer of Respostas (else its first button).
''' AoAbrir is called for every other form that opens, to drive a dialog.
''' </summary>
Public NotInheritable Class Caixas
    Public Shared ReadOnly Textos As New List(Of String)
    Public Shared ReadOnly Respostas As New Queue(Of DialogResult)
    Public Shared AoAbrir As Action(Of Form)
    Public Shared AoResponder As Action(Of String)
    Private Shared _timer As Timer
    Private Shared ReadOnly Vistos As New HashSet(Of Form)

    Public Shared Sub Responder()
        Dados.AjustarPasta()
        Textos.Clear()
        Respostas.Clear()
        AoAbrir = Nothing
        Vistos.Clear()
        If _timer IsNot Nothing Then Return
        _timer = New Timer With {.Interval = 50}
        AddHandler _timer.Tick, AddressOf Verificar
        _timer.Start()
    End Sub

    Private Shared Sub Verificar(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name = "MessageBoxForm" Then
                If Not f.Visible Then Continue For
                Dim campo As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                Dim texto As String = CStr(campo.GetValue(f))
                Textos.Add(texto)
                If AoResponder IsNot Nothing Then AoResponder(texto)
                Dim botões = CType(f.GetType().GetField("msgbox_buttons", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), MessageBoxButtons)
                Dim resposta As DialogResult
                If Respostas.Count > 0 Then
                    resposta = Respostas.Dequeue()
                Else
                    Select Case botões
                        Case MessageBoxButtons.YesNo, MessageBoxButtons.YesNoCancel : resposta = DialogResult.Yes
                        Case MessageBoxButtons.AbortRetryIgnore : resposta = DialogResult.Abort
                        Case MessageBoxButtons.RetryCancel : resposta = DialogResult.Retry
                        Case Else : resposta = DialogResult.OK
                    End Select
                End If
                f.DialogResult = resposta
            ElseIf AoAbrir IsNot Nothing AndAlso f.Visible AndAlso Not Vistos.Contains(f) Then
                Vistos.Add(f)
                AddHandler f.VisibleChanged, AddressOf Escondido
                ' Mono hides a closed dialog without a VisibleChanged that shows it hidden.
                AddHandler f.FormClosed, Sub(o, a) Vistos.Remove(DirectCast(o, Form))
                ' Run after this tick returns: a box the action opens is answered by the next ticks.
                Dim ação As Action(Of Form) = AoAbrir
                f.BeginInvoke(ação, f)
            End If
        Next
    End Sub

    Private Shared Sub Escondido(sender As Object, e As EventArgs)
        Dim f As Form = DirectCast(sender, Form)
        If Not f.Visible Then
            Vistos.Remove(f)
            RemoveHandler f.VisibleChanged, AddressOf Escondido
        End If
    End Sub

    ''' <summary>Lets the forms' messages run for a while (Load, timers, message boxes) on the test's thread.</summary>
    Public Shared Sub Esperar(Optional milissegundos As Integer = 300)
        Dim fim As Date = Date.Now.AddMilliseconds(milissegundos)
        While Date.Now < fim
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub
End Class
