Imports Tortenix.Xperios.Core

''' <summary>
''' Views come back as Object, so this contract names no UI type.
''' </summary>
Partial Public Interface IViewLoader

    ''' <summary>
    ''' Filename is optional. Returns a String.
    ''' </summary>
    Function SaveFileDialog(Filter As String, StartDirectory As String, Optional Filename As String = "") As String

    Sub SearchForm(UserControl As Object, SearchFormText As String)

    ''' <summary>
    ''' Opens the mail editor for V5's MailViewModel (049), passed as Object since 043 can't name it.
    ''' </summary>
    Sub SendMail(MailViewModel As Object)
End Interface
