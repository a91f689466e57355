Imports System.Linq.Expressions
Imports System.Reflection

' Calls one method of a target object through a delegate that is compiled once, when the
' FastInvoke is made, instead of through MethodInfo.Invoke on every call.
Public Class FastInvoke
    Public MyParameters As ParameterInfo()
    Public NumberOfArguments As Integer
    Dim myTarget As Object
    Dim myDelegate As Func(Of Object, Object(), Object)

    Sub New(ByVal target As Object, ByVal methodName As String)
        Dim myMI As MethodInfo = target.GetType.GetMethod(methodName)
        myTarget = target
        MyParameters = myMI.GetParameters
        NumberOfArguments = MyParameters.Length
        ' Builds (target, params) => CType(CType(target, T).Method(CType(params(0), P0), ...), Object)
        Dim targetParam As ParameterExpression = Expression.Parameter(GetType(Object), "target")
        Dim paramsParam As ParameterExpression = Expression.Parameter(GetType(Object()), "params")
        Dim args As New List(Of Expression)
        For i As Integer = 0 To NumberOfArguments - 1
            args.Add(Expression.Convert(Expression.ArrayIndex(paramsParam, Expression.Constant(i)), MyParameters(i).ParameterType))
        Next
        Dim callExpr As Expression = Expression.Call(Expression.Convert(targetParam, myMI.DeclaringType), myMI, args)
        myDelegate = Expression.Lambda(Of Func(Of Object, Object(), Object))(Expression.Convert(callExpr, GetType(Object)), targetParam, paramsParam).Compile()
    End Sub

    ' Converts a number read as Double to the type of the parameter that takes it.
    Function TypeConvert(ByVal value As Double, ByVal type As Type) As Object
        Return Convert.ChangeType(value, type)
    End Function

    Function ExecuteDelegate(ByVal params As Object()) As Object
        Return myDelegate(myTarget, params)
    End Function
End Class
