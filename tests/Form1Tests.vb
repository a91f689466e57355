Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

Public Class Form1Tests
    ' Starts a timer that waits for an open form that matches, hands it to onOpen and closes it,
    ' so that a modal message box or the program's own message loop does not hold the test.
    Private Shared Function CloseWhenOpen(ByVal matches As Func(Of Form, Boolean), ByVal onOpen As Action(Of Form)) As Timer
        Dim myTimer As New Timer With {.Interval = 100}
        AddHandler myTimer.Tick,
            Sub()
                For Each f As Form In Application.OpenForms
                    If matches(f) Then
                        myTimer.Stop()
                        onOpen(f)
                        f.Close()
                        Exit For
                    End If
                Next
            End Sub
        myTimer.Start()
        Return myTimer
    End Function

    ' Types a call into the text box, presses the button and returns what the message box said.
    Private Shared Function ClickResult(ByVal typed As String) As String
        Dim shown As String = Nothing
        Using form As New Form1
            form.Show()
            form.Controls("TextBox1").Text = typed
            Using CloseWhenOpen(Function(f) f.GetType.Name = "MessageBoxForm", Sub(box) shown = CStr(box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                CType(form.Controls("Button1"), Button).PerformClick()
            End Using
            Assert.True(form.Visible)
        End Using
        Return shown
    End Function

    <Fact>
    Sub StartOpensForm1ListingItsFunctions()
        Dim listed As String() = Nothing
        ' Whatever main form opens is closed, so that a wrong one fails the test instead of holding it.
        Using CloseWhenOpen(Function(f) True, Sub(form) listed = form.Controls.OfType(Of ListBox).SelectMany(Function(l) l.Items.Cast(Of String)).ToArray)
            GetType(Form1).Assembly.EntryPoint.Invoke(Nothing, {New String() {}})
        End Using
        Assert.Equal({"getmethodtest", "AddTwoNumbers", "SaySomething"}, listed)
    End Sub

    <Fact>
    Sub PickingAFunctionWritesItsSignature()
        Using form As New Form1
            CType(form.Controls("ListBox1"), ListBox).SelectedIndex = 0
            Assert.Equal("getmethodtest(String,Int32,Double)", form.Controls("TextBox1").Text)
        End Using
    End Sub

    <Theory>
    <InlineData("getmethodtest(abc,5,2.5)", "result = abc52.5")>
    <InlineData("SaySomething(hello)", "result = I would like to say hello")>
    <InlineData("Nope(1)", "bad function name  -  try again ")>
    <InlineData("AddTwoNumbers", "bad function name  -  try again ")>
    <InlineData("AddTwoNumbers(1,2,3)", "too many arguments  -  try again ")>
    <InlineData("AddTwoNumbers(abc,1)", "Specified cast is not valid.")>
    Sub ClickShowsTheResultOrTheMistake(ByVal typed As String, ByVal expected As String)
        Assert.Equal(expected, ClickResult(typed))
    End Sub
End Class
