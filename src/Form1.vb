Imports System.Reflection
Imports FastInvoker

Public Class Form1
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
            ' Only methods declared on Form1 itself are listed. GetMethods returns public methods
            ' only, so the private event handlers are left out.
            If myMI.DeclaringType Is Me.GetType Then
                ' These three additions keep the same order, so a ListBox index also indexes
                ' FastInvokeObjectList and methodNames.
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
        For Each a As ParameterInfo In FastInvokeObjectList(ListBox1.SelectedIndex).MyParameters
            s = s + a.ParameterType.Name + ","
        Next
        ' Drops the comma after the last parameter type before closing the bracket.
        s = Mid(s, 1, Len(s) - 1) + ")"
        TextBox1.Text = s
        TextBox1.Select()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim DummyString As String = TextBox1.Text
        Dim leftbracket As Integer = InStr(DummyString, "(")
        ' With no "(" the name is empty, which no function has.
        Dim myfunctionname As String = Mid(DummyString, 1, Math.Max(leftbracket - 1, 0))
        Dim counter As Integer = 0
        For Each a As String In methodNames
            If a = myfunctionname Then Exit For
            counter = counter + 1
        Next
        ' The loop leaves counter equal to Count when no name matched.
        If counter >= methodNames.Count() Then
            MsgBox("bad function name  -  try again ")
            Exit Sub
        End If
        Dim aa As Integer
        Dim params(FastInvokeObjectList(counter).NumberOfArguments - 1) As Object
        Dim counter2 As Integer = 0
        ' Reads the text after "(" one argument at a time. For "AddTwoNumbers(1,2)", "(" is at 14.
        ' The first pass reads "1" from 15 and moves aa to 16, so Next resumes at 17.
        For aa = leftbracket + 1 To Len(DummyString)
            If counter2 >= params.Length Then
                MsgBox("too many arguments  -  try again ")
                Exit Sub
            End If
            Dim commapos As Integer = InStr(Mid(DummyString, aa), ",")
            If commapos > 0 Then
                Dim commapos2 As Integer = commapos - 1
                Dim DummyVar As String = Mid(DummyString, aa, commapos2)
                Dim myvartype As Type = FastInvokeObjectList(counter).MyParameters(counter2).ParameterType
                ' Numeric text goes through Double and is then converted to the parameter's type.
                ' Any other text is passed as a String.
                If IsNumeric(DummyVar) = True Then
                    Dim DoubleVar As Double = CDbl(DummyVar)
                    params(counter2) = FastInvokeObjectList(counter).TypeConvert(DoubleVar, myvartype)
                Else
                    params(counter2) = DummyVar
                End If
                counter2 = counter2 + 1
                aa = aa + (commapos - 1)

            Else
                ' A length of Len - aa stops one character short of the end, so the closing
                ' bracket is dropped.
                Dim DummyVar As String = Mid(DummyString, aa, Len(DummyString) - aa)
                Dim myvartype As Type = FastInvokeObjectList(counter).MyParameters(counter2).ParameterType
                If IsNumeric(DummyVar) = True Then
                    Dim DoubleVar As Double = CDbl(DummyVar)
                    params(counter2) = FastInvokeObjectList(counter).TypeConvert(DoubleVar, myvartype)
                Else
                    params(counter2) = DummyVar
                End If
                Exit For
            End If


        Next
        ' now invoke the function
        Try
            Dim result As Object = FastInvokeObjectList(counter).ExecuteDelegate(params)
            MsgBox("result = " & result)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    Function getmethodtest(ByVal p1 As String, ByVal p2 As Integer, ByVal p3 As Double) As String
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
