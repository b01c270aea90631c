' Wraps one contact-activity item model for data binding, exposing each model field as a read-only
' value property with matching label and visibility properties. Value getters read the model
' stored in the base class's LKBaseModel. In design mode, or when no model is set, they return
' fixed placeholders instead. Label getters try a user override first and then a language lookup.
' Visibility getters turn a user visibility setting, and for some fields whether the value is
' empty, into a Boolean. The parent LKContactActivityViewModel must be assigned before the Is*Sent
' flags or HTMLBody are read, because those take the activity type, HTML template and substitution
' tags from it.
Imports System.Threading

Public Class LKContactActivityItemViewModel
    Inherits LKBaseViewModel
    Implements ILKContactActivityItemViewModel

    ''' <summary>
    ''' The model has no field of its own in this class; it lives in the base class's LKBaseModel,
    ''' so every value getter below reads through it. The setter raises change notification for this
    ''' name only, so bindings to ToAddress, ContactName and the other model-backed properties are
    ''' not told to refresh by this setter.
    ''' </summary>
    Public Property LKContactActivityItemModel As Models.LKContactActivityItemModel Implements ILKContactActivityItemViewModel.LKContactActivityItemModel
        Get
            Return LKBaseModel
        End Get
        Set(value As Models.LKContactActivityItemModel)
            LKBaseModel = value
            RaisePropertyChanged("LKContactActivityItemModel")
        End Set
    End Property

    ''' <summary>
    ''' Overrides the base ID. Design mode and a missing model both return the parsed placeholder
    ''' without touching the model; every other model-backed getter uses the same guard.
    ''' </summary>
    Public Overrides ReadOnly Property ID As System.Guid
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKContactActivityItemModel.ID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Every label getter follows this pattern. When UserGetLabelDsc returns True, the text left in
    ''' fldLabel is used as it is. When it returns False, XperiosLanguage is asked for the key, with
    ''' the English text as the fallback argument. Both calls use the field name as the key, so
    ''' renaming a field means renaming these strings too.
    ''' </summary>
    Public ReadOnly Property ContactActivityItem_Label As String
        Get
            Dim fldLabel As String = ""

            If UserGetLabelDsc("ContactActivityItem", fldLabel) = False Then
                fldLabel = XperiosLanguage.GetLanguageString("ContactActivityItem", "Contact Activity Item")
            End If

            Return fldLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility getters share one mapping: Hide gives False and Show gives True. For this field
    ''' Notspecified also gives True. Any other enum value falls to Case Else and gives False.
    ''' </summary>
    Public ReadOnly Property ContactActivityItem_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivityItem")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Same guard as ID; outside design mode the parent activity's Guid comes straight from the
    ''' model.
    ''' </summary>
    Public ReadOnly Property ContactActivity As System.Guid Implements ILKContactActivityItemViewModel.ContactActivity
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKContactActivityItemModel.ContactActivity
            End If
        End Get
    End Property
    Public ReadOnly Property ContactActivity_Label As String
        Get
            Dim fldLabel As String = ""

            If UserGetLabelDsc("ContactActivity", fldLabel) = False Then
                fldLabel = XperiosLanguage.GetLanguageString("ContactActivity", "Contact Activity")
            End If

            Return fldLabel
        End Get
    End Property
    Public ReadOnly Property ContactActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID As System.Guid Implements ILKContactActivityItemViewModel.ContactID
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKContactActivityItemModel.ContactID
            End If
        End Get
    End Property
    Public ReadOnly Property ContactID_Label As String
        Get
            Dim fldLabel As String = ""

            If UserGetLabelDsc("ContactID", fldLabel) = False Then
                fldLabel = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If

            Return fldLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' In design mode the readable placeholder lets the designer show text where the address would
    ''' be.
    ''' </summary>
    Public ReadOnly Property ToAddress As String Implements ILKContactActivityItemViewModel.ToAddress
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityItemModel Is Nothing Then
                Return "(ToAddress Value)"
            Else
                Return LKContactActivityItemModel.ToAddress
            End If
        End Get
    End Property
    Public ReadOnly Property ToAddress_Label As String
        Get
            Dim fldLabel As String = ""

            If UserGetLabelDsc("ToAddress", fldLabel) = False Then
                fldLabel = XperiosLanguage.GetLanguageString("ToAddress", "To Address")
            End If

            Return fldLabel
        End Get
    End Property
    Public ReadOnly Property ToAddress_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ToAddress")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Visual Basic the = operator treats a Nothing string as equal to "", so a
                    ' missing address hides the field under Notspecified just as an empty one
                    ' does.
                    If ToAddress = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Holds the "|"-separated values that HTMLBody pairs, by position, with the parent's
    ''' substitution tags.
    ''' </summary>
    Public ReadOnly Property SubstitutionValues As String Implements ILKContactActivityItemViewModel.SubstitutionValues
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityItemModel Is Nothing Then
                Return "(SubstitutionValues Value)"
            Else
                Return LKContactActivityItemModel.SubstitutionValues
            End If
        End Get
    End Property
    Public ReadOnly Property SubstitutionValues_Label As String
        Get
            Dim fldLabel As String = ""

            If UserGetLabelDsc("SubstitutionValues", fldLabel) = False Then
                fldLabel = XperiosLanguage.GetLanguageString("SubstitutionValues", "Substitution Values")
            End If

            Return fldLabel
        End Get
    End Property
    Public ReadOnly Property SubstitutionValues_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SubstitutionValues")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same Nothing-or-empty test as ToAddress_Visible: only a non-empty value
                    ' shows the field when no user setting applies.
                    If SubstitutionValues = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Annotation As String Implements ILKContactActivityItemViewModel.Annotation
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityItemModel Is Nothing Then
                Return "(Annotation Value)"
            Else
                Return LKContactActivityItemModel.Annotation
            End If
        End Get
    End Property
    Public ReadOnly Property Annotation_Label As String
        Get
            Dim fldLabel As String = ""

            If UserGetLabelDsc("Annotation", fldLabel) = False Then
                fldLabel = XperiosLanguage.GetLanguageString("Annotation", "Annotation")
            End If

            Return fldLabel
        End Get
    End Property
    Public ReadOnly Property Annotation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Annotation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Nothing and "" both hide the annotation under Notspecified.
                    If Annotation = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Design mode returns 1, which is non-zero, so LinkType_Visible shows the field in the
    ''' designer when no user setting applies.
    ''' </summary>
    Public ReadOnly Property LinkType As Integer Implements ILKContactActivityItemViewModel.LinkType
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityItemModel Is Nothing Then
                Return 1
            Else
                Return LKContactActivityItemModel.LinkType
            End If
        End Get
    End Property
    Public ReadOnly Property LinkType_Label As String
        Get
            Dim fldLabel As String = ""

            If UserGetLabelDsc("LinkType", fldLabel) = False Then
                fldLabel = XperiosLanguage.GetLanguageString("LinkType", "Link Type")
            End If

            Return fldLabel
        End Get
    End Property
    Public ReadOnly Property LinkType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero counts as no value: under Notspecified a LinkType of 0 hides the field,
                    ' while 3 shows it.
                    If LinkType = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Outside design mode, a model LinkID without a value is returned as Nothing, which
    ''' LinkID_Visible tests; a present value passes through unchanged.
    ''' </summary>
    Public ReadOnly Property LinkID As System.Nullable(Of System.Guid) Implements ILKContactActivityItemViewModel.LinkID
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityItemModel Is Nothing Then
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKContactActivityItemModel IsNot Nothing AndAlso LKContactActivityItemModel.LinkID.HasValue Then
                    Return LKContactActivityItemModel.LinkID
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    Public ReadOnly Property LinkID_Label As String
        Get
            Dim fldLabel As String = ""

            If UserGetLabelDsc("LinkID", fldLabel) = False Then
                fldLabel = XperiosLanguage.GetLanguageString("LinkID", "Link ID")
            End If

            Return fldLabel
        End Get
    End Property
    Public ReadOnly Property LinkID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LinkID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Is Nothing on a Nullable(Of Guid) is true exactly when it has no value. In
                    ' design mode LinkID returns a value, so the field shows in the designer.
                    If LinkID Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CCopy As Boolean Implements ILKContactActivityItemViewModel.CCopy
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityItemModel Is Nothing Then
                Return False
            Else
                Return LKContactActivityItemModel.CCopy
            End If
        End Get
    End Property
    Public ReadOnly Property CCopy_Label As String
        Get
            Dim fldLabel As String = ""

            If UserGetLabelDsc("CCopy", fldLabel) = False Then
                fldLabel = XperiosLanguage.GetLanguageString("CCopy", "CCopy")
            End If

            Return fldLabel
        End Get
    End Property
    Public ReadOnly Property CCopy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("CCopy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Unlike the string and number fields, CCopy and BCCopy stay visible under
                    ' Notspecified whether the flag is True or False.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property BCCopy As Boolean Implements ILKContactActivityItemViewModel.BCCopy
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityItemModel Is Nothing Then
                Return False
            Else
                Return LKContactActivityItemModel.BCCopy
            End If
        End Get
    End Property
    Public ReadOnly Property BCCopy_Label As String
        Get
            Dim fldLabel As String = ""

            If UserGetLabelDsc("BCCopy", fldLabel) = False Then
                fldLabel = XperiosLanguage.GetLanguageString("BCCopy", "BCCopy")
            End If

            Return fldLabel
        End Get
    End Property
    Public ReadOnly Property BCCopy_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("BCCopy")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' In design mode the placeholder string is converted to Date by Visual Basic's implicit
    ''' conversion before being returned in the Nullable.
    ''' </summary>
    Public ReadOnly Property ViewedDate As System.Nullable(Of Date) Implements ILKContactActivityItemViewModel.ViewedDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityItemModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                If LKContactActivityItemModel IsNot Nothing AndAlso LKContactActivityItemModel.ViewedDate.HasValue Then
                    Return LKContactActivityItemModel.ViewedDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property
    ''' <summary>
    ''' A user-supplied formatted value wins when UserGetFormattedValue returns True. Otherwise a
    ''' present ViewedDate is formatted as two-digit day, abbreviated month and two-digit year, with
    ''' month names from the UI culture. A missing date gives "".
    ''' </summary>
    Public ReadOnly Property ViewedDate_Formatted As String
        Get
            Dim fldFormatted As String = ""

            If UserGetFormattedValue("ViewedDate", fldFormatted) = False Then
                If ViewedDate IsNot Nothing Then
                    fldFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ViewedDate)
                End If
            End If

            Return fldFormatted
        End Get
    End Property
    Public ReadOnly Property ViewedDate_Label As String
        Get
            Dim fldLabel As String = ""

            If UserGetLabelDsc("ViewedDate", fldLabel) = False Then
                fldLabel = XperiosLanguage.GetLanguageString("ViewedDate", "Viewed Date")
            End If

            Return fldLabel
        End Get
    End Property
    Public ReadOnly Property ViewedDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ViewedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A ViewedDate with no value hides the field under Notspecified; any recorded
                    ' date shows it.
                    If ViewedDate Is Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Overrides the base Archive, using the same design-mode and missing-model guard as ID.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityItemModel Is Nothing Then
                Return False
            Else
                Return LKContactActivityItemModel.Archive
            End If
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim fldLabel As String = ""

            If UserGetLabelDsc("Archive", fldLabel) = False Then
                fldLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return fldLabel
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactName As String Implements ILKContactActivityItemViewModel.ContactName
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityItemModel Is Nothing Then
                Return "(ContactName Value)"
            Else
                Return LKContactActivityItemModel.ContactName
            End If
        End Get
    End Property
    Public ReadOnly Property ContactName_Label As String
        Get
            Dim fldLabel As String = ""

            If UserGetLabelDsc("ContactName", fldLabel) = False Then
                fldLabel = XperiosLanguage.GetLanguageString("ContactName", "Contact Name")
            End If

            Return fldLabel
        End Get
    End Property
    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactName")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ContactName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' DateStamp is not nullable, unlike ViewedDate, so DateStamp_Formatted always produces text,
    ''' even for a default Date.
    ''' </summary>
    Public ReadOnly Property DateStamp As Date Implements ILKContactActivityItemViewModel.DateStamp
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityItemModel Is Nothing Then
                Return "01-Jan-2000"
            Else
                Return LKContactActivityItemModel.DateStamp
            End If
        End Get
    End Property
    Public ReadOnly Property DateStamp_Formatted As String
        Get
            Dim fldFormatted As String = ""

            If UserGetFormattedValue("DateStamp", fldFormatted) = False Then
                ' No Nothing check is needed because Date is a value type; the same dd-MMM-yy
                ' pattern and UI culture as ViewedDate_Formatted apply.
                fldFormatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", DateStamp)
            End If

            Return fldFormatted
        End Get
    End Property
    Public ReadOnly Property DateStamp_Label As String
        Get
            Dim fldLabel As String = ""

            If UserGetLabelDsc("DateStamp", fldLabel) = False Then
                fldLabel = XperiosLanguage.GetLanguageString("DateStamp", "Date Stamp")
            End If

            Return fldLabel
        End Get
    End Property
    Public ReadOnly Property DateStamp_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("DateStamp")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Comparing a Date with Nothing compares it against Date's default value,
                    ' Date.MinValue. Only that exact value hides the field under Notspecified.
                    If DateStamp = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Design mode returns 1, so EmailTemplateType_Visible shows the field in the designer, just as
    ''' LinkType does.
    ''' </summary>
    Public ReadOnly Property EmailTemplateType As Integer Implements ILKContactActivityItemViewModel.EmailTemplateType
        Get
            If Bootstrapper.IsDesignMode OrElse LKContactActivityItemModel Is Nothing Then
                Return 1
            Else
                Return LKContactActivityItemModel.EmailTemplateType
            End If
        End Get
    End Property
    Public ReadOnly Property EmailTemplateType_Label As String
        Get
            Dim fldLabel As String = ""

            If UserGetLabelDsc("EmailTemplateType", fldLabel) = False Then
                fldLabel = XperiosLanguage.GetLanguageString("EmailTemplateType", "Email Template Type")
            End If

            Return fldLabel
        End Get
    End Property
    Public ReadOnly Property EmailTemplateType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("EmailTemplateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Zero counts as no template type and hides the field when no user setting
                    ' applies.
                    If EmailTemplateType = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The text comes entirely from GetDisplayName, which this class inherits rather than defines.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Return GetDisplayName()
        End Get
    End Property

    ''' <summary>
    ''' Parent activity view model. The constructor does not set it, so callers must assign it
    ''' before IsEmailSent, IsTextSent, IsSecureMessageSent, IsNoteSent or HTMLBody are read.
    ''' </summary>
    Private m_LKContactActivityViewModel As LKContactActivityViewModel
    Public Property LKContactActivityViewModel As LKContactActivityViewModel
        Get
            Return m_LKContactActivityViewModel
        End Get
        Set(value As LKContactActivityViewModel)
            ' Notification is raised only when ChangePropertyValue returns True. Because that call
            ' gets an empty property name, the named RaisePropertyChanged call here is what
            ' reports the change.
            If ChangePropertyValue(m_LKContactActivityViewModel, value, "") Then
                RaisePropertyChanged("LKContactActivityViewModel")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Each Is*Sent flag is a single equality test on the parent's ContactActivityType. Reading one
    ''' before LKContactActivityViewModel is assigned throws NullReferenceException.
    ''' </summary>
    Public ReadOnly Property IsEmailSent As Boolean
        Get
            If LKContactActivityViewModel.ContactActivityType = 4 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property IsTextSent As Boolean
        Get
            If LKContactActivityViewModel.ContactActivityType = 6 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property IsSecureMessageSent As Boolean
        Get
            ' This flag compares against an enum member, while the other three compare against
            ' integer literals.
            If LKContactActivityViewModel.ContactActivityType = ContactActivityTypeEnum.SecureMessage Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property IsNoteSent As Boolean
        Get
            If LKContactActivityViewModel.ContactActivityType = 1 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    Public ReadOnly Property ABBRVName As String
        Get
            ' ContactName must not be Nothing, or Contains throws. A name whose first space is the
            ' last character is treated as a name without a space, and a name shorter than two
            ' characters gives only the characters it has.
            If ContactName.Contains(" ") AndAlso ContactName.IndexOf(" ") < ContactName.Length - 1 Then
                ' Example: for "Ann Lee" the first space is at index 3, which is below Length - 1
                ' = 6, so "A" & "L" gives "AL". For "Ann  Lee" (two spaces) the character after
                ' the first space is a space, giving "A ".
                Return (ContactName.Substring(0, 1) & ContactName.Substring(ContactName.IndexOf(" ") + 1, 1)).ToUpper
            Else
                ' Example: "Bob" gives "BO". "Bob " also reaches this branch because its only
                ' space is last, and gives "BO". "" gives "" because Math.Min(2, 0) is 0.
                Return ContactName.Substring(0, Math.Min(2, ContactName.Length)).ToUpper
            End If
        End Get
    End Property

    ''' <summary>
    ''' Leaves both the model and the parent unset, so value getters return placeholders until
    ''' LKContactActivityItemModel is assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Cache for HTMLBody; "" means the body has not been built yet.
    ''' </summary>
    Private m_HTMLBody As String = ""
    Public ReadOnly Property HTMLBody As String
        Get
            ' The body is built only once. After the first non-empty result, later changes to the
            ' model, SubstitutionValues or the parent are not reflected. If the parent's
            ' HTMLContent is empty, the build runs again on every read.
            If m_HTMLBody = "" Then
                Try
                    m_HTMLBody = LKContactActivityViewModel.HTMLContent
                    ' Tags and values are matched by position after splitting each on "|".
                    ' Example: tags "[A]|[B]" and values "x|y" replace every "[A]" with "x", then
                    ' every "[B]" with "y". The replacements run in order on the result so far, so
                    ' a value that itself contains a later tag gets replaced too.
                    Dim substitutionTagsList As String() = LKContactActivityViewModel.SubstitutionTags.Split("|")

                    Dim substitutionValuesList As String() = SubstitutionValues.Split("|")

                    ' Values beyond the number of tags are ignored. If there are fewer values than
                    ' tags, substitutionValuesList(i) throws IndexOutOfRangeException, which the
                    ' Catch below absorbs. m_HTMLBody then keeps the replacements made so far and,
                    ' being non-empty, is returned on later reads without another attempt.
                    For i = 0 To substitutionTagsList.Count - 1
                        Dim currentTag As String = substitutionTagsList(i)

                        m_HTMLBody = m_HTMLBody.Replace(currentTag, substitutionValuesList(i))
                    Next

                Catch ex As Exception

                End Try
            End If

            Return m_HTMLBody
        End Get
    End Property

End Class
