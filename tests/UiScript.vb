<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the program's modal forms as a user would: while Run's start action shows a form or runs
''' the program, a timer hands each awaited form, named by its type, to its step once it is shown.
''' A failing step, or 20 seconds without an end, closes every open form, and Run then fails.
''' </summary>
Friend Class UiScript
	Private ReadOnly m_steps As New List(Of KeyValuePair(Of String, Action(Of Form)))
	Private m_error As Exception

	Friend Sub [When](ByVal formType As String, ByVal act As Action(Of Form))
		m_steps.Add(New KeyValuePair(Of String, Action(Of Form))(formType, act))
	End Sub

	Friend Sub Run(ByVal start As Action)
		Dim deadline As Date = Now.AddSeconds(20)
		Dim tmr As New Timer
		tmr.Interval = 50
		AddHandler tmr.Tick, Sub()
								 If Now > deadline Then
									 m_error = New TimeoutException("The forms did not close in time.")
									 CloseAll()
								 End If
								 If m_steps.Count = 0 Then Return
								 For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
									 If f.Visible AndAlso f.GetType.Name = m_steps(0).Key Then
										 Dim act As Action(Of Form) = m_steps(0).Value
										 m_steps.RemoveAt(0)
										 ' Run after this tick, so a step may open a modal form in turn.
										 f.BeginInvoke(New MethodInvoker(Sub() RunStep(act, f)))
										 Exit For
									 End If
								 Next
							 End Sub
		tmr.Start()
		start()
		tmr.Stop()
		tmr.Dispose()
		If m_error IsNot Nothing Then
			Throw New Exception("A step failed: " & m_error.Message, m_error)
		End If
		Assert.True(m_steps.Count = 0, "Not shown: " & String.Join(", ", m_steps.Select(Function(s) s.Key)))
	End Sub

	Private Sub RunStep(ByVal act As Action(Of Form), ByVal f As Form)
		Try
			act(f)
		Catch ex As Exception
			If m_error Is Nothing Then m_error = ex
			CloseAll()
		End Try
	End Sub

	Private Shared Sub CloseAll()
		For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
			f.Close()
		Next
	End Sub
End Class
