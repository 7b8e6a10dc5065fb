' Placeholder: stand-in for WinSCP's .NET assembly (being written).
Public Class Placeholder
End Class
