Imports System.Windows
Imports System.Windows.Controls

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Partial Class MainPage
	Inherits UserControl

	Friend WithEvents LayoutRoot As System.Windows.Controls.Grid

	Friend WithEvents ComboBox1 As System.Windows.Controls.ComboBox

	Friend WithEvents ComboBox2 As System.Windows.Controls.ComboBox

	Friend WithEvents reportViewer As PerpetuumSoft.Reporting.Silverlight.Client.ReportViewer

	''' <summary>
	''' Set on the first run of InitializeComponent, so any later call returns before loading the
	''' XAML a second time.
	''' </summary>
	Private _contentLoaded As Boolean

	Public Sub New()
		' This must run before the Loaded handler is attached, because Button_Click reads the
		' combo boxes and viewer that InitializeComponent assigns.
		Me.InitializeComponent()
		' Loaded calls Button_Click directly, so the report begins loading as soon as the page
		' appears, with no user action.
		AddHandler Me.Loaded, AddressOf Button_Click
	End Sub

	Private Sub MainPage_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
		Button_Click(sender, e)
	End Sub

	Private Sub Button_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
		' ComboBox1 picks the viewer's interface culture, ComboBox2 the report's formats.
		System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(CType(ComboBox1.SelectedItem, ComboBoxItem).Content.ToString())
		' Each combo box needs a selected ComboBoxItem whose content is a culture name such as
		' en-US. With no selection or an unknown name, this throws before the document renders.
		System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(CType(ComboBox2.SelectedItem, ComboBoxItem).Content.ToString())
		reportViewer.RenderDocument()
	End Sub

	'''<summary>
	'''InitializeComponent 
	'''</summary>
	<System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
	Public Sub InitializeComponent()
		If _contentLoaded Then
			Return
		End If
		_contentLoaded = true
		System.Windows.Application.LoadComponent(Me, New System.Uri("/SilverlightDemo_SL4;component/MainPage.xaml", System.UriKind.Relative))
		Me.LayoutRoot = CType(Me.FindName("LayoutRoot"),System.Windows.Controls.Grid)
		Me.ComboBox1 = CType(Me.FindName("ComboBox1"),System.Windows.Controls.ComboBox)
		Me.ComboBox2 = CType(Me.FindName("ComboBox2"),System.Windows.Controls.ComboBox)
		Me.reportViewer = CType(Me.FindName("reportViewer"),PerpetuumSoft.Reporting.Silverlight.Client.ReportViewer)
	End Sub
End Class
