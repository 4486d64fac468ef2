<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainPage

	Friend WithEvents LayoutRoot As System.Windows.Controls.Grid

	Friend WithEvents reportViewer As PerpetuumSoft.Reporting.Silverlight.Client.ReportViewer

	Private _contentLoaded As Boolean

	'''<summary>
	'''InitializeComponent 
	'''</summary>
	<System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
	Public Sub InitializeComponent()
		If _contentLoaded Then
			Return
		End If
		_contentLoaded = true
		System.Windows.Application.LoadComponent(Me, New System.Uri("/SilverlightDemo;component/MainPage.xaml", System.UriKind.Relative))
		Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),System.Windows.Controls.Grid)
		Me.reportViewer = CType(Me.FindName("reportViewer"),PerpetuumSoft.Reporting.Silverlight.Client.ReportViewer)
	End Sub
End Class
