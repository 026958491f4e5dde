Imports System.Reflection

''' <summary>Reaches a part's forms and members as its own code does: the My.Forms default instances, its controls by
''' name, and its Friend/Private members (designer fields, handlers) by reflection.</summary>
Public NotInheritable Class Partes
    Private Const Todos As BindingFlags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.IgnoreCase

    ''' <summary>My.Forms.X of the part that holds form T: the instance the part's own code shows and refreshes.</summary>
    Public Shared Function Formulário(Of T As Form)() As T
        Dim meuProjeto As Type = GetType(T).Assembly.GetTypes().First(Function(x) x.Name = "MyProject" AndAlso x.Namespace IsNot Nothing AndAlso x.Namespace.EndsWith("My"))
        Dim forms As Object = meuProjeto.GetProperty("Forms", Todos).GetValue(Nothing)
        Return CType(forms.GetType().GetProperty(GetType(T).Name, Todos).GetValue(forms), T)
    End Function

    ''' <summary>A control of a form by its Name.</summary>
    Public Shared Function Controle(Of T As Control)(forma As Control, nome As String) As T
        Dim achados As Control() = forma.Controls.Find(nome, True)
        If achados.Length = 0 Then Throw New ArgumentException("Controle não encontrado: " & nome)
        Return CType(achados(0), T)
    End Function

    ''' <summary>A field or property of an object (or of a type, for a module's or class's shared member).</summary>
    Public Shared Function Membro(alvo As Object, nome As String) As Object
        Dim tipo As Type = If(TypeOf alvo Is Type, DirectCast(alvo, Type), alvo.GetType())
        Dim instância As Object = If(TypeOf alvo Is Type, Nothing, alvo)
        While tipo IsNot Nothing
            Dim p As PropertyInfo = tipo.GetProperty(nome, Todos Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing AndAlso p.GetIndexParameters().Length = 0 Then Return p.GetValue(instância)
            Dim f As FieldInfo = tipo.GetField(nome, Todos Or BindingFlags.DeclaredOnly)
            If f IsNot Nothing Then Return f.GetValue(instância)
            tipo = tipo.BaseType
        End While
        Throw New ArgumentException("Membro não encontrado: " & nome)
    End Function

    ''' <summary>Sets a field or property (e.g. a module's global).</summary>
    Public Shared Sub Definir(alvo As Object, nome As String, valor As Object)
        Dim tipo As Type = If(TypeOf alvo Is Type, DirectCast(alvo, Type), alvo.GetType())
        Dim instância As Object = If(TypeOf alvo Is Type, Nothing, alvo)
        Dim p As PropertyInfo = tipo.GetProperty(nome, Todos)
        If p IsNot Nothing Then p.SetValue(instância, valor) : Return
        tipo.GetField(nome, Todos).SetValue(instância, valor)
    End Sub

    ''' <summary>Calls a method (a handler, a private routine) with its arguments; handlers get (Nothing, EventArgs.Empty).</summary>
    Public Shared Function Chamar(alvo As Object, nome As String, ParamArray argumentos() As Object) As Object
        Dim tipo As Type = If(TypeOf alvo Is Type, DirectCast(alvo, Type), alvo.GetType())
        Dim instância As Object = If(TypeOf alvo Is Type, Nothing, alvo)
        Dim métodos = tipo.GetMethods(Todos).Where(Function(m) String.Equals(m.Name, nome, StringComparison.OrdinalIgnoreCase)).ToList()
        If métodos.Count = 0 Then Throw New ArgumentException("Método não encontrado: " & nome)
        Dim método As MethodInfo = métodos.FirstOrDefault(Function(m) m.GetParameters().Length = argumentos.Length)
        If método Is Nothing AndAlso argumentos.Length = 0 Then
            método = métodos.First(Function(m) m.GetParameters().Length = 2)
            argumentos = New Object() {Nothing, EventArgs.Empty}
        End If
        Try
            Return método.Invoke(instância, argumentos)
        Catch ex As TargetInvocationException
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex.InnerException).Throw()
            Return Nothing
        End Try
    End Function
End Class
