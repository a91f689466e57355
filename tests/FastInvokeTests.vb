Imports FastInvoker
Imports Xunit

Public Class FastInvokeTests
    ''' <summary>
    ''' Fail always throws, which gives both tests a one-parameter method to build an invoker from.
    ''' </summary>
    Public Class Thrower
        Public Function Fail(ByVal message As String) As String
            Throw New InvalidOperationException(message)
        End Function
    End Class

    <Fact>
    Sub TypeConvertGivesTheParameterType()
        Dim invoker As New FastInvoke(New Thrower, "Fail")
        ' A Double of 3 comes back boxed as Integer 3, so it equals CObj(3).
        Assert.Equal(CObj(3), invoker.TypeConvert(3, GetType(Integer)))
        Assert.Equal(CObj(2.5), invoker.TypeConvert(2.5, GetType(Double)))
        Assert.Equal(CObj("2.5"), invoker.TypeConvert(2.5, GetType(String)))
    End Sub

    <Fact>
    Sub ExceptionFromTheFunctionReachesTheCaller()
        Dim invoker As New FastInvoke(New Thrower, "Fail")
        ' The compiled delegate calls Fail directly, so its exception arrives as thrown rather
        ' than wrapped in the way MethodInfo.Invoke would wrap it.
        Dim ex As InvalidOperationException = Assert.Throws(Of InvalidOperationException)(Function() invoker.ExecuteDelegate({"broken"}))
        Assert.Equal("broken", ex.Message)
    End Sub
End Class
