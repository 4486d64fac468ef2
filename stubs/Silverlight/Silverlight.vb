' Stand-in for the Silverlight browser plug-in and the part of its System.Windows library that the demos call.
Imports System.Reflection

Public Delegate Sub RoutedEventHandler(sender As Object, e As RoutedEventArgs)

Public Class RoutedEventArgs
End Class

Public Class StartupEventArgs
End Class

Public Class ApplicationUnhandledExceptionEventArgs
    Public Property ExceptionObject As Exception
    Public Property Handled As Boolean
End Class

Public Class Deployment
    Public Shared ReadOnly Property Current As New Deployment
    Public ReadOnly Property Dispatcher As New Threading.Dispatcher
End Class

Public Class FrameworkElement
    Friend ReadOnly Names As New Dictionary(Of String, Object)
    Public Event Loaded As RoutedEventHandler

    Public Function FindName(name As String) As Object
        Return Names.GetValueOrDefault(name)
    End Function

    Friend Sub OnLoaded()
        RaiseEvent Loaded(Me, New RoutedEventArgs())
    End Sub
End Class

Public Class Application
    Public Event Startup As EventHandler(Of StartupEventArgs)
    Public Event [Exit] As EventHandler
    Public Event UnhandledException As EventHandler(Of ApplicationUnhandledExceptionEventArgs)
    Public Property RootVisual As FrameworkElement

    ' The plug-in: args(0) is the path of the application's assembly.
    Public Shared Sub Main(args As String())
        Dim type = Assembly.LoadFrom(args(0)).GetTypes().Single(Function(t) t.IsSubclassOf(GetType(Application)))
        CType(Activator.CreateInstance(type), Application).Run()
    End Sub

    ' Startup, Loaded on the root visual, the dispatcher's queue until it is empty, then Exit.
    Public Sub Run()
        Guard(Sub() RaiseEvent Startup(Me, New StartupEventArgs()))
        Guard(Sub() RootVisual.OnLoaded())
        Dim queue = Deployment.Current.Dispatcher.Queue
        While queue.Count > 0
            Guard(queue.Dequeue())
        End While
        Guard(Sub() RaiseEvent [Exit](Me, EventArgs.Empty))
    End Sub

    Private Sub Guard(work As Action)
        Try
            work()
        Catch ex As Exception
            Dim args As New ApplicationUnhandledExceptionEventArgs With {.ExceptionObject = ex}
            RaiseEvent UnhandledException(Me, args)
            If Not args.Handled Then Throw
        End Try
    End Sub

    ' Builds the XAML resource that "/Assembly;component/Name.xaml" names into component.
    Public Shared Sub LoadComponent(component As Object, resourceLocator As Uri)
        Dim parts = resourceLocator.OriginalString.TrimStart("/"c).Split(";component/")
        Using stream = Assembly.Load(parts(0)).GetManifestResourceStream(parts(1))
            Build(component, component, XElement.Load(stream))
        End Using
    End Sub

    Private Shared Sub Build(component As Object, target As Object, element As XElement)
        ' Attributes whose names contain a dot, such as attached properties like Grid.Row, are
        ' skipped here, while Silverlight applies them.
        For Each attribute In element.Attributes().Where(Function(a) Not a.IsNamespaceDeclaration AndAlso Not a.Name.LocalName.Contains("."c))
            Dim hook = target.GetType().GetEvent(attribute.Name.LocalName)
            If attribute.Name.Namespace <> XNamespace.None Then
                ' x:Name names the element for FindName; x:Class builds nothing.
                If attribute.Name.LocalName = "Name" Then CType(component, FrameworkElement).Names(attribute.Value) = target
            ElseIf hook IsNot Nothing Then
                hook.AddEventHandler(target, [Delegate].CreateDelegate(hook.EventHandlerType, component, attribute.Value))
            Else
                CallByName(target, attribute.Name.LocalName, CallType.Let, attribute.Value)
            End If
        Next
        ' Child elements whose names contain a dot, the property-element syntax, are skipped here,
        ' while Silverlight sets the named property from them.
        For Each child In element.Elements().Where(Function(c) Not c.Name.LocalName.Contains("."c))
            Dim ns = child.Name.NamespaceName
            Dim item = Activator.CreateInstance(If(ns.StartsWith("clr-namespace:"),
                Assembly.Load(ns.Split("="c)(1)).GetType(ns.Substring(14).Split(";"c)(0) & "." & child.Name.LocalName),
                Type.GetType("System.Windows.Controls." & child.Name.LocalName)))
            Build(component, item, child)
            If TypeOf target Is Controls.Grid Then
                target.Children.Add(item)
            ElseIf TypeOf target Is Controls.ComboBox Then
                target.Items.Add(item)
            Else
                target.Content = item
            End If
        Next
    End Sub
End Class

Namespace Threading
    Public Class Dispatcher
        Friend ReadOnly Queue As New Queue(Of Action)

        Public Sub BeginInvoke(method As [Delegate], ParamArray args As Object())
            Queue.Enqueue(Sub() method.Method.Invoke(method.Target, BindingFlags.DoNotWrapExceptions, Nothing, args, Nothing))
        End Sub
    End Class
End Namespace

Namespace Browser
    Public Class HtmlPage
        Public Shared ReadOnly Property Window As New HtmlWindow
    End Class

    ' The page's script engine: a script is shown as the browser's error console shows it.
    Public Class HtmlWindow
        ''' <summary>
        ''' Writes the script to standard error and returns Nothing without running it, unlike
        ''' Silverlight, where Eval runs the script in the page and returns its result.
        ''' </summary>
        Public Function Eval(code As String) As Object
            Console.Error.WriteLine(code)
            Return Nothing
        End Function
    End Class
End Namespace

Namespace Controls
    Public Class UserControl
        Inherits FrameworkElement
        Public Property Content As Object
    End Class

    Public Class Grid
        Inherits FrameworkElement
        Public ReadOnly Property Children As New List(Of Object)
    End Class

    Public Class ComboBox
        Inherits FrameworkElement
        Public ReadOnly Property Items As New List(Of Object)
        ''' <summary>
        ''' Setting SelectedIndex raises no SelectionChanged event here, unlike the Silverlight
        ''' ComboBox.
        ''' </summary>
        Public Property SelectedIndex As Integer = -1

        Public ReadOnly Property SelectedItem As Object
            Get
                Return If(SelectedIndex < 0, Nothing, Items(SelectedIndex))
            End Get
        End Property
    End Class

    Public Class ComboBoxItem
        Inherits FrameworkElement
        Public Property Content As Object
    End Class

    Public Class Button
        Inherits FrameworkElement
        Public Property Content As Object
        Public Event Click As RoutedEventHandler

        ''' <summary>
        ''' Public here, while Silverlight's ButtonBase.OnClick is protected.
        ''' </summary>
        Public Sub OnClick()
            RaiseEvent Click(Me, New RoutedEventArgs())
        End Sub
    End Class
End Namespace
