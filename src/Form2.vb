''' <summary>
''' Empty Windows Forms class that only declares its base form type.
''' </summary>
Friend Class Form2
	Inherits System.Windows.Forms.Form
End Class
