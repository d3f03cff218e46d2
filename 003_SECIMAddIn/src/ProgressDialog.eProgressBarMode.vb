Partial Public Class ProgressDialog
    ''' <summary>
    ''' The bar modes Ribbon2d passes to SetProgressBarMode; indeterminated is the marquee mode.
    ''' </summary>
    Public Enum eProgressBarMode
        indeterminated = ProgressBarMode.marquee
    End Enum
End Class
