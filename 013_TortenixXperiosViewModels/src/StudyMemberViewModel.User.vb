' Exposes the reference of the study member's linked VAT code lookup as a read-only property, plus
' its display label, which a user override can replace before the language string default applies.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class StudyMemberViewModel



<VSEditor("tblVATCode", "VATCodeRef", MaxLength:=30)>
Public ReadOnly Property VATCode_VATCodeRef As String
    Get
        ' Design mode gets a placeholder, so the designer shows text without loaded data.
        If IsDesignMode Then Return "(VATCodeRef Value)"
        ' Gives Nothing when no VAT code lookup is linked.
        Return VATCode_VATCodeLK?.VATCodeRef
    End Get
End Property
Public ReadOnly Property VATCode_VATCodeRef_Label As String
    Get
        Return GetLabelDsc(NameOf(StudyMemberViewModel.VATCode_VATCodeRef), XperiosLanguage.GetLanguageString("VATCodeRef", "VATCode Ref"))
    End Get
End Property
''' <summary>
''' A user label override wins; otherwise the given default label is used.
''' </summary>
Private Function GetLabelDsc(PropertyName As String, DefaultLabel As String) As String
    Dim OverRide As String = ""
    ' A True result means OverRide holds the label to return.
    If UserGetLabelDsc(PropertyName, OverRide) Then Return OverRide
    Return DefaultLabel
End Function

End Class
