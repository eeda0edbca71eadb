Namespace Bridedor
Public Class SendKeys

    ''' <summary>
    ''' The window that has the focus.
    ''' </summary>
    Public Structure WINFOCUS
        Public hWnd As IntPtr
    End Structure

End Class
End Namespace
