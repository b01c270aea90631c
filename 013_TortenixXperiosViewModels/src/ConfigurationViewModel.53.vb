' Sets up this configuration view model's child view models when it initialises, and supplies
' label text for five of its properties. InitialiseViewModel runs the base setup, then builds a
' language collection and a customer view model that both receive this instance, and shows the
' search form text. UserGetLabelDsc maps a property name to text from XperiosLanguage, passing
' English wording alongside the name.
Imports Microsoft.VisualBasic.CompilerServices
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp


Partial Public Class ConfigurationViewModel


    Public Overrides Sub InitialiseViewModel()
        ' The base initialisation runs first, so the child view models are built only after it has
        ' finished.
        MyBase.InitialiseViewModel()

        Me.LanguageViewModelCollection = New LanguageViewModelCollection(Me, Me, False) With {.ComplexViewModel = False}

        Me.CustomerViewModel = New CustomerViewModel(True, Me, Me, True) With {.UseMaster = True}

        Me.SearchFormText_Visible = True
    End Sub


    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case NameOf(Me.UseGroups)
                ' Each case passes the property's own name as the first argument, next to fixed
                ' English wording.
                FormattedValue = XperiosLanguage.GetLanguageString(NameOf(Me.UseGroups), "Use User Groups")
                Return True
            Case NameOf(Me.PupilDsc)
                FormattedValue = XperiosLanguage.GetLanguageString(NameOf(Me.PupilDsc), "Describe Pupils as")
                Return True
            Case NameOf(Me.StdEmailTemplateImage1URL)
                FormattedValue = XperiosLanguage.GetLanguageString(NameOf(Me.StdEmailTemplateImage1URL), "Override Standard Email Template Header Photo")
                Return True
            Case NameOf(Me.StdEmailTemplateImage2URL)
                FormattedValue = XperiosLanguage.GetLanguageString(NameOf(Me.StdEmailTemplateImage2URL), "Override Standard Email Template Size Photo")
                Return True
            Case NameOf(Me.InstallmentOption)
                FormattedValue = XperiosLanguage.GetLanguageString(NameOf(Me.InstallmentOption), "Tuition/Hire/Group Member Installment Option")
                Return True
            ' Any other name returns False and leaves FormattedValue as the caller passed it.
            Case Else
                Return False
        End Select
    End Function


End Class
