' Lists the public methods declared on the form itself and lets the user pick one to get a call
' template such as "AddTwoNumbers(Double,Double)". It then parses the edited text and calls the
' method through FastInvoke. The constructor fills three collections in the same order: FastInvoke
' objects, names and list box items. A list box index or a name's position therefore selects the
' matching FastInvoke. Button1_Click finds the name, splits the arguments at commas, converts
' numeric ones to the parameter types and shows the result or the exception message.
Imports System.Reflection
Imports FastInvoker

Public Class Form1
    ''' <summary>
    ''' Holds one FastInvoke per listed method, in the same order as methodNames and ListBox1.Items,
    ''' so all three share indexes.
    ''' </summary>
    Dim FastInvokeObjectList As List(Of FastInvoke) = New List(Of FastInvoke)
    Dim methodNames As List(Of String) = New List(Of String)

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Dim count As Integer = 0
        ' Add any initialization after the InitializeComponent() call.
        Dim myArray As MethodInfo() = Me.GetType.GetMethods
        Dim myMI As MethodInfo
        For Each myMI In myArray
            ' GetMethods also returns inherited Form members. Comparing DeclaringType keeps only
            ' the methods Form1 itself declares, such as AddTwoNumbers.
            If myMI.DeclaringType Is Me.GetType Then
                FastInvokeObjectList.Add(New FastInvoke(Me, myMI.Name))
                methodNames.Add(myMI.Name)
                ListBox1.Items.Add(myMI.Name)
                count = count + 1
            End If
        Next

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        Dim s As String
        s = ListBox1.Items(ListBox1.SelectedIndex) & "("
        ' Indexing FastInvokeObjectList by the list box index works because both were filled in
        ' the same constructor loop.
        For Each a As ParameterInfo In FastInvokeObjectList(ListBox1.SelectedIndex).MyParameters
            s = s + a.ParameterType.Name + ","
        Next
        ' Dropping the last character removes the trailing comma, turning
        ' "AddTwoNumbers(Double,Double," into "AddTwoNumbers(Double,Double)".
        s = Mid(s, 1, Len(s) - 1) + ")"
        TextBox1.Text = s
        TextBox1.Select()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim callText As String = TextBox1.Text
        Dim leftbracket As Integer = InStr(callText, "(")
        ' With no "(" the name is empty, which no function has.
        Dim myfunctionname As String = Mid(callText, 1, Math.Max(leftbracket - 1, 0))
        Dim methodIndex As Integer = 0
        For Each a As String In methodNames
            If a = myfunctionname Then Exit For
            methodIndex = methodIndex + 1
        Next
        ' The loop leaves methodIndex equal to Count when no name matched.
        If methodIndex >= methodNames.Count() Then
            MsgBox("bad function name  -  try again ")
            Exit Sub
        End If
        Dim charPos As Integer
        ' Sized from the method's argument count, so 2 arguments give indexes 0 and 1. Slots that
        ' no argument fills stay Nothing.
        Dim params(FastInvokeObjectList(methodIndex).NumberOfArguments - 1) As Object
        Dim argIndex As Integer = 0
        ' Reads the text after "(" one argument at a time. For "AddTwoNumbers(1,2)", "(" is at 14.
        ' The first pass reads "1" from 15 and moves charPos to 16, so Next resumes at 17.
        For charPos = leftbracket + 1 To Len(callText)
            If argIndex >= params.Length Then
                MsgBox("too many arguments  -  try again ")
                Exit Sub
            End If
            ' InStr on the rest of the text gives the comma's position relative to charPos, so
            ' commapos - 1 is the length of the current argument.
            Dim commapos As Integer = InStr(Mid(callText, charPos), ",")
            If commapos > 0 Then
                Dim commapos2 As Integer = commapos - 1
                Dim argText As String = Mid(callText, charPos, commapos2)
                Dim myvartype As Type = FastInvokeObjectList(methodIndex).MyParameters(argIndex).ParameterType
                ' Numeric text is read as Double, then converted by TypeConvert to the parameter's
                ' declared type. Any other text is passed as a String.
                If IsNumeric(argText) = True Then
                    Dim DoubleVar As Double = CDbl(argText)
                    params(argIndex) = FastInvokeObjectList(methodIndex).TypeConvert(DoubleVar, myvartype)
                Else
                    params(argIndex) = argText
                End If
                argIndex = argIndex + 1
                charPos = charPos + (commapos - 1)

            Else
                ' A length of Len - charPos stops one character short of the end, so the closing
                ' bracket is dropped.
                Dim argText As String = Mid(callText, charPos, Len(callText) - charPos)
                Dim myvartype As Type = FastInvokeObjectList(methodIndex).MyParameters(argIndex).ParameterType
                If IsNumeric(argText) = True Then
                    Dim DoubleVar As Double = CDbl(argText)
                    params(argIndex) = FastInvokeObjectList(methodIndex).TypeConvert(DoubleVar, myvartype)
                Else
                    params(argIndex) = argText
                End If
                Exit For
            End If


        Next
        ' now invoke the function
        Try
            ' Any exception from the call is caught and its message shown instead of a result.
            Dim result As Object = FastInvokeObjectList(methodIndex).ExecuteDelegate(params)
            MsgBox("result = " & result)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    Function getmethodtest(ByVal p1 As String, ByVal p2 As Integer, ByVal p3 As Double) As String
        ' The & operator turns p2 and p3 into text, so ("a", 1, 2.5) returns "a12.5".
        Dim res As String = p1 & p2 & p3
        Return res
    End Function

    Function AddTwoNumbers(ByVal x As Double, ByVal y As Double) As Double
        Dim z As Double = x + y
        Return z
    End Function

    Function SaySomething(ByVal s As String) As String
        Dim str As String = "I would like to say " & s
        Return str
    End Function

End Class
