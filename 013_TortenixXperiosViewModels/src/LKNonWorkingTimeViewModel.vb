''' <summary>
''' Wraps one non-working-time record for data binding, exposing each field of the record as a
''' read-only property that reads through LKNonWorkingTimeModel, which is kept in the base class's
''' LKBaseModel. Most fields also have a _Label property and a _Visible property. The label comes
''' from a per-user label lookup, with a language string as the fallback. Visibility comes from a
''' per-user visibility check, and the two dates also get a _Formatted string. In design mode, or
''' while no model is set, each value property returns a fixed value instead of reading the model,
''' and EnsureItemLoadedAsync fills the model from the non-working-time proxy when none is set.
''' </summary>
Public Class LKNonWorkingTimeViewModel
    Inherits LKBaseViewModel
    Implements ILKNonWorkingTimeViewModel

    ''' <summary>
    ''' Leaves the model unset, so every value property returns its fixed value until
    ''' LKNonWorkingTimeModel is assigned or EnsureItemLoadedAsync succeeds.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Stored in the base class's LKBaseModel rather than in a field of its own, so the base class
    ''' and this class share one object. The setter raises the change only under this property's
    ''' name; properties that read through it, such as ID, FromDate or Description, are not named by
    ''' this setter.
    ''' </summary>
    Public Property LKNonWorkingTimeModel As Global.Tortenix.Xperios.Models.LKNonWorkingTimeModel Implements ILKNonWorkingTimeViewModel.LKNonWorkingTimeModel
        Get
            Return MyBase.LKBaseModel
        End Get
        Set(value As Global.Tortenix.Xperios.Models.LKNonWorkingTimeModel)
            MyBase.LKBaseModel = value
            RaisePropertyChanged(NameOf(LKNonWorkingTimeModel))
        End Set
    End Property

