' Stand-in for the report viewer control and the report service behind it.
Public Class ReportViewer

    ' The real viewer renders its interface in the current UI culture and the report's formats
    ' in the current culture; the stand-in names the two.
    Public Sub RenderDocument()
        Console.WriteLine("Report rendered: interface " & Globalization.CultureInfo.CurrentUICulture.Name & ", formats " & Globalization.CultureInfo.CurrentCulture.Name)
    End Sub

End Class
