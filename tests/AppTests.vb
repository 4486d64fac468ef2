Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports Xunit

' One class, so the tests that redirect the console run one at a time.
Public Class AppTests

    Private ReadOnly output As New StringWriter()
    Private ReadOnly script As New StringWriter()

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test gets fresh writers: standard output
    ''' collects the viewer's render lines, and standard error collects the scripts passed to Eval.
    ''' </summary>
    Public Sub New()
        Console.SetOut(output)
        Console.SetError(script)
    End Sub

    <Fact>
    Public Sub Demo001RendersWithJapaneseInterfaceOnLoad()
        Dim app As New SilverlightDemo.App()
        app.Run()
        Assert.IsType(Of SilverlightDemo.MainPage)(app.RootVisual)
        Assert.Contains("interface ja-JP,", output.ToString())
    End Sub

    <Fact>
    Public Sub Demo002RendersWithFirstChoicesThenWithThoseClicked()
        Dim app As New SilverlightDemo_SL4.App()
        app.Run()
        Assert.Equal("Report rendered: interface en-US, formats en-US", output.ToString().Trim())
        Dim page = app.RootVisual
        ' Indexes 1 and 2 are positions in each ComboBox's Items list, which Build filled from the
        ' page's XAML children in document order.
        CType(page.FindName("ComboBox1"), ComboBox).SelectedIndex = 1
        CType(page.FindName("ComboBox2"), ComboBox).SelectedIndex = 2
        CType(page.FindName("LayoutRoot"), Grid).Children.OfType(Of Button)().Single().OnClick()
        Assert.EndsWith("Report rendered: interface ja-JP, formats de-DE", output.ToString().Trim())
    End Sub

    <Theory>
    <InlineData(GetType(SilverlightDemo.App))>
    <InlineData(GetType(SilverlightDemo_SL4.App))>
    Public Sub EscapingExceptionIsHandledAndReportedToThePageEscaped(appType As Type)
        Dim app = CType(Activator.CreateInstance(appType), Application)
        Dim ranOn = False
        ' Both actions wait in the shared dispatcher queue until Run drains it after Startup and
        ' Loaded. ranOn shows that the first action's exception was marked handled, because Guard
        ' would otherwise rethrow and end Run.
        Deployment.Current.Dispatcher.BeginInvoke(New Action(Sub() Throw New Exception("a ""quoted"" word" & vbCrLf & "next line")))
        Deployment.Current.Dispatcher.BeginInvoke(New Action(Sub() ranOn = True))
        app.Run()
        Assert.True(ranOn)
        Assert.StartsWith("throw new Error(""Unhandled Error in Silverlight Application a 'quoted' word\nnext line", script.ToString())
    End Sub

End Class
