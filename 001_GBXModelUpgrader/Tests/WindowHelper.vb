''' <summary>
''' Lets a test run the program's handlers as a click would: while Closing runs, each message box
''' and file dialog that opens is noted and closed (Cancel), so the handler returns.
''' </summary>
Public Class WindowHelper
	Public Shared ReadOnly Closed As New List(Of String)

	Public Shared Sub Closing(ByVal action As Action)
		Dim ticker As New Timer With {.Interval = 100}
		AddHandler ticker.Tick, Sub()
									For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
										If f.Visible AndAlso (f.GetType().FullName.Contains("MessageBox") OrElse f.GetType().FullName.Contains("DialogForm")) Then
											Dim message As Reflection.FieldInfo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
											Closed.Add(f.Text & If(message Is Nothing, "", ": " & CStr(message.GetValue(f))))
											f.Close()
										End If
									Next
								End Sub
		ticker.Start()
		Try
			action()
		Finally
			ticker.Dispose()
		End Try
	End Sub

	''' <summary>
	''' Runs the message loop until done gives True, for at most five seconds.
	''' </summary>
	Public Shared Function WaitFor(ByVal done As Func(Of Boolean)) As Boolean
		Dim until As DateTime = DateTime.Now.AddSeconds(5)
		While Not done() AndAlso DateTime.Now < until
			Application.DoEvents()
			Threading.Thread.Sleep(10)
		End While
		Return done()
	End Function
End Class
