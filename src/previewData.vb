''' <summary>
''' Holds one point's x and y coordinates and its tooltip text.
''' </summary>
Public Class previewData
    Public x As Integer
    Public y As Integer
    Public toolTip As String
End Class
