''' <summary>
''' Form whose only action is closing itself when Button1 is clicked.
''' </summary>
Friend Class Form5

	Private Sub VScroll1_Change()
	End Sub

	Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
		Close()
	End Sub
End Class
