' Declares an Application class that adds no members or behavior of its own.
Imports System.Windows

Class Application
End Class
