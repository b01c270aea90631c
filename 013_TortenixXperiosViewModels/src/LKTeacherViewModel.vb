' Presents one teacher record to a bound user interface by wrapping a teacher model that the base
' view model stores. Each field has three getters: one for the value, one for the caption and one
' for visibility. Dates and the registration category also get display text. The value getters
' return placeholders when the Bootstrapper design-mode flag is set or no model is held. Caption,
' visibility and text getters first ask user hooks inherited from the base, and use defaults only
' when a hook reports False. EnsureItemLoadedAsync fills the model through a proxy lookup when
' none is held, and assigning the model raises a change notification for it.
Imports Tortenix.Xperios.Core

''' <summary>
''' LKTeacherModel reads and writes MyBase.LKBaseModel, so this class keeps no model field of its
''' own. When the base replaces that model, every value getter here sees the new one on its next
''' read.
''' </summary>
Public Class LKTeacherViewModel
Inherits LKBaseViewModel
Implements ILKTeacherViewModel

''' <summary>
''' This typed view of the base model is the one entry point for the value getters, GetDisplayName,
''' GetAbbrv and EnsureItemLoadedAsync; none of them reaches MyBase.LKBaseModel directly.
''' </summary>
Public Property LKTeacherModel As Models.LKTeacherModel Implements ILKTeacherViewModel.LKTeacherModel
    Get
        Return MyBase.LKBaseModel
    End Get
    Set(value As Models.LKTeacherModel)
        ' Storing into the base keeps this wrapper and the base class on one shared model
        ' reference, rather than two that could drift apart.
        MyBase.LKBaseModel = value
        ' Only the LKTeacherModel name is announced. No change is raised here for derived members
        ' such as FirstName, DateStarted_Formatted or the _Visible flags.
        RaisePropertyChanged("LKTeacherModel")
    End Set
End Property

''' <summary>
''' Overrides the base ID so the key comes from the teacher model. It is read-only here, so changing
''' the key means replacing the model through LKTeacherModel.
''' </summary>
Public Overrides ReadOnly Property ID As Guid
    Get
        ' OrElse short-circuits, so in design mode the model is never touched. Outside design
        ' mode, a missing model also yields the fixed placeholder Guid instead of throwing on
        ' LKTeacherModel.ID.
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            Return LKTeacherModel.ID
        End If
    End Get
End Property

''' <summary>
''' Caption for the teacher key. Every _Label getter in this class follows this shape: the user hook
''' is asked first, and the language lookup with an English default is used only when the hook
''' reports False.
''' </summary>
Public ReadOnly Property [TeacherID_Label] As String
    Get
        Dim strResult As String = ""
        ' strResult starts empty and is passed to the hook. When the hook reports True, whatever
        ' strResult holds afterwards is returned as it stands, even if it is still the empty
        ' string.
        If UserGetLabelDsc("TeacherID", strResult) = False Then
            ' The first argument is the lookup key and the second is the default English text
            ' handed to the language service. Here the default differs from the key only by the
            ' space.
            strResult = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Visibility for the teacher key. The hook's verdict is mapped to a Boolean: Hide gives False and
