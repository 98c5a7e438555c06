' Opens a MainWindow class block that declares no members of its own.
Imports System.Windows.Controls

Class MainWindow
End Class
