''' <summary>
''' Layout and controls come from the designer partial.
''' </summary>
Public Class Payment

	''' <summary>
	''' InitializeComponent must run first so the bands and controls exist.
	''' </summary>
	Public Sub New()

		'This call is required by the designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
	End Sub

End Class
