''' <summary>
''' The preview window: the caller puts the register's HTML into WebBrowser1 and shows it.
''' </summary>
Public Class ShowHTMLRpt
End Class
