''' <summary>A browser that is never shown: Form1 and Formad each keep one.</summary>
Public Class NonDispBrowser
    Inherits System.Windows.Forms.WebBrowser
End Class
