' When the page loads, it switches the UI culture to Japanese and then has its report viewer
' render the document.
Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Ink
Imports System.Windows.Media.Animation
Imports System.Windows.Messaging
Imports System.Windows.Browser

Partial Public Class MainPage
    Inherits UserControl

    Public Sub New()

        InitializeComponent()

    End Sub

    Private Sub MainPage_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        ' This is set before rendering so that any UI-culture resource lookups during rendering
        ' use ja-JP.
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("ja-JP")
        reportViewer.RenderDocument()
    End Sub

End Class
