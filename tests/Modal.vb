Imports System.Reflection
Imports Xunit.Abstractions
Imports Xunit.Sdk

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers the modal windows that the program opens, as its user would: a WinForms Timer finds each
''' new one, notes what it says, types the reply into its text box and clicks its first button. A
''' FormProfile is handed to choose instead.
''' </summary>
Friend Module Modal
    Function Answer(ByVal action As Action, Optional ByVal reply As String = "", _
                    Optional ByVal choose As Action(Of FormProfile) = Nothing) As List(Of String)
        Dim said As New List(Of String)
        Dim seen As New List(Of Form)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub(s, e)
                                   For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
                                       If f.Modal AndAlso Not seen.Contains(f) Then
                                           seen.Add(f)
                                           said.Add(Text(f))
                                           ' Answered after this tick, so that the Timer also answers a window that the answer opens.
                                           f.BeginInvoke(Sub() Fill(f, reply, choose))
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Dispose()
        End Try
        Return said
    End Function

    Private Function Text(ByVal f As Form) As String
        ' Mono's message box draws its text itself and keeps it in this field.
        Dim message As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If message IsNot Nothing Then
            Return message.GetValue(f)
        End If
        Return String.Join(vbCrLf, f.Controls.OfType(Of Label)().Select(Function(l) l.Text))
    End Function

    Private Sub Fill(ByVal f As Form, ByVal reply As String, ByVal choose As Action(Of FormProfile))
        If TypeOf f Is FormProfile Then
            choose(f)
            Return
        End If
        For Each box As TextBox In f.Controls.OfType(Of TextBox)()
            box.Text = reply
        Next
        f.Controls.OfType(Of Button)().First().PerformClick()
    End Sub
End Module

''' <summary>
''' Runs a class's tests in the order they are written, so that the trial runs out and Close ends the
''' program only after the tests that need a working Form1.
''' </summary>
Public Class WrittenOrder
    Implements ITestCaseOrderer

    Public Function OrderTestCases(Of TTestCase As ITestCase)(ByVal testCases As IEnumerable(Of TTestCase)) As IEnumerable(Of TTestCase) Implements ITestCaseOrderer.OrderTestCases
        Return testCases.OrderBy(Function(c) CType(c.TestMethod.Method, IReflectionMethodInfo).MethodInfo.MetadataToken)
    End Function
End Class