#Region "Properties"

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Checked before the model is dereferenced, so binding to ID before anything is loaded
            ' returns a fixed Guid instead of failing.
            If Bootstrapper.IsDesignMode OrElse LKNonWorkingTimeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKNonWorkingTimeModel.ID
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_Label As String
        Get
            Dim dscValue As String = ""

            ' A per-user label wins when UserGetLabelDsc reports True, and the text left in
            ' dscValue is then returned. Otherwise the language string keyed "NonWorkingTime" is
            ' used, with "Non Working Time" as its default. Every _Label property below follows
            ' this same two-step lookup.
            If UserGetLabelDsc("NonWorkingTime", dscValue) = True Then
                Return dscValue
            Else
                Return XperiosLanguage.GetLanguageString("NonWorkingTime", "Non Working Time")
            End If
        End Get
    End Property

    Public ReadOnly Property NonWorkingTime_Visible As Boolean
        Get
            ' Hide gives False, while Show and Notspecified give True. Any other value of the enum
            ' falls to Case Else and hides. Here an unspecified setting does not depend on any
            ' field value, unlike the per-field checks further down.
            Select Case UserCodeCheckVisibility("NonWorkingTime")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ContactID As Guid? Implements ILKNonWorkingTimeViewModel.ContactID
        Get
            ' The fixed Guid returned here is a value, so in design mode or with no model
            ' ContactID.HasValue is True and ContactID_Visible treats the field as filled.
            If Bootstrapper.IsDesignMode OrElse LKNonWorkingTimeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Only a ContactID that has a value on the model is passed on; an empty one yields
            ' Nothing.
            If LKNonWorkingTimeModel IsNot Nothing AndAlso LKNonWorkingTimeModel.ContactID.HasValue Then
                Return LKNonWorkingTimeModel.ContactID
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ContactID_Label As String
        Get
            Dim dscValue As String = ""
            ' NameOf(ContactID) yields "ContactID", the same key the language fallback below uses,
            ' so both lookups agree.
            If UserGetLabelDsc(NameOf(ContactID), dscValue) = True Then
                Return dscValue
            Else
                Return XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
        End Get
    End Property

    Public ReadOnly Property ContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ContactID))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit setting, the field shows only when ContactID has a value.
                    ' For example, a loaded record whose ContactID is empty hides it, while a Show
                    ' setting still forces it visible.
                    If ContactID.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ServiceType As Guid? Implements ILKNonWorkingTimeViewModel.ServiceType
        Get
            ' Follows the ContactID pattern: a fixed Guid when unloaded, the model's value when
            ' present, otherwise Nothing.
            If Bootstrapper.IsDesignMode OrElse LKNonWorkingTimeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If LKNonWorkingTimeModel IsNot Nothing AndAlso LKNonWorkingTimeModel.ServiceType.HasValue Then
                Return LKNonWorkingTimeModel.ServiceType
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim dscValue As String = ""
            If UserGetLabelDsc(NameOf(ServiceType), dscValue) = True Then
                Return dscValue
            Else
                Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' An unspecified setting hides the field when the loaded record has no service
                    ' type.
                    If ServiceType.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property AcademicYear As Guid Implements ILKNonWorkingTimeViewModel.AcademicYear
        Get
            ' AcademicYear is a plain Guid with no empty case, so AcademicYear_Visible shows it
            ' whenever the setting is unspecified.
            If Bootstrapper.IsDesignMode OrElse LKNonWorkingTimeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKNonWorkingTimeModel.AcademicYear
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Label As String
        Get
            Dim dscValue As String = ""
            If UserGetLabelDsc(NameOf(AcademicYear), dscValue) = True Then
                Return dscValue
            Else
                Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
        End Get
    End Property

    Public ReadOnly Property AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(AcademicYear))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property FromDate As Date Implements ILKNonWorkingTimeViewModel.FromDate
        Get
            ' The fallback of 1 January 2000 is not the default Date, so FromDate_Visible shows
            ' the field in design mode or before loading.
            If Bootstrapper.IsDesignMode OrElse LKNonWorkingTimeModel Is Nothing Then Return New Date(2000, 1, 1)
            Return LKNonWorkingTimeModel.FromDate
        End Get
    End Property

    Public ReadOnly Property FromDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' A per-user formatted value takes precedence. Otherwise the date is printed in the
            ' current UI culture as day, abbreviated month and two-digit year; for example, 1
            ' January 2000 becomes "01-Jan-00" under an English culture.
            If UserGetFormattedValue(NameOf(FromDate), formattedValue) = True Then
                Return formattedValue
            Else
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", FromDate)
            End If
        End Get
    End Property

    Public ReadOnly Property FromDate_Label As String
        Get
            Dim dscValue As String = ""

            If UserGetLabelDsc(NameOf(FromDate), dscValue) = True Then
                Return dscValue
            Else
                Return XperiosLanguage.GetLanguageString(NameOf(FromDate), "From Date")
            End If
        End Get
    End Property

    Public ReadOnly Property FromDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Me.FromDate))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Visual Basic, comparing a Date to Nothing compares it to the default
                    ' Date, 1 January 0001 at midnight. An unspecified setting therefore hides a
                    ' FromDate that the model left at its default.
                    If FromDate = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ToDate As Date Implements ILKNonWorkingTimeViewModel.ToDate
        Get
            If Bootstrapper.IsDesignMode OrElse LKNonWorkingTimeModel Is Nothing Then Return New Date(2000, 1, 1)
            Return LKNonWorkingTimeModel.ToDate
        End Get
    End Property

    Public ReadOnly Property ToDate_Formatted As String
        Get
            Dim formattedValue As String = ""
            ' Same order as FromDate_Formatted: the user format first, then dd-MMM-yy in the
            ' current UI culture.
            If UserGetFormattedValue(NameOf(ToDate), formattedValue) = True Then
                Return formattedValue
            Else
                Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ToDate)
            End If
        End Get
    End Property

    Public ReadOnly Property ToDate_Label As String
        Get
            Dim dscValue As String = ""

            If UserGetLabelDsc(NameOf(ToDate), dscValue) = True Then
                Return dscValue
            Else
                Return XperiosLanguage.GetLanguageString(NameOf(ToDate), "To Date")
            End If
        End Get
    End Property

    Public ReadOnly Property ToDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Me.ToDate))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with FromDate, Nothing here stands for the default Date value, so a
                    ' ToDate left at that default is hidden.
                    If ToDate = Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property LeaveType As Guid? Implements ILKNonWorkingTimeViewModel.LeaveType
        Get
            If Bootstrapper.IsDesignMode OrElse LKNonWorkingTimeModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Only a LeaveType that has a value is passed on. An empty one yields Nothing, which
            ' hides the field when the visibility setting is unspecified.
            If LKNonWorkingTimeModel IsNot Nothing AndAlso LKNonWorkingTimeModel.LeaveType.HasValue Then
                Return LKNonWorkingTimeModel.LeaveType
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property LeaveType_Label As String
        Get
            Dim dscValue As String = ""
            If UserGetLabelDsc(NameOf(LeaveType), dscValue) = True Then
                Return dscValue
            Else
                Return XperiosLanguage.GetLanguageString("LeaveType", "Leave Type")
            End If
        End Get
    End Property

    Public ReadOnly Property LeaveType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LeaveType))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If LeaveType.HasValue = False Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Description As String Implements ILKNonWorkingTimeViewModel.Description
        Get
            ' Returns the text "(Description Value)" in design mode or with no model, so the field
            ' has content and, under an unspecified setting, stays visible.
            If Bootstrapper.IsDesignMode OrElse LKNonWorkingTimeModel Is Nothing Then Return "(Description Value)"
            Return LKNonWorkingTimeModel.Description
        End Get
    End Property

    Public ReadOnly Property Description_Label As String
        Get
            Dim dscValue As String = ""

            If UserGetLabelDsc(NameOf(Description), dscValue) = True Then
                Return dscValue
            Else
                Return XperiosLanguage.GetLanguageString(NameOf(Description), "Description")
            End If
        End Get
    End Property

    Public ReadOnly Property Description_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Me.Description))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visual Basic's = treats Nothing and "" as equal for strings, so an
                    ' unspecified setting hides a Description that is either missing or empty.
                    If Description = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Approved As Boolean Implements ILKNonWorkingTimeViewModel.Approved
        Get
            ' Reports False instead of reading a missing model. Approved_Visible never looks at
            ' this value, so the field's visibility depends on the setting alone.
            If Bootstrapper.IsDesignMode OrElse LKNonWorkingTimeModel Is Nothing Then Return False
            Return LKNonWorkingTimeModel.Approved
        End Get
    End Property

    Public ReadOnly Property Approved_Label As String
        Get
            Dim dscValue As String = ""

            If UserGetLabelDsc(NameOf(Approved), dscValue) = True Then
                Return dscValue
            Else
                Return XperiosLanguage.GetLanguageString(NameOf(Approved), "Approved")
            End If
        End Get
    End Property

    Public ReadOnly Property Approved_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Me.Approved))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base class's Archive so that it reads from this record. Like Approved, it
    ''' reports False when no model is set.
    ''' </summary>
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            If Bootstrapper.IsDesignMode OrElse LKNonWorkingTimeModel Is Nothing Then Return False
            Return LKNonWorkingTimeModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim dscValue As String = ""

            If UserGetLabelDsc(NameOf(Archive), dscValue) = True Then
                Return dscValue
            Else
                Return XperiosLanguage.GetLanguageString(NameOf(Archive), "Archive")
            End If
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Archive))
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' Computed by GetDisplayName on every read; nothing is cached here.
            Return GetDisplayName()
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Loads the record only when no model is set. If one is already present, no request is made
    ''' and the ID argument is ignored, even when it names a different record.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of Core.ServerReplyContext)
        If LKNonWorkingTimeModel Is Nothing Then
            ' A new proxy is created for each call, and the lookup is awaited, so the model is
            ' assigned only after the reply arrives.
            Dim replyModel = Await New DataProxy.NonWorkingTimeProxy().NonWorkingTimeLookupItemAsync(ID)
            ' On failure, the proxy's reply is converted and returned while the model stays unset,
            ' so a later call tries the lookup again.
            If replyModel.Success = False Then Return replyModel.ToServerReplyContext()
            ' Assigning through the property rather than the base field raises the change
            ' notification for LKNonWorkingTimeModel.
            LKNonWorkingTimeModel = replyModel.Model
        End If
        ' The success path and the already-loaded path both return a freshly constructed
        ' ServerReplyContext, so callers cannot tell from the result whether a lookup took place.
        Return New Core.ServerReplyContext
    End Function

End Class
