' Tries out reading member names and values from lambda expression trees, with a field, a captured
' local and a parameter as the sources.
Imports System.Linq.Expressions
Imports System.Reflection

Public Class Test2

    Private testVariable as String = "value"
    ''' <summary>
    ''' Returns the name of the member the lambda body reads, looking through a conversion around
    ''' it. Any other body shape gives Nothing from TryCast, and the Member access then throws.
    ''' </summary>
    Public Function ExampleFunction(ByVal f As Expression(Of Func(Of String, String))) As String
        Dim body As Expression = f.Body
        If body.NodeType = ExpressionType.Convert OrElse body.NodeType = ExpressionType.ConvertChecked Then body = DirectCast(body, UnaryExpression).Operand
        Console.WriteLine(TryCast(body, MemberExpression).Member.Name)
        Return TryCast(body, MemberExpression).Member.Name
    End Function

    public sub test(param as int32)
        Dim somevalue As String = "Hello World"

        Console.WriteLine("ExcampleFunction")
        ' The captured local is lifted into a field of a closure object, so the lambda body is a
        ' member access on that object.
        ExampleFunction(Function(x) somevalue)

        ExampleFunction(Function(x) testVariable)

        ' val types arrive wrapped in a conversion
        ExampleFunction(function(x) param)

        Console.WriteLine("GetParameterInfo3")
        GetParameterInfo3(Function() testVariable)
        GetParameterInfo3(Function() somevalue)
        GetParameterInfo3(Function() param)
    End sub

    ''' <summary>
    ''' Expects the body to be a field read on a constant object, which is how captured locals,
    ''' parameters and fields of Me appear here; any other shape throws InvalidCastException from
    ''' DirectCast. A Nothing expression returns an empty string.
    ''' </summary>
    Public Shared Function GetParameterInfo3(Of T)(ByVal expr As Expression(Of Func(Of T))) As String
        If expr Is Nothing Then Return String.Empty
        Dim memberExpression As MemberExpression = DirectCast(expr.Body, MemberExpression)
        Dim fi As FieldInfo = DirectCast(memberExpression.Member, FieldInfo)
        Dim ce As ConstantExpression = DirectCast(memberExpression.Expression, ConstantExpression)
        Dim container As Object = ce.Value
        Dim value As Object = fi.GetValue(container)

        Console.WriteLine("Parameter: '" & memberExpression.Member.Name & "' = " & CType(memberExpression.Member, FieldInfo).GetValue((CType(memberExpression.Expression, ConstantExpression)).Value))
        Return "Parameter: '" & memberExpression.Member.Name & "' = " & CType(memberExpression.Member, FieldInfo).GetValue((CType(memberExpression.Expression, ConstantExpression)).Value)
    End Function

End Class