''' Show gives True. Notspecified gives True without looking at any value, since no emptiness test
''' is made for this non-nullable Guid.
''' </summary>
Public ReadOnly Property [TeacherID_Visible] As Boolean
    Get
        ' UserCodeCheckVisibility is called with the field's key name. Every _Visible getter
        ' passes its own key, so a hook can target single fields by that string.
        Select Case UserCodeCheckVisibility("TeacherID")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            ' Any enum value other than the three handled falls out of the Select and reaches the
            ' final Return False, so an unrecognised verdict hides the field.
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Nullable start date. Design mode or a missing model gives the fixed date parsed from the literal
''' below, so a designer preview shows a sample. With a model, the model's value is passed through,
''' and an empty value becomes Nothing.
''' </summary>
Public ReadOnly Property [DateStarted] As Date? Implements ILKTeacherViewModel.DateStarted
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            ' CDate parses the literal with the current culture's rules. The result has a value,
            ' so DateStarted_Visible shows the field under Notspecified while previewing or before
            ' a model is loaded.
            Return CDate("01-Jan-2000")
        Else
            ' In this branch the earlier test has already ruled out Nothing. The HasValue check
            ' then decides between returning the model's date and falling through.
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.DateStarted.HasValue Then
                    Return LKTeacherModel.DateStarted
                End If
            End If
            ' Reached when the model's start date is empty. Callers get a Date? without a value
            ' rather than a default Date.
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' Display text for the start date. The hook's text wins when the hook reports True. Otherwise the
''' text is the date as a two-digit day, abbreviated month name and two-digit year joined by
''' hyphens, or the empty string when no date is held.
''' </summary>
Public ReadOnly Property [DateStarted_Formatted] As String
    Get
        Dim strResult = ""
        ' The hook runs before any formatting, so a hook that reports True overrides the pattern
        ' even when the date is empty.
        If UserGetFormattedValue("DateStarted", strResult) = False Then
            If [DateStarted].HasValue Then
                ' CurrentUICulture supplies the month abbreviation, so the month name follows the
                ' interface culture. The yy part keeps only the last two digits of the year, so
                ' years a century apart print the same.
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [DateStarted])
            End If
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Caption for the start date: key DateStarted with default text Date Started, resolved hook first.
''' </summary>
Public ReadOnly Property [DateStarted_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("DateStarted", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("DateStarted", "Date Started")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Start date visibility. Under Notspecified the field shows only when DateStarted has a value, so
''' an empty date hides its row unless the hook says Show.
''' </summary>
Public ReadOnly Property [DateStarted_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("DateStarted")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                ' This reads the DateStarted getter, not the model. In design mode, or with no
                ' model loaded, the sample date keeps the field visible.
                If [DateStarted].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Nullable finish date, built like DateStarted: the sample date when previewing or when no model
''' is held, the model's value when it has one, and Nothing when it is empty.
''' </summary>
Public ReadOnly Property [DateFinished] As Date? Implements ILKTeacherViewModel.DateFinished
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return CDate("01-Jan-2000")
        Else
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.DateFinished.HasValue Then
                    Return LKTeacherModel.DateFinished
                End If
            End If
            ' A record whose finish date is empty lands here. DateFinished_Formatted then returns
            ' the empty string, and the field hides under Notspecified.
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' Finish date text. The hook's text is used if the hook reports True; otherwise the dd-MMM-yy
''' pattern in the interface culture, or the empty string for a missing date.
''' </summary>
Public ReadOnly Property [DateFinished_Formatted] As String
    Get
        Dim strResult = ""
        If UserGetFormattedValue("DateFinished", strResult) = False Then
            If [DateFinished].HasValue Then
                ' Passing the nullable directly works because boxing a Date? that has a value
                ' produces the underlying Date, so the custom date specifiers apply to it.
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [DateFinished])
            End If
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Caption for the finish date: key DateFinished, default text Date Finished.
''' </summary>
Public ReadOnly Property [DateFinished_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("DateFinished", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("DateFinished", "Date Finished")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Finish date visibility. Hide and Show are taken as given; Notspecified depends on DateFinished
''' having a value.
''' </summary>
Public ReadOnly Property [DateFinished_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("DateFinished")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                ' The getter's result is used, so only a loaded model with an empty finish date
                ' hides the field here. Previews and missing models return the sample date.
                If [DateFinished].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Pay reference text. It is the bracketed placeholder when previewing or when no model is held;
''' otherwise it is the model's string exactly as stored, with no trimming or substitution.
''' </summary>
Public ReadOnly Property [PayReference] As String Implements ILKTeacherViewModel.PayReference
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            ' The placeholder is non-empty, so PayReference_Visible shows the field under
            ' Notspecified in a designer preview or before a model is loaded.
            Return "(PayReference Value)"
        Else
            Return LKTeacherModel.PayReference
        End If
    End Get
End Property

''' <summary>
''' Caption for the pay reference: key PayReference, default Pay Reference.
''' </summary>
Public ReadOnly Property [PayReference_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("PayReference", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("PayReference", "Pay Reference")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Pay reference visibility. Under Notspecified the field shows only when the text is non-empty.
''' </summary>
Public ReadOnly Property [PayReference_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("PayReference")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                ' VB's = on strings treats Nothing as equal to the empty string, so a reference
                ' that is Nothing or empty hides the field. A single space is not empty and keeps
                ' it visible.
                If [PayReference] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Nullable date of birth, same shape as the other date getters: the sample date while previewing
''' or with no model, otherwise the model's value or Nothing.
''' </summary>
Public ReadOnly Property [DOB] As Date? Implements ILKTeacherViewModel.DOB
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return CDate("01-Jan-2000")
        Else
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.DOB.HasValue Then
                    Return LKTeacherModel.DOB
                End If
            End If
            ' Reached when the model holds no birth date; DOB_Formatted then yields the empty
            ' string.
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' Birth date text. Unless the hook supplies the text, it is formatted like the other dates, as
''' dd-MMM-yy in the interface culture.
''' </summary>
Public ReadOnly Property [DOB_Formatted] As String
    Get
        Dim strResult = ""
        If UserGetFormattedValue("DOB", strResult) = False Then
            If [DOB].HasValue Then
                ' The {0:...} item applies the custom pattern to argument zero; MMM takes the
                ' abbreviated month name from the culture's date settings.
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [DOB])
            End If
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Caption for the birth date. The key and the default text are both DOB, so without a hook or
''' translation the caption reads DOB.
''' </summary>
Public ReadOnly Property [DOB_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("DOB", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("DOB", "DOB")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Birth date visibility. Notspecified shows the field only when DOB has a value.
''' </summary>
Public ReadOnly Property [DOB_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("DOB")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [DOB].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Qualified flag taken straight from the model. Previewing or a missing model yields False.
''' </summary>
Public ReadOnly Property [QualifiedTeacher] As Boolean Implements ILKTeacherViewModel.QualifiedTeacher
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            ' A teacher whose model flag is False reads the same value, so this getter alone
            ' cannot tell a missing model from a false flag.
            Return False
        Else
            Return LKTeacherModel.QualifiedTeacher
        End If
    End Get
End Property

''' <summary>
''' Caption for the qualified flag: key QualifiedTeacher, default Qualified Teacher.
''' </summary>
Public ReadOnly Property [QualifiedTeacher_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("QualifiedTeacher", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("QualifiedTeacher", "Qualified Teacher")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Qualified flag visibility. Notspecified shows the field whether the flag is True or False, since
''' a Boolean has no empty state to test.
''' </summary>
Public ReadOnly Property [QualifiedTeacher_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("QualifiedTeacher")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                ' Unlike the string and date fields there is no value test here, so a False flag
                ' is still displayed.
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' DfEENo text passed through from the model, with a bracketed placeholder while previewing or with
''' no model.
''' </summary>
Public ReadOnly Property [DfEENo] As String Implements ILKTeacherViewModel.DfEENo
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(DfEENo Value)"
        Else
            Return LKTeacherModel.DfEENo
        End If
    End Get
End Property

''' <summary>
''' Caption for DfEENo. The default text inserts a space after Df; the lookup key itself is
''' unchanged.
''' </summary>
Public ReadOnly Property [DfEENo_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("DfEENo", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("DfEENo", "Df EENo")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' DfEENo visibility. Under Notspecified an empty or Nothing value hides the field.
''' </summary>
Public ReadOnly Property [DfEENo_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("DfEENo")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                ' The comparison reads the DfEENo getter, so the bracketed placeholder keeps the
                ' field visible when no model is loaded.
                If [DfEENo] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Travel base text from the model, or its bracketed placeholder when previewing or when no model
''' is held.
''' </summary>
Public ReadOnly Property [TravelBase] As String Implements ILKTeacherViewModel.TravelBase
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(TravelBase Value)"
        Else
            Return LKTeacherModel.TravelBase
        End If
    End Get
End Property

''' <summary>
''' Caption for the travel base: key TravelBase, default Travel Base.
''' </summary>
Public ReadOnly Property [TravelBase_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("TravelBase", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("TravelBase", "Travel Base")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Travel base visibility follows the string rule. Hide and Show decide outright; Notspecified
''' requires non-empty text.
''' </summary>
Public ReadOnly Property [TravelBase_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("TravelBase")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [TravelBase] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Nullable Guid link for the area. Design mode or no model gives the fixed placeholder Guid;
''' otherwise the model's value, or Nothing when it has none.
''' </summary>
Public ReadOnly Property [Area] As Guid? Implements ILKTeacherViewModel.Area
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            ' Guid.Parse of this literal gives a Guid? with HasValue True, so Area_Visible shows
            ' the field under Notspecified while previewing.
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.Area.HasValue Then
                    Return LKTeacherModel.Area
                End If
            End If
            ' Nothing here means no area link, and Area_Visible hides the field under Notspecified
            ' in that case.
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' Caption for the area. The key and the default text are both Area.
''' </summary>
Public ReadOnly Property [Area_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("Area", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("Area", "Area")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Area visibility checks HasValue only. Any Guid that is present is shown, whatever its contents.
''' </summary>
Public ReadOnly Property [Area_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("Area")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [Area].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Nullable Guid link for the faculty, built the same way as Area, with the placeholder Guid for
''' previews and missing models.
''' </summary>
Public ReadOnly Property [Faculty] As Guid? Implements ILKTeacherViewModel.Faculty
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.Faculty.HasValue Then
                    Return LKTeacherModel.Faculty
                End If
            End If
            ' Reached when the model's faculty is empty; the Guid? returned has no value.
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' Caption for the faculty. The key and the default text are both Faculty.
''' </summary>
Public ReadOnly Property [Faculty_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("Faculty", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Faculty visibility. Notspecified shows the field only when a faculty Guid is present.
''' </summary>
Public ReadOnly Property [Faculty_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("Faculty")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [Faculty].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Nullable Guid link for the line manager. Only the Guid is exposed; this class does no name
''' lookup for it.
''' </summary>
Public ReadOnly Property [LineManager] As Guid? Implements ILKTeacherViewModel.LineManager
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.LineManager.HasValue Then
                    Return LKTeacherModel.LineManager
                End If
            End If
            ' An empty line manager in the model becomes Nothing here, which hides the field under
            ' Notspecified.
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' Caption for the line manager: key LineManager, default Line Manager.
''' </summary>
Public ReadOnly Property [LineManager_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("LineManager", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("LineManager", "Line Manager")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Line manager visibility. Notspecified hides the field when no Guid is held.
''' </summary>
Public ReadOnly Property [LineManager_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("LineManager")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [LineManager].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Qualification text from the model, with a bracketed placeholder while previewing or with no
''' model.
''' </summary>
Public ReadOnly Property [TeacherQualification] As String Implements ILKTeacherViewModel.TeacherQualification
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(TeacherQualification Value)"
        Else
            Return LKTeacherModel.TeacherQualification
        End If
    End Get
End Property

''' <summary>
''' Caption for the qualification: key TeacherQualification, default Teacher Qualification.
''' </summary>
Public ReadOnly Property [TeacherQualification_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("TeacherQualification", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("TeacherQualification", "Teacher Qualification")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Qualification visibility. Hide and Show are final; Notspecified requires non-empty text.
''' </summary>
Public ReadOnly Property [TeacherQualification_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("TeacherQualification")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                ' Whitespace-only text is not equal to the empty string, so it keeps the field
                ' visible.
                If [TeacherQualification] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Biography text passed through unchanged from the model, or the bracketed placeholder while
''' previewing or with no model.
''' </summary>
Public ReadOnly Property [BioText] As String Implements ILKTeacherViewModel.BioText
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(BioText Value)"
        Else
            Return LKTeacherModel.BioText
        End If
    End Get
End Property

''' <summary>
''' Caption for the biography: key BioText, default Bio Text.
''' </summary>
Public ReadOnly Property [BioText_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("BioText", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("BioText", "Bio Text")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Biography visibility. Notspecified hides the field when the text is Nothing or empty.
''' </summary>
Public ReadOnly Property [BioText_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("BioText")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [BioText] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Moderator flag from the model; False while previewing or without a model.
''' </summary>
Public ReadOnly Property [VisionModerator] As Boolean Implements ILKTeacherViewModel.VisionModerator
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return False
        Else
            Return LKTeacherModel.VisionModerator
        End If
    End Get
End Property

Public ReadOnly Property [VisionModerator_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("VisionModerator", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("VisionModerator", "Vision Moderator")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Moderator visibility. Notspecified shows the flag regardless of its value.
''' </summary>
Public ReadOnly Property [VisionModerator_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("VisionModerator")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Administrator flag, handled the same way as the moderator flag: the model's value, or False
''' while previewing or without a model.
''' </summary>
Public ReadOnly Property [VisionAdministrator] As Boolean Implements ILKTeacherViewModel.VisionAdministrator
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return False
        Else
            Return LKTeacherModel.VisionAdministrator
        End If
    End Get
End Property

Public ReadOnly Property [VisionAdministrator_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("VisionAdministrator", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("VisionAdministrator", "Vision Administrator")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Administrator visibility. Notspecified shows the flag regardless of its value.
''' </summary>
Public ReadOnly Property [VisionAdministrator_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("VisionAdministrator")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Nullable date of the DBS check. Previews and missing models get the sample date, so the field
''' shows under Notspecified in both cases.
''' </summary>
Public ReadOnly Property [DBSCheck] As Date? Implements ILKTeacherViewModel.DBSCheck
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return CDate("01-Jan-2000")
        Else
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.DBSCheck.HasValue Then
                    Return LKTeacherModel.DBSCheck
                End If
            End If
            ' Reached when the model's check date is empty; DBSCheck_Formatted then gives the
            ' empty string.
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' Check date text. The hook's text is used when it reports True; otherwise the dd-MMM-yy pattern
''' in the interface culture, or the empty string without a date.
''' </summary>
Public ReadOnly Property [DBSCheck_Formatted] As String
    Get
        Dim strResult = ""
        If UserGetFormattedValue("DBSCheck", strResult) = False Then
            If [DBSCheck].HasValue Then
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [DBSCheck])
            End If
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Caption for the check date. The key and the default text are both DBSCheck, with no space
''' inserted.
''' </summary>
Public ReadOnly Property [DBSCheck_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("DBSCheck", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("DBSCheck", "DBSCheck")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Check date visibility. Under Notspecified the field shows only when a date is held.
''' </summary>
Public ReadOnly Property [DBSCheck_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("DBSCheck")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [DBSCheck].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Nullable submission date for the DBS check, returned the same way as DBSCheck, with the sample
''' date for previews and missing models.
''' </summary>
Public ReadOnly Property [DBSCheckSubmit] As Date? Implements ILKTeacherViewModel.DBSCheckSubmit
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return CDate("01-Jan-2000")
        Else
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.DBSCheckSubmit.HasValue Then
                    Return LKTeacherModel.DBSCheckSubmit
                End If
            End If
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' Submission date text. The hook comes first, then the date pattern, then the empty string when no
''' date is held.
''' </summary>
Public ReadOnly Property [DBSCheckSubmit_Formatted] As String
    Get
        Dim strResult = ""
        If UserGetFormattedValue("DBSCheckSubmit", strResult) = False Then
            If [DBSCheckSubmit].HasValue Then
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [DBSCheckSubmit])
            End If
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Caption for the submission date. The default text inserts a space only before Submit.
''' </summary>
Public ReadOnly Property [DBSCheckSubmit_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("DBSCheckSubmit", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("DBSCheckSubmit", "DBSCheck Submit")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Submission date visibility. Notspecified shows the field only when DBSCheckSubmit has a value.
''' </summary>
Public ReadOnly Property [DBSCheckSubmit_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("DBSCheckSubmit")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [DBSCheckSubmit].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' DBS reference text from the model, or the bracketed placeholder while previewing or with no
''' model.
''' </summary>
Public ReadOnly Property [DBSCheckRef] As String Implements ILKTeacherViewModel.DBSCheckRef
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(DBSCheckRef Value)"
        Else
            Return LKTeacherModel.DBSCheckRef
        End If
    End Get
End Property

''' <summary>
''' Caption for the DBS reference: key DBSCheckRef, default DBSCheck Ref.
''' </summary>
Public ReadOnly Property [DBSCheckRef_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("DBSCheckRef", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("DBSCheckRef", "DBSCheck Ref")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' DBS reference visibility. Notspecified hides the field when the reference is Nothing or empty.
''' </summary>
Public ReadOnly Property [DBSCheckRef_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("DBSCheckRef")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [DBSCheckRef] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Nullable date the DBS form was sent to the contact. It follows the date pattern: the sample date
''' when previewing or without a model, otherwise the model's value or Nothing.
''' </summary>
Public ReadOnly Property [DBSFormSentToContactDate] As Date? Implements ILKTeacherViewModel.DBSFormSentToContactDate
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return CDate("01-Jan-2000")
        Else
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.DBSFormSentToContactDate.HasValue Then
                    Return LKTeacherModel.DBSFormSentToContactDate
                End If
            End If
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' Sent date text. The hook is asked first, under the key DBSFormSentToContactDate; otherwise the
''' date pattern, or the empty string when there is no date.
''' </summary>
Public ReadOnly Property [DBSFormSentToContactDate_Formatted] As String
    Get
        Dim strResult = ""
        If UserGetFormattedValue("DBSFormSentToContactDate", strResult) = False Then
            If [DBSFormSentToContactDate].HasValue Then
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [DBSFormSentToContactDate])
            End If
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Caption for the sent date. The default text splits the key into words except within DBSForm.
''' </summary>
Public ReadOnly Property [DBSFormSentToContactDate_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("DBSFormSentToContactDate", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("DBSFormSentToContactDate", "DBSForm Sent To Contact Date")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Sent date visibility. Notspecified hides the field while no date is held.
''' </summary>
Public ReadOnly Property [DBSFormSentToContactDate_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("DBSFormSentToContactDate")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [DBSFormSentToContactDate].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Nullable date the DBS form came back from the contact. It is built like the sent date, with the
''' sample date for previews and missing models.
''' </summary>
Public ReadOnly Property [DBSFormReturnedFromContactDate] As Date? Implements ILKTeacherViewModel.DBSFormReturnedFromContactDate
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return CDate("01-Jan-2000")
        Else
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.DBSFormReturnedFromContactDate.HasValue Then
                    Return LKTeacherModel.DBSFormReturnedFromContactDate
                End If
            End If
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' Returned date text. The hook comes first, then the dd-MMM-yy pattern in the interface culture,
''' then the empty string when no date is held.
''' </summary>
Public ReadOnly Property [DBSFormReturnedFromContactDate_Formatted] As String
    Get
        Dim strResult = ""
        If UserGetFormattedValue("DBSFormReturnedFromContactDate", strResult) = False Then
            If [DBSFormReturnedFromContactDate].HasValue Then
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [DBSFormReturnedFromContactDate])
            End If
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Caption for the returned date: key DBSFormReturnedFromContactDate with its word-split default
''' text.
''' </summary>
Public ReadOnly Property [DBSFormReturnedFromContactDate_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("DBSFormReturnedFromContactDate", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("DBSFormReturnedFromContactDate", "DBSForm Returned From Contact Date")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Returned date visibility. Notspecified shows the field only when DBSFormReturnedFromContactDate
''' has a value.
''' </summary>
Public ReadOnly Property [DBSFormReturnedFromContactDate_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("DBSFormReturnedFromContactDate")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [DBSFormReturnedFromContactDate].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' DBS notes text from the model, or the bracketed placeholder while previewing or with no model.
''' </summary>
Public ReadOnly Property [DBSCheckNotes] As String Implements ILKTeacherViewModel.DBSCheckNotes
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(DBSCheckNotes Value)"
        Else
            Return LKTeacherModel.DBSCheckNotes
        End If
    End Get
End Property

''' <summary>
''' Caption for the DBS notes: key DBSCheckNotes, default DBSCheck Notes.
''' </summary>
Public ReadOnly Property [DBSCheckNotes_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("DBSCheckNotes", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("DBSCheckNotes", "DBSCheck Notes")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' DBS notes visibility. Notspecified hides the field when the notes are Nothing or empty.
''' </summary>
Public ReadOnly Property [DBSCheckNotes_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("DBSCheckNotes")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [DBSCheckNotes] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Nullable registration expiry date. It gives the sample date while previewing or without a model,
''' otherwise the model's value or Nothing.
''' </summary>
Public ReadOnly Property [EWCRegistrationExpires] As Date? Implements ILKTeacherViewModel.EWCRegistrationExpires
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return CDate("01-Jan-2000")
        Else
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.EWCRegistrationExpires.HasValue Then
                    Return LKTeacherModel.EWCRegistrationExpires
                End If
            End If
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' Expiry date text. The hook's text wins when it reports True; otherwise the date pattern, or the
''' empty string when no date is held.
''' </summary>
Public ReadOnly Property [EWCRegistrationExpires_Formatted] As String
    Get
        Dim strResult = ""
        If UserGetFormattedValue("EWCRegistrationExpires", strResult) = False Then
            If [EWCRegistrationExpires].HasValue Then
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [EWCRegistrationExpires])
            End If
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Caption for the expiry date: key EWCRegistrationExpires, default EWCRegistration Expires.
''' </summary>
Public ReadOnly Property [EWCRegistrationExpires_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("EWCRegistrationExpires", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("EWCRegistrationExpires", "EWCRegistration Expires")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Expiry date visibility. Notspecified shows the field only when a date is present.
''' </summary>
Public ReadOnly Property [EWCRegistrationExpires_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EWCRegistrationExpires")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [EWCRegistrationExpires].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Registration category held as a plain Integer bit set. Previews and missing models give 0, which
''' the formatter renders as None and the visibility rule treats as empty.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory] As Integer Implements ILKTeacherViewModel.EWCRegistrationCategory
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            ' Zero here is indistinguishable from a loaded model whose category is 0.
            Return 0
        Else
            Return LKTeacherModel.EWCRegistrationCategory
        End If
    End Get
End Property

''' <summary>
''' Turns the category bits into text joined with " And ". If the hook declines, each tested bit
''' adds its label in the order the tests appear, which is not numeric order. Example: 9 is 1 + 8,
''' so SchoolTeacher comes first and FE Teacher last, giving "SchoolTeacher And FE Teacher". 130 is
''' 128 + 2 and gives "Youth Worker And IndependantSchoolTeacher".
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_Formatted] As String
    Get
        Dim strResult = ""
        If UserGetFormattedValue("EWCRegistrationCategory", strResult) = False Then
            ' Zero is tested as a whole value rather than as a bit, so None never appears
            ' alongside another label.
            If [EWCRegistrationCategory] = 0 Then
                If Not strResult = "" Then
                    ' The separator goes in only when text is already present. One set bit gives a
                    ' bare label; three set bits give three labels with two separators.
                    strResult += " And "
                End If
                strResult += "None"
            End If
            ' Each test masks one bit with And and compares the result with that bit, so other
            ' bits do not affect it. A value of -1 has all the tested bits set and lists every
            ' label.
            If ([EWCRegistrationCategory] And 1) = 1 Then
                If Not strResult = "" Then
                    strResult += " And "
                End If
                strResult += "SchoolTeacher"
            End If
            ' 1024 is tested right after 1, so 1025 reads "SchoolTeacher And Independent Special
            ' Post-16 Institution Learning Support Worker".
            If ([EWCRegistrationCategory] And 1024) = 1024 Then
                If Not strResult = "" Then
                    strResult += " And "
                End If
                strResult += "Independent Special Post-16 Institution Learning Support Worker"
            End If
            ' 128 is checked before 16 and 2. For 144 (128 + 16) the text is "Youth Worker And
            ' Principals and senior leaders in further education".
            If ([EWCRegistrationCategory] And 128) = 128 Then
                If Not strResult = "" Then
                    strResult += " And "
                End If
                strResult += "Youth Worker"
            End If
            ' 16 adds the longest plain-words label. With 48 (16 + 32) it comes before "Adult
            ' learning practitioners", because 32 is tested later.
            If ([EWCRegistrationCategory] And 16) = 16 Then
                If Not strResult = "" Then
                    strResult += " And "
                End If
                strResult += "Principals and senior leaders in further education"
            End If
            ' Bit 2 comes after 16 in this sequence, so 18 gives "Principals and senior leaders in
            ' further education And IndependantSchoolTeacher".
            If ([EWCRegistrationCategory] And 2) = 2 Then
                If Not strResult = "" Then
                    strResult += " And "
                End If
                strResult += "IndependantSchoolTeacher"
            End If
            ' 2048 follows 2. For 2050 (2048 + 2) the result is "IndependantSchoolTeacher And FE
            ' Learning Support Worker".
            If ([EWCRegistrationCategory] And 2048) = 2048 Then
                If Not strResult = "" Then
                    strResult += " And "
                End If
                strResult += "FE Learning Support Worker"
            End If
            ' 256 is checked after 2048. For 2304 (2048 + 256) the output is "FE Learning Support
            ' Worker And School Learning Support Worker".
            If ([EWCRegistrationCategory] And 256) = 256 Then
                If Not strResult = "" Then
                    strResult += " And "
                End If
                strResult += "School Learning Support Worker"
            End If
            ' 32 comes after 256 and before 4. For 36 (32 + 4) the text starts with "Adult
            ' learning practitioners".
            If ([EWCRegistrationCategory] And 32) = 32 Then
                If Not strResult = "" Then
                    strResult += " And "
                End If
                strResult += "Adult learning practitioners"
            End If
            ' 4 is tested after 32. For 5 (4 + 1) the result is "SchoolTeacher And Independent
            ' Special Post-16 Institution Teacher".
            If ([EWCRegistrationCategory] And 4) = 4 Then
                If Not strResult = "" Then
                    strResult += " And "
                End If
                strResult += "Independent Special Post-16 Institution Teacher"
            End If
            ' 4096 is the highest bit tested. For 4097 (4096 + 1) the result is "SchoolTeacher And
            ' Youth Support Worker".
            If ([EWCRegistrationCategory] And 4096) = 4096 Then
                If Not strResult = "" Then
                    strResult += " And "
                End If
                strResult += "Youth Support Worker"
            End If
            ' 512 is checked near the end, after 4096. For 640 (512 + 128) "Youth Worker" still
            ' comes first, because 128 is tested earlier.
            If ([EWCRegistrationCategory] And 512) = 512 Then
                If Not strResult = "" Then
                    strResult += " And "
                End If
                strResult += "Independent School Learning Support Worker"
            End If
            ' 64 is the second-to-last test. For 72 (64 + 8) the text is "Work Based Learning
            ' Practitioner And FE Teacher".
            If ([EWCRegistrationCategory] And 64) = 64 Then
                If Not strResult = "" Then
                    strResult += " And "
                End If
                strResult += "Work Based Learning Practitioner"
            End If
            ' 8 is the last test, so when the formatter runs and bit 8 is set, FE Teacher ends the
            ' text.
            If ([EWCRegistrationCategory] And 8) = 8 Then
                If Not strResult = "" Then
                    strResult += " And "
                End If
                strResult += "FE Teacher"
            End If
        End If
        ' A value of 0 yields "None", and bits outside the thirteen tested above add no text.
        Return strResult
    End Get
End Property

''' <summary>
''' Caption for the category: key EWCRegistrationCategory, default EWCRegistration Category.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("EWCRegistrationCategory", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("EWCRegistrationCategory", "EWCRegistration Category")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Category visibility. Notspecified hides the field when the value is 0, which includes previews
''' and missing models.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EWCRegistrationCategory")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                ' Only exact zero hides. A non-zero value made only of bits the formatter does not
                ' name, such as 8192, keeps the field shown with empty text.
                If [EWCRegistrationCategory] = 0 Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Visibility of the None option, keyed EWCRegistrationCategory_None. It ignores the stored bits,
''' so Notspecified shows the option whether or not it is selected.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_None_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EWCRegistrationCategory_None")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Visibility of the SchoolTeacher option. Like the other per-option flags below, it depends only
''' on the hook's verdict, and Notspecified means shown.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_SchoolTeacher_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EWCRegistrationCategory_SchoolTeacher")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' The key spells the option without hyphens or spaces, so a hook must match
''' IndependentSpecialPost16InstitutionLearningSupportWorker exactly, not the formatter's display
''' text.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EWCRegistrationCategory_IndependentSpecialPost16InstitutionLearningSupportWorker")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Visibility of the youth worker option; Notspecified shows it irrespective of the category value.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_YouthWorker_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EWCRegistrationCategory_YouthWorker")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' The key here uses the short form PrincipalsAndSeniorLeadersInFE, so a hook must match that exact
''' string rather than the formatter's longer text.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EWCRegistrationCategory_PrincipalsAndSeniorLeadersInFE")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' The key keeps the spelling IndependantSchoolTeacher, the same spelling the formatter prints for
''' bit 2, and a hook must use that spelling to match.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_IndependantSchoolTeacher_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EWCRegistrationCategory_IndependantSchoolTeacher")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Visibility of the further education support worker option, keyed with FE in upper case.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_FELearningSupportWorker_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EWCRegistrationCategory_FELearningSupportWorker")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Visibility of the school support worker option; only Hide or an unrecognised verdict hides it.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_SchoolLearningSupportWorker_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EWCRegistrationCategory_SchoolLearningSupportWorker")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Visibility of the adult learning option. The key uses Practitioners in the plural, as the
''' formatter's text does.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_AdultLearningPractitioners_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EWCRegistrationCategory_AdultLearningPractitioners")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Visibility of the post-16 teacher option, keyed with the digits 16 run into the name.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EWCRegistrationCategory_IndependentSpecialPost16InstitutionTeacher")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Visibility of the youth support worker option; Notspecified shows it.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_YouthSupportWorker_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EWCRegistrationCategory_YouthSupportWorker")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Visibility of the independent school support worker option, keyed without spaces.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_IndependentSchoolLearningSupportWorker_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EWCRegistrationCategory_IndependentSchoolLearningSupportWorker")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Visibility of the work-based learning option; Notspecified shows it regardless of whether its
''' bit is set.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_WorkBasedLearningPractitioner_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EWCRegistrationCategory_WorkBasedLearningPractitioner")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Visibility of the FE teacher option, the last of the per-option flags; Notspecified shows it.
''' </summary>
Public ReadOnly Property [EWCRegistrationCategory_FETeacher_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EWCRegistrationCategory_FETeacher")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Nullable safeguarding training date. It gives the sample date when previewing or without a
''' model, otherwise the model's value or Nothing.
''' </summary>
Public ReadOnly Property [SafeguardingTraining] As Date? Implements ILKTeacherViewModel.SafeguardingTraining
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return CDate("01-Jan-2000")
        Else
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.SafeguardingTraining.HasValue Then
                    Return LKTeacherModel.SafeguardingTraining
                End If
            End If
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' Training date text. The hook is asked first, then the dd-MMM-yy pattern, then the empty string
''' when no date is held.
''' </summary>
Public ReadOnly Property [SafeguardingTraining_Formatted] As String
    Get
        Dim strResult = ""
        If UserGetFormattedValue("SafeguardingTraining", strResult) = False Then
            If [SafeguardingTraining].HasValue Then
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [SafeguardingTraining])
            End If
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Caption for the training date: key SafeguardingTraining, default Safeguarding Training.
''' </summary>
Public ReadOnly Property [SafeguardingTraining_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("SafeguardingTraining", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("SafeguardingTraining", "Safeguarding Training")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Training date visibility. Notspecified shows the field only when a date is held.
''' </summary>
Public ReadOnly Property [SafeguardingTraining_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("SafeguardingTraining")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [SafeguardingTraining].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Nullable last observation date, with the sample date for previews and missing models and Nothing
''' for an empty model value.
''' </summary>
Public ReadOnly Property [LastObservation] As Date? Implements ILKTeacherViewModel.LastObservation
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return CDate("01-Jan-2000")
        Else
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.LastObservation.HasValue Then
                    Return LKTeacherModel.LastObservation
                End If
            End If
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' Observation date text. A hook that reports True supplies it; otherwise the date pattern in the
''' interface culture, or the empty string.
''' </summary>
Public ReadOnly Property [LastObservation_Formatted] As String
    Get
        Dim strResult = ""
        If UserGetFormattedValue("LastObservation", strResult) = False Then
            If [LastObservation].HasValue Then
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [LastObservation])
            End If
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Caption for the observation date: key LastObservation, default Last Observation.
''' </summary>
Public ReadOnly Property [LastObservation_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("LastObservation", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("LastObservation", "Last Observation")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Observation date visibility. Notspecified hides the field when LastObservation has no value.
''' </summary>
Public ReadOnly Property [LastObservation_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("LastObservation")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [LastObservation].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' National insurance number text from the model, or the bracketed placeholder while previewing or
''' with no model.
''' </summary>
Public ReadOnly Property [NINumber] As String Implements ILKTeacherViewModel.NINumber
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(NINumber Value)"
        Else
            Return LKTeacherModel.NINumber
        End If
    End Get
End Property

''' <summary>
''' Caption for the number. The key and the default text are both NINumber, with no space inserted.
''' </summary>
Public ReadOnly Property [NINumber_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("NINumber", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("NINumber", "NINumber")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Number visibility. Notspecified hides the field when the text is Nothing or empty.
''' </summary>
Public ReadOnly Property [NINumber_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("NINumber")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [NINumber] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Nullable Guid link for the job role, with the placeholder Guid for previews and missing models
''' and Nothing when the model holds none.
''' </summary>
Public ReadOnly Property [JobRole] As Guid? Implements ILKTeacherViewModel.JobRole
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.JobRole.HasValue Then
                    Return LKTeacherModel.JobRole
                End If
            End If
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' Caption for the job role: key JobRole, default Job Role.
''' </summary>
Public ReadOnly Property [JobRole_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("JobRole", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("JobRole", "Job Role")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Job role visibility. Notspecified shows the field only when a Guid is present.
''' </summary>
Public ReadOnly Property [JobRole_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("JobRole")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [JobRole].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Second nullable observation date, separate from LastObservation, handled by the same date rules.
''' </summary>
Public ReadOnly Property [LastObservation1] As Date? Implements ILKTeacherViewModel.LastObservation1
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return CDate("01-Jan-2000")
        Else
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.LastObservation1.HasValue Then
                    Return LKTeacherModel.LastObservation1
                End If
            End If
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' Text for the second observation date. The hook is asked under the key LastObservation1, then the
''' date pattern is used, else the empty string.
''' </summary>
Public ReadOnly Property [LastObservation1_Formatted] As String
    Get
        Dim strResult = ""
        If UserGetFormattedValue("LastObservation1", strResult) = False Then
            If [LastObservation1].HasValue Then
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [LastObservation1])
            End If
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Caption for the second observation date. The default text puts a space before the trailing 1.
''' </summary>
Public ReadOnly Property [LastObservation1_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("LastObservation1", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("LastObservation1", "Last Observation 1")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Visibility of the second observation date. Notspecified shows the field only when
''' LastObservation1 has a value.
''' </summary>
Public ReadOnly Property [LastObservation1_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("LastObservation1")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [LastObservation1].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Safeguarding notes text from the model, or the bracketed placeholder while previewing or with no
''' model.
''' </summary>
Public ReadOnly Property [SafeguardingNotes] As String Implements ILKTeacherViewModel.SafeguardingNotes
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(SafeguardingNotes Value)"
        Else
            Return LKTeacherModel.SafeguardingNotes
        End If
    End Get
End Property

''' <summary>
''' Caption for the safeguarding notes: key SafeguardingNotes, default Safeguarding Notes.
''' </summary>
Public ReadOnly Property [SafeguardingNotes_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("SafeguardingNotes", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("SafeguardingNotes", "Safeguarding Notes")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Safeguarding notes visibility. Notspecified hides the field when the notes are Nothing or empty.
''' </summary>
Public ReadOnly Property [SafeguardingNotes_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("SafeguardingNotes")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [SafeguardingNotes] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Observation notes text from the model, or the bracketed placeholder while previewing or with no
''' model.
''' </summary>
Public ReadOnly Property [ObservationNotes] As String Implements ILKTeacherViewModel.ObservationNotes
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(ObservationNotes Value)"
        Else
            Return LKTeacherModel.ObservationNotes
        End If
    End Get
End Property

''' <summary>
''' Caption for the observation notes: key ObservationNotes, default Observation Notes.
''' </summary>
Public ReadOnly Property [ObservationNotes_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("ObservationNotes", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("ObservationNotes", "Observation Notes")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Observation notes visibility. Notspecified hides the field for Nothing or empty text.
''' </summary>
Public ReadOnly Property [ObservationNotes_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("ObservationNotes")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [ObservationNotes] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Nullable PLI expiry date. It gives the sample date when previewing or without a model, otherwise
''' the model's value or Nothing.
''' </summary>
Public ReadOnly Property [PLIExpires] As Date? Implements ILKTeacherViewModel.PLIExpires
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return CDate("01-Jan-2000")
        Else
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.PLIExpires.HasValue Then
                    Return LKTeacherModel.PLIExpires
                End If
            End If
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' PLI expiry text. The hook comes first, then the date pattern, then the empty string when no date
''' is held.
''' </summary>
Public ReadOnly Property [PLIExpires_Formatted] As String
    Get
        Dim strResult = ""
        If UserGetFormattedValue("PLIExpires", strResult) = False Then
            If [PLIExpires].HasValue Then
                strResult = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", [PLIExpires])
            End If
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Caption for the PLI expiry. The key and the default text are both PLIExpires, with no space.
''' </summary>
Public ReadOnly Property [PLIExpires_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("PLIExpires", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("PLIExpires", "PLIExpires")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' PLI expiry visibility. Notspecified hides the field when no date is held.
''' </summary>
Public ReadOnly Property [PLIExpires_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("PLIExpires")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [PLIExpires].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' PLI notes text from the model, or the bracketed placeholder while previewing or with no model.
''' </summary>
Public ReadOnly Property [PLINotes] As String Implements ILKTeacherViewModel.PLINotes
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(PLINotes Value)"
        Else
            Return LKTeacherModel.PLINotes
        End If
    End Get
End Property

''' <summary>
''' Caption for the PLI notes. The key and the default text are both PLINotes.
''' </summary>
Public ReadOnly Property [PLINotes_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("PLINotes", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("PLINotes", "PLINotes")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' PLI notes visibility. Notspecified hides the field when the notes are Nothing or empty.
''' </summary>
Public ReadOnly Property [PLINotes_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("PLINotes")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [PLINotes] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Emergency contact name text from the model, or the bracketed placeholder while previewing or
''' with no model.
''' </summary>
Public ReadOnly Property [EmergencyContactName] As String Implements ILKTeacherViewModel.EmergencyContactName
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(EmergencyContactName Value)"
        Else
            Return LKTeacherModel.EmergencyContactName
        End If
    End Get
End Property

''' <summary>
''' Caption for the emergency contact name: key EmergencyContactName, default Emergency Contact
''' Name.
''' </summary>
Public ReadOnly Property [EmergencyContactName_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("EmergencyContactName", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("EmergencyContactName", "Emergency Contact Name")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Emergency contact name visibility. Notspecified needs a non-empty name to show the field.
''' </summary>
Public ReadOnly Property [EmergencyContactName_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EmergencyContactName")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [EmergencyContactName] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Emergency contact phone text, returned as stored, with the bracketed placeholder while
''' previewing or with no model.
''' </summary>
Public ReadOnly Property [EmergencyContactTelNo] As String Implements ILKTeacherViewModel.EmergencyContactTelNo
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(EmergencyContactTelNo Value)"
        Else
            Return LKTeacherModel.EmergencyContactTelNo
        End If
    End Get
End Property

''' <summary>
''' Caption for the emergency phone: key EmergencyContactTelNo, default Emergency Contact Tel No.
''' </summary>
Public ReadOnly Property [EmergencyContactTelNo_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("EmergencyContactTelNo", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("EmergencyContactTelNo", "Emergency Contact Tel No")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Emergency phone visibility. Notspecified hides the field when the number is Nothing or empty.
''' </summary>
Public ReadOnly Property [EmergencyContactTelNo_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EmergencyContactTelNo")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [EmergencyContactTelNo] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Emergency contact email text from the model, or the bracketed placeholder while previewing or
''' with no model.
''' </summary>
Public ReadOnly Property [EmergencyContactEmail] As String Implements ILKTeacherViewModel.EmergencyContactEmail
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(EmergencyContactEmail Value)"
        Else
            Return LKTeacherModel.EmergencyContactEmail
        End If
    End Get
End Property

''' <summary>
''' Caption for the emergency email: key EmergencyContactEmail, default Emergency Contact Email.
''' </summary>
Public ReadOnly Property [EmergencyContactEmail_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("EmergencyContactEmail", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("EmergencyContactEmail", "Emergency Contact Email")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Emergency email visibility. Notspecified needs non-empty text to show the field.
''' </summary>
Public ReadOnly Property [EmergencyContactEmail_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("EmergencyContactEmail")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [EmergencyContactEmail] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Overrides the base Archive flag with the model's value. While previewing or with no model it
''' reads False, so a record does not read as archived until a model is loaded.
''' </summary>
Public Overrides ReadOnly Property [Archive] As Boolean
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return False
        Else
            Return LKTeacherModel.Archive
        End If
    End Get
End Property

Public ReadOnly Property [Archive_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("Archive", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("Archive", "Archive")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Archive visibility. Notspecified shows the flag whether it is True or False.
''' </summary>
Public ReadOnly Property [Archive_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("Archive")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Title text from the model, or the bracketed placeholder while previewing or with no model.
''' </summary>
Public ReadOnly Property [Title] As String Implements ILKTeacherViewModel.Title
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(Title Value)"
        Else
            Return LKTeacherModel.Title
        End If
    End Get
End Property

''' <summary>
''' Caption for the title. The key and the default text are both Title.
''' </summary>
Public ReadOnly Property [Title_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("Title", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("Title", "Title")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Title visibility. Notspecified hides the field when the title is Nothing or empty.
''' </summary>
Public ReadOnly Property [Title_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("Title")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [Title] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' First name from the model, or a placeholder while previewing or with no model. GetDisplayName
''' and GetAbbrv read the model directly, not this getter, so they never see the placeholder.
''' </summary>
Public ReadOnly Property [FirstName] As String Implements ILKTeacherViewModel.FirstName
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(FirstName Value)"
        Else
            Return LKTeacherModel.FirstName
        End If
    End Get
End Property

''' <summary>
''' Caption for the first name: key FirstName, default First Name.
''' </summary>
Public ReadOnly Property [FirstName_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("FirstName", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("FirstName", "First Name")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' First name visibility. Notspecified hides the field when the name is Nothing or empty.
''' </summary>
Public ReadOnly Property [FirstName_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("FirstName")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [FirstName] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Last name from the model, or the bracketed placeholder while previewing or with no model.
''' </summary>
Public ReadOnly Property [LastName] As String Implements ILKTeacherViewModel.LastName
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(LastName Value)"
        Else
            Return LKTeacherModel.LastName
        End If
    End Get
End Property

''' <summary>
''' Caption for the last name: key LastName, default Last Name.
''' </summary>
Public ReadOnly Property [LastName_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("LastName", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("LastName", "Last Name")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Last name visibility. Notspecified hides the field for a Nothing or empty name.
''' </summary>
Public ReadOnly Property [LastName_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("LastName")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [LastName] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Email text from the model, or the bracketed placeholder while previewing or with no model.
''' </summary>
Public ReadOnly Property [Email] As String Implements ILKTeacherViewModel.Email
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(Email Value)"
        Else
            Return LKTeacherModel.Email
        End If
    End Get
End Property

''' <summary>
''' Caption for the email. The key and the default text are both Email.
''' </summary>
Public ReadOnly Property [Email_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("Email", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("Email", "Email")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Email visibility. Notspecified hides the field when the address is Nothing or empty.
''' </summary>
Public ReadOnly Property [Email_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("Email")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [Email] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Work email text from the model, kept apart from Email, with its own placeholder.
''' </summary>
Public ReadOnly Property [WorkEmail] As String Implements ILKTeacherViewModel.WorkEmail
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(WorkEmail Value)"
        Else
            Return LKTeacherModel.WorkEmail
        End If
    End Get
End Property

''' <summary>
''' Caption for the work email: key WorkEmail, default Work Email.
''' </summary>
Public ReadOnly Property [WorkEmail_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("WorkEmail", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("WorkEmail", "Work Email")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Work email visibility. Notspecified needs non-empty text to show the field.
''' </summary>
Public ReadOnly Property [WorkEmail_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("WorkEmail")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [WorkEmail] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Mobile number text from the model, or the bracketed placeholder while previewing or with no
''' model.
''' </summary>
Public ReadOnly Property [Mobile1] As String Implements ILKTeacherViewModel.Mobile1
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(Mobile1 Value)"
        Else
            Return LKTeacherModel.Mobile1
        End If
    End Get
End Property

''' <summary>
''' Caption for the mobile number. The default text puts a space before the trailing 1.
''' </summary>
Public ReadOnly Property [Mobile1_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("Mobile1", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("Mobile1", "Mobile 1")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Mobile visibility. Notspecified hides the field when the number is Nothing or empty.
''' </summary>
Public ReadOnly Property [Mobile1_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("Mobile1")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [Mobile1] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' First address line from the model, or the bracketed placeholder while previewing or with no
''' model.
''' </summary>
Public ReadOnly Property [AddressLine1] As String Implements ILKTeacherViewModel.AddressLine1
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(AddressLine1 Value)"
        Else
            Return LKTeacherModel.AddressLine1
        End If
    End Get
End Property

Public ReadOnly Property [AddressLine1_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("AddressLine1", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("AddressLine1", "Address Line 1")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' First address line visibility. Notspecified requires non-empty text.
''' </summary>
Public ReadOnly Property [AddressLine1_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("AddressLine1")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [AddressLine1] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Second address line from the model, or the bracketed placeholder while previewing or with no
''' model.
''' </summary>
Public ReadOnly Property [AddressLine2] As String Implements ILKTeacherViewModel.AddressLine2
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(AddressLine2 Value)"
        Else
            Return LKTeacherModel.AddressLine2
        End If
    End Get
End Property

Public ReadOnly Property [AddressLine2_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("AddressLine2", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("AddressLine2", "Address Line 2")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Second address line visibility. It is tested on its own, so an empty second line hides while the
''' first stays shown.
''' </summary>
Public ReadOnly Property [AddressLine2_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("AddressLine2")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [AddressLine2] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Town text from the model, or the bracketed placeholder while previewing or with no model.
''' </summary>
Public ReadOnly Property [Town] As String Implements ILKTeacherViewModel.Town
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(Town Value)"
        Else
            Return LKTeacherModel.Town
        End If
    End Get
End Property

''' <summary>
''' Caption for the town. The key and the default text are both Town.
''' </summary>
Public ReadOnly Property [Town_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("Town", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("Town", "Town")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Town visibility. Notspecified hides the field when the town is Nothing or empty.
''' </summary>
Public ReadOnly Property [Town_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("Town")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [Town] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' County text from the model, or the bracketed placeholder while previewing or with no model.
''' </summary>
Public ReadOnly Property [County] As String Implements ILKTeacherViewModel.County
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(County Value)"
        Else
            Return LKTeacherModel.County
        End If
    End Get
End Property

''' <summary>
''' Caption for the county. The key and the default text are both County.
''' </summary>
Public ReadOnly Property [County_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("County", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("County", "County")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' County visibility. Notspecified hides the field for Nothing or empty text.
''' </summary>
Public ReadOnly Property [County_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("County")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [County] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Post code text returned as stored, with no reformatting, or the bracketed placeholder while
''' previewing or with no model.
''' </summary>
Public ReadOnly Property [PostCode] As String Implements ILKTeacherViewModel.PostCode
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return "(PostCode Value)"
        Else
            Return LKTeacherModel.PostCode
        End If
    End Get
End Property

''' <summary>
''' Caption for the post code: key PostCode, default Post Code.
''' </summary>
Public ReadOnly Property [PostCode_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("PostCode", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("PostCode", "Post Code")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Post code visibility. Notspecified hides the field when the code is Nothing or empty.
''' </summary>
Public ReadOnly Property [PostCode_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("PostCode")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [PostCode] = "" Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Nullable Guid contact link, with the placeholder Guid for previews and missing models and
''' Nothing when the model has no link.
''' </summary>
Public ReadOnly Property [ZendevioContactID] As Guid? Implements ILKTeacherViewModel.ZendevioContactID
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return Guid.Parse("00000000-0000-0000-0000-000000000000")
        Else
            If LKTeacherModel IsNot Nothing Then
                If LKTeacherModel.ZendevioContactID.HasValue Then
                    Return LKTeacherModel.ZendevioContactID
                End If
            End If
            Return Nothing
        End If
    End Get
End Property

''' <summary>
''' Caption for the contact link: key ZendevioContactID, default Zendevio Contact ID.
''' </summary>
Public ReadOnly Property [ZendevioContactID_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("ZendevioContactID", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Contact link visibility. Notspecified shows the field only when a Guid is present.
''' </summary>
Public ReadOnly Property [ZendevioContactID_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("ZendevioContactID")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                If [ZendevioContactID].HasValue = False Then Return False
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Flag from the model that blocks communication; False while previewing or without a model.
''' </summary>
Public ReadOnly Property [BlockAllCommunication] As Boolean Implements ILKTeacherViewModel.BlockAllCommunication
    Get
        If Bootstrapper.IsDesignMode OrElse LKTeacherModel Is Nothing Then
            Return False
        Else
            Return LKTeacherModel.BlockAllCommunication
        End If
    End Get
End Property

''' <summary>
''' Caption for the communication block flag: key BlockAllCommunication, default Block All
''' Communication.
''' </summary>
Public ReadOnly Property [BlockAllCommunication_Label] As String
    Get
        Dim strResult As String = ""
        If UserGetLabelDsc("BlockAllCommunication", strResult) = False Then
            strResult = XperiosLanguage.GetLanguageString("BlockAllCommunication", "Block All Communication")
        End If
        Return strResult
    End Get
End Property

''' <summary>
''' Visibility of the communication block flag. Notspecified shows it whether it is True or False.
''' </summary>
Public ReadOnly Property [BlockAllCommunication_Visible] As Boolean
    Get
        Select Case UserCodeCheckVisibility("BlockAllCommunication")
            Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                Return False
            Case TortenixCoreEnums.CheckVisibilityEnum.Show
                Return True
            Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Return True
            Case Else 'Do nothing here
        End Select
        Return False
    End Get
End Property

''' <summary>
''' Overrides the base display name by delegating to GetDisplayName, so both members give the same
''' text.
''' </summary>
Public Overrides ReadOnly Property [DisplayName] As String
    Get
        Return GetDisplayName()
    End Get
End Property

''' <summary>
''' Joins the first and last name with one space, or returns the empty string when there is no
''' model. There is no design-mode branch, so a preview without a model gets the empty string. VB's
''' &amp; treats Nothing as empty, so a Nothing first name with last name "b" gives " b" with a
''' leading space.
''' </summary>
Public Overrides Function GetDisplayName() As String
    Return If(LKTeacherModel Is Nothing, "", LKTeacherModel.FirstName & " " & LKTeacherModel.LastName)
End Function

''' <summary>
''' Builds up to two upper-case initials and needs LKTeacherModel to be set, as its names are read
''' without a Nothing check. For example, "ab" and "cd" give "AC"; an empty first name with "cd"
''' gives "C"; "ab" with an empty last name gives "*".
''' </summary>
Public Overrides Function GetAbbrv() As String
    Dim strResult As String
    ' <> against the empty string is also False for Nothing, so a Nothing name counts as empty and
    ' First is not called on it.
    If LKTeacherModel.FirstName <> "" AndAlso LKTeacherModel.LastName <> "" Then
        ' First takes the leading character through LINQ over the string's characters. ToString
        ' and ToUpper then upper-case it using the current culture.
        strResult = LKTeacherModel.FirstName.First.ToString.ToUpper & LKTeacherModel.LastName.First.ToString.ToUpper
    ElseIf LKTeacherModel.LastName <> "" Then
        strResult = LKTeacherModel.LastName.First.ToString.ToUpper
    Else
        ' Reached whenever the last name is empty, whatever the first name holds.
        strResult = "*"
    End If
    Return strResult
End Function

''' <summary>
''' Loads the teacher only when no model is held. Inside this method, the ID parameter shadows the
''' class's ID property. When a model is already present, the passed ID is not compared with it.
''' </summary>
Public Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
    If LKTeacherModel Is Nothing Then
        ' A new proxy is created on each call, and its lookup is awaited, so the rest of this
        ' method runs after the reply arrives.
        Dim objResult = Await New Tortenix.Xperios.DataProxy.TeacherProxy().TeacherLookupItemAsync(ID)
        ' On failure the proxy's result is converted and returned, and the model stays Nothing, so
        ' a later call makes the lookup again.
        If objResult.Success = False Then Return objResult.ToServerReplyContext
        ' Assigning through the property stores the model in the base and raises the
        ' LKTeacherModel change. After that, the value getters read real data instead of
        ' placeholders.
        LKTeacherModel = objResult.Model
    End If
    ' A new default ServerReplyContext is returned both when a model was already held and after a
    ' successful lookup.
    Return New ServerReplyContext
End Function

End Class
