Partial Public Class frmRfc_Calculando

	Inherits System.Windows.Forms.Form

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call

	End Sub

	Public Overloads Sub Show(ByVal message As String)
		Me.ShowStatus(message)
	End Sub

	''' <summary>
	''' Update repaints immediately rather than waiting for the message loop; calls after disposal
	''' do nothing.
	''' </summary>
	Public Sub ShowStatus(ByVal message As String)
		If Me.IsDisposed Then
			Exit Sub
		End If

		If Not Me.lblStatus Is Nothing AndAlso Not Me.lblStatus.IsDisposed Then
			lblStatus.Text = message
			lblStatus.Update()
		End If

		If Not Me.Visible Then
			MyBase.Show()
		End If

		Me.Update()
	End Sub

End Class
