' Exposes the booker contact's archive flags to the event delegate view model as read-only
' booleans, along with the label and visibility properties that control how those fields are
' shown. Each flag is read from Booker_ContactLK and becomes False in design mode or when no
' contact is set. Visibility comes from UserCodeCheckVisibility, which is keyed by property name.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels


Partial Public Class EventDelegateViewModel


    ''' <summary>
    ''' Archive flags fall back to False when there is no contact, so an absent booker looks
    ''' unarchived.
    ''' </summary>
    <VSEditor("tblContact", "Archive")>
    Public ReadOnly Property Booker_Archive As Boolean
        Get
            ' Design mode returns before Booker_ContactLK is touched, so the designer never
            ' evaluates the lookup.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(Booker_ContactLK?.Archive, False)
        End Get
    End Property
    Public ReadOnly Property Booker_TeacherArchive_Visible As Boolean
        Get
            ' The visibility code is looked up by the property's name string, so renaming the
            ' property changes the key.
            Select Case UserCodeCheckVisibility(NameOf(Booker_TeacherArchive))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' Always visible under this code; a False teacher flag is still shown.
                    Return True
                ' Any unrecognised visibility code hides the field.
                Case Else : Return False
            End Select
        End Get
    End Property
    <VSEditor("", "BookerArchive")>
    Public ReadOnly Property Booker_BookerArchive As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' As with Archive, a missing contact makes the null-conditional yield Nothing, which
            ' If turns into False.
            Return If(Booker_ContactLK?.BookerArchive, False)
        End Get
    End Property
    Public ReadOnly Property Booker_BookerArchive_Label As String
        Get
            Dim strText As String = ""
            ' UserGetLabelDsc fills strText by reference; when it returns False, the language
            ' string "BookerArchive" is used, with "Booker Archive" as its fallback.
            If UserGetLabelDsc(NameOf(Booker_BookerArchive), strText) Then Return strText Else Return XperiosLanguage.GetLanguageString("BookerArchive", "Booker Archive")
        End Get
    End Property
    Public ReadOnly Property Booker_BookerArchive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Booker_BookerArchive))
                Case CheckVisibilityEnum.Visible : Return True
                Case CheckVisibilityEnum.Hidden : Return False
                Case CheckVisibilityEnum.VisibleIfNotDefaultValue
                    If ViewMode = ViewModeEnum.Search Then Return True
                    ' Always visible under this code; a False booker flag is still shown.
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
End Class
