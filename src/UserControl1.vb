''' <summary>
''' Empty user control class that declares no members or behavior of its own.
''' </summary>
Public Class UserControl1

End Class
