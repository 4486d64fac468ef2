Imports System.Windows

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Public Class App
	Inherits Application

	Private _contentLoaded As Boolean

	Public Sub New() 

		Me.InitializeComponent()

	End Sub

	Private Sub Application_Startup(ByVal o As Object, ByVal e As StartupEventArgs) Handles Me.Startup
		' Silverlight lets RootVisual be assigned only once, so MainPage is set here at startup
		' and cannot be swapped out later.
		Me.RootVisual = New MainPage()
	End Sub

	Private Sub Application_Exit(ByVal o As Object, ByVal e As EventArgs) Handles Me.Exit

	End Sub

	Private Sub Application_UnhandledException(ByVal sender As Object, ByVal e As ApplicationUnhandledExceptionEventArgs) Handles Me.UnhandledException
		' If the app is running outside of the debugger then report the exception using
		' the browser's exception mechanism. On IE this will display it a yellow alert 
		' icon in the status bar and Firefox will display a script error.
		If Not System.Diagnostics.Debugger.IsAttached Then

			' NOTE: This will allow the application to continue running after an exception has been thrown
			' but not handled. 
			' For production applications this error handling should be replaced with something that will 
			' report the error to the website and stop the application.
			e.Handled = True
			' Reporting runs later on the dispatcher, after this handler returns. Handled is
			' already set, so the application keeps running.
			Deployment.Current.Dispatcher.BeginInvoke(New Action(Of ApplicationUnhandledExceptionEventArgs)(AddressOf ReportErrorToDOM), e)
		End If
	End Sub
	Private Sub ReportErrorToDOM(ByVal e As ApplicationUnhandledExceptionEventArgs)
		' Failures while reporting are swallowed, because an exception here would go back to the
		' unhandled-exception handler.
		Try
			Dim errorMsg As String = e.ExceptionObject.Message + e.ExceptionObject.StackTrace
			' Double quotes become apostrophes and CRLF pairs become a literal \n, so the text
			' fits inside the double-quoted JavaScript string passed to Eval.
			errorMsg = errorMsg.Replace(""""c, "'"c).Replace(vbCrLf, "\n")

			System.Windows.Browser.HtmlPage.Window.Eval("throw new Error(""Unhandled Error in Silverlight Application " + errorMsg + """);")
		Catch
		End Try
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
		System.Windows.Application.LoadComponent(Me, New System.Uri("/SilverlightDemo_SL4;component/App.xaml", System.UriKind.Relative))
	End Sub

End Class
