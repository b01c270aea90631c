' Declares the ucClipboardImage class, which adds no members of its own here.
Imports System.Windows
Imports System.Windows.Controls

Public Class ucClipboardImage

End Class
