''' <summary>
''' A browser window on the home page, or on the address its caller gives WebBrowser1.Url.
''' </summary>
Public Class frmBrowser

End Class
