''' <summary>
''' 表示されているトップレベルウィンドウをUser32で列挙し、タイトルとクラス名を表示する
''' </summary>
Module Program

	Sub Main()
		Try
			For Each w As Window In User32.GetAllWindows()
				Console.WriteLine(w.Title & vbTab & w.ClassName & vbTab & w.Path)
			Next
		Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
			' Only a missing user32.dll or a missing entry point is caught; any other exception
			' still leaves Main.
			Console.WriteLine("user32.dll is not available here (" & ex.GetType().Name & ")")
		End Try
	End Sub

End Module
