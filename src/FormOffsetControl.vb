' Windows form class that declares no members of its own.
Imports System.Windows.Forms

Public Class FormOffsetControl

End Class
