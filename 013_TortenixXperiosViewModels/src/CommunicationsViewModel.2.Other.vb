Imports System.Collections.ObjectModel
Imports System.IO
Imports HtmlAgilityPack
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Kernel.Extensions
Imports Tortenix.Xperios.Models

Partial Public Class CommunicationsViewModel
                m_AddContactCommand = CommandFactory.CreateCommandInstance(New Action(Of Object)(Sub(Parameter) AddContactCommandExecute(CType(Parameter, LKContactViewModel))), New Func(Of Object, Boolean)(AddressOf AddContactCommandCanExecute))
                m_AddContactWorkEmailCommand = CommandFactory.CreateCommandInstance(New Action(Of Object)(Sub(Parameter) AddContactWorkEmailCommandExecute(CType(Parameter, LKContactViewModel))), New Func(Of Object, Boolean)(AddressOf AddContactWorkEmailCommandCanExecute))

End Class
