Imports System.CodeDom.Compiler
Imports System.Reflection
Public Class keyLicense
    ''' <summary>
    ''' Public compiler error collection.
    ''' </summary>
    Private m_oCompilerErrors As CompilerErrorCollection
    Public Property CompilerErrors() As CompilerErrorCollection
        Get
            Return m_oCompilerErrors
        End Get
        Set(ByVal Value As CompilerErrorCollection)
            m_oCompilerErrors = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the folder of the executing assembly.
    ''' </summary>
    Dim AssemblyPath As String = Mid(System.Reflection.Assembly.GetExecutingAssembly.Location, 1,
    System.Reflection.Assembly.GetExecutingAssembly.Location.LastIndexOf("\") + 1)
    ''' <summary>
    ''' Public class constructor.
    ''' </summary>
    Public Sub New()
        ' Starts as an empty collection, not Nothing.
        m_oCompilerErrors = New CompilerErrorCollection
    End Sub

    Public Sub Compile()

    End Sub
End Class
