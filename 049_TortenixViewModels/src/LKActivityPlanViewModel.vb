' Exposes one activity plan record to a bound view as read-only values, each paired with a caption
' and a visibility flag, and for the plan type and the dates a display text as well. Every value
' getter first checks design mode and whether a model is held, returning a sample if either is
' true and otherwise reading straight from LKActivityPlanModel. Caption getters ask
' UserGetLabelDsc first and fall back to EnsembleViewModel.GetTextString, while visibility getters
' map the UserCodeCheckVisibility result and, under normal visibility, test the value getter.
' GetItem is the loading path: it fetches a plan through ActivityPlanProxy and swaps in the model
' only on success, after which every getter reads the new model. DisplayName and AbbrvDsc fall
' back, in a chain, to ActivityPlanDsc when nothing else supplies them.
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.DataProxy
Imports Tortenix.Models

''' <summary>
''' Read-only view model over one LKActivityPlanModel. Each value getter returns a fixed sample in
''' design mode or while no model is held, and reads the model otherwise. Each field has a _Label (a
''' user label, else a text lookup with an English default) and a _Visible (a user rule, else a
''' check on the value). Plan type and the dates also have a _Formatted.
''' </summary>
Public Class LKActivityPlanViewModel
    Inherits LKBaseViewModel
    Implements ILKActivityPlanViewModel

#Region "Model Specific Code"

    ''' <summary>
    ''' Does nothing beyond the base constructor. The model is supplied later through
    ''' LKActivityPlanModel or GetItem.
    ''' </summary>
    Public Sub New()
        ' No model is assigned and no user hook is called here. Right after construction every
        ' value getter therefore returns its sample, and every visibility flag under normal
        ' visibility follows from those samples; for example PupilEmail_Visible is True because
        ' "(Email Value)" is not empty.
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Set directly or by GetItem. While it is Nothing, every value property returns its sample
    ''' value rather than reading the model.
    ''' </summary>
    Public Property LKActivityPlanModel As LKActivityPlanModel Implements ILKActivityPlanViewModel.LKActivityPlanModel

#End Region

#Region "ID"

    ''' <summary>
    ''' Overrides the base ID, so code holding this object as LKBaseViewModel reads the plan's key
    ''' here. Unlike the nullable keys further down, it is a plain Guid and has no caption,
    ''' formatted or visibility companion in this class.
    ''' </summary>
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is tested first, so a loaded model is ignored at design time. With no
            ' model, the parsed constant is returned instead of reading through Nothing.
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The model is read on every call and nothing is cached. Assigning a different
                ' LKActivityPlanModel, directly or through GetItem, therefore changes the result
                ' of the very next read.
                Return LKActivityPlanModel.ID
            End If
        End Get
    End Property

#End Region

#Region "ActivityPlan"

    ''' <summary>
    ''' The label key is the literal "ActivityPlan", not a NameOf, so it does not follow renames.
    ''' This region has no value property behind the label.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Label As String
        Get
            ' If UserGetLabelDsc returns True but leaves l unchanged, this empty string is what
            ' the getter returns, because the text lookup is then skipped.
            Dim l As String = ""
            ' When UserGetLabelDsc returns True, the label it wrote into l by reference is kept.
            ' Otherwise the text lookup with the English default supplies it.
            If Not UserGetLabelDsc("ActivityPlan", l) Then
                l = EnsembleViewModel.GetTextString("ActivityPlan", "Activity Plan")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The visibility key is the same literal as the caption key, so one user rule stored under
    ''' "ActivityPlan" governs this caption. Nothing here reads the model, so the answer is the same
    ''' with or without a loaded plan.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_Visible As Boolean
        Get
            ' Any visibility value other than the three handled here hides the field. With no
            ' value behind this label, normal visibility always shows it.
            Select Case UserCodeCheckVisibility("ActivityPlan")
                ' Every visibility getter maps the user rule through this same three-way switch.
                ' The two fixed cases ignore the data, so AlwaysShowField shows a field even when
                ' its value is empty or Nothing.
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityPlanDsc"

    ''' <summary>
    ''' Passes the model's text straight through, Nothing included. ActivityPlanDsc_Visible and
    ''' DisplayName both compare it with "", so neither needs a separate null check.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc As String Implements ILKActivityPlanViewModel.ActivityPlanDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(ActivityPlanDsc Value)"
            Else
                Return LKActivityPlanModel.ActivityPlanDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_Label As String
        Get
            Dim l As String = ""
            ' The key comes from NameOf on the model member. Renaming that member changes the
            ' lookup key, and any label stored under the old name stops matching.
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.ActivityPlanDsc), l) Then
                ' The default text is the same "Activity Plan" used by ActivityPlan_Label, so both
                ' labels read alike unless one is configured.
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.ActivityPlanDsc), "Activity Plan")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' The key here is NameOf(ActivityPlanDsc) on this class, which yields the same text
    ''' "ActivityPlanDsc" as the model-member key used by the caption. Caption and visibility rules
    ''' for this field are therefore stored under one name, and the same holds for every region
    ''' below whose property shares its model member's name.
    ''' </summary>
    Public ReadOnly Property ActivityPlanDsc_Visible As Boolean
        Get
            ' Under normal visibility the field is hidden when the value is empty. Design mode
            ' returns a non-empty sample, so the field shows at design time.
            Select Case UserCodeCheckVisibility(NameOf(ActivityPlanDsc))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    ' In Visual Basic a Nothing string compares equal to "", so a null description
                    ' hides the field just as an empty one does.
                    If ActivityPlanDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityPlanType"

    ''' <summary>
    ''' Returns the raw one-letter code, not display text. ActivityPlanType_Formatted turns it into
    ''' a word and ActivityPlanType_Visible tests the code itself; both read this getter and repeat
    ''' its design-mode and model check on each read.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType As String Implements ILKActivityPlanViewModel.ActivityPlanType
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                ' The design sample code "A" formats as "Allowance".
                Return "A"
            Else
                ' The code is passed through unchanged, so a value with extra characters, such as
                ' "AL", matches none of the cases in ActivityPlanType_Formatted and formats as an
                ' empty string.
                Return LKActivityPlanModel.ActivityPlanType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Reads ActivityPlanType up to twice per call, once for the Nothing test and once for the
    ''' Select Case. Both reads go through the same design-mode and model check, so they see the
    ''' same source.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_Formatted As String
        Get
            ' s starts empty. When UserGetFormattedValue returns True, the text it placed in s is
            ' returned as it is, and none of the code mapping below runs.
            Dim s As String = ""

            ' A user-supplied formatted value wins. The built-in code mapping runs only when
            ' UserGetFormattedValue returns False.
            If Not UserGetFormattedValue(NameOf(ActivityPlanType), s) Then
                ' Nothing is handled before Select Case. A missing code and an unrecognised code
                ' both format as an empty string.
                If ActivityPlanType Is Nothing Then
                    s = ""
                Else
                    ' Worked cases: a loaded code "L" gives "Lesson" and "M" gives "Misc", while
                    ' any other code, such as "X", leaves s as an empty string.
                    Select Case ActivityPlanType
                        Case "A"
                            s = "Allowance"
                        Case "L"
                            s = "Lesson"
                        Case "M"
                            s = "Misc"
                        Case Else
                            s = ""
                    End Select
                End If
            End If

            ' The text is rebuilt on every read. Neither a user-supplied value nor a mapped word
            ' is kept in this object.
            Return s
        End Get
    End Property

    Public ReadOnly Property ActivityPlanType_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.ActivityPlanType), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.ActivityPlanType), "Activity Plan Type")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Unlike the formatted value, this getter does not consult UserGetFormattedValue. A
    ''' user-supplied display text therefore does not keep the field visible when the raw code is
    ''' empty.
    ''' </summary>
    Public ReadOnly Property ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityPlanType))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    ' Visibility tests the raw code, not the formatted text. An unrecognised code
                    ' still shows the field, with a blank formatted value.
                    If ActivityPlanType = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType"

    ''' <summary>
    ''' ServiceType is a key, and its text is carried separately by ServiceTypeDsc with its own
    ''' visibility rule. Under normal visibility the key field can therefore hide while the text
    ''' field shows, or the reverse.
    ''' </summary>
    Public ReadOnly Property ServiceType As Guid? Implements ILKActivityPlanViewModel.ServiceType
        Get
            ' In design mode the model is ignored even when one is assigned, so a designer preview
            ' never reaches the model's nullable keys.
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' Both branches hand back the model's nullable value. HasValue only decides
                ' whether Nothing is returned explicitly.
                If LKActivityPlanModel.ServiceType.HasValue Then
                    Return LKActivityPlanModel.ServiceType
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceType_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.ServiceType), l) Then
                ' This default caption is also the default for ServiceTypeDsc_Label. The keys
                ' differ ("ServiceType" and "ServiceTypeDsc"), so each caption can be configured
                ' on its own.
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.ServiceType), "Service Type")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    ' In design mode, or with no model, the getter returns a value, so under
                    ' normal visibility the field shows. With a model, a missing service type
                    ' hides it.
                    If Not ServiceType.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Debtor"

    ''' <summary>
    ''' Same shape as ServiceType: both model branches give the caller a Guid? whose HasValue equals
    ''' the model's, and the sample branch returns the parsed constant with HasValue True.
    ''' </summary>
    Public ReadOnly Property Debtor As Guid? Implements ILKActivityPlanViewModel.Debtor
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKActivityPlanModel.Debtor.HasValue Then
                    Return LKActivityPlanModel.Debtor
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Debtor_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.Debtor), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.Debtor), "Debtor")
            End If
            Return l
        End Get
    End Property

    ''' <summary>
    ''' Reads the Debtor getter rather than the model, so the same design-mode and no-model branch
    ''' decides the result. A loaded plan with no debtor key hides this field, while DebtorFirstName
    ''' and the other debtor text fields are judged only on their own values.
    ''' </summary>
    Public ReadOnly Property Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Debtor))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If Not Debtor.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "VenueID"

    ''' <summary>
    ''' Mirrors ServiceType and Debtor. VenueID_Visible asks only HasValue, so any change to what
    ''' the sample branch returns here also changes that field's visibility at design time.
    ''' </summary>
    Public ReadOnly Property VenueID As Guid? Implements ILKActivityPlanViewModel.VenueID
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKActivityPlanModel.VenueID.HasValue Then
                    Return LKActivityPlanModel.VenueID
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property VenueID_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.VenueID), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.VenueID), "Venue ID")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property VenueID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(VenueID))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If Not VenueID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "StartDate"

    ''' <summary>
    ''' Unlike EndDate, StartDate is a plain Date, so it cannot report a missing start. An unset
    ''' value arrives as the default Date, and only StartDate_Visible treats that as missing.
    ''' </summary>
    Public ReadOnly Property StartDate As Date Implements ILKActivityPlanViewModel.StartDate
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                ' The string literal is converted implicitly to Date on return.
                Return "01-Jan-2000"
            Else
                ' The model's Date is returned unchanged, time of day included; the dd-MMM-yy
                ' pattern in StartDate_Formatted drops the time part.
                Return LKActivityPlanModel.StartDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' There is no HasValue guard as in EndDate_Formatted, so text is produced even when
    ''' StartDate_Visible is False. The default Date formats as "01-Jan-01" in an English UI
    ''' culture, since yy keeps the last two digits of year 1.
    ''' </summary>
    Public ReadOnly Property StartDate_Formatted As String
        Get
            Dim s As String = ""

            If Not UserGetFormattedValue(NameOf(StartDate), s) Then
                ' The format gives the day as two digits, the month name abbreviated in the
                ' current UI culture and a two-digit year. In an English UI culture the design
                ' sample gives "01-Jan-00".
                s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDate)
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property StartDate_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.StartDate), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.StartDate), "Start Date")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(StartDate))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    ' In Visual Basic, comparing a Date with Nothing compares it with the default
                    ' Date value (midnight, 1 January of year 1). Only that default hides the
                    ' field, so the design sample date stays visible.
                    If StartDate = Nothing Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "EndDate"

    ''' <summary>
    ''' Nullable, so a plan can lack an end date. EndDate_Formatted and EndDate_Visible both test
    ''' HasValue, turning a missing end date into empty text and a hidden field respectively.
    ''' </summary>
    Public ReadOnly Property EndDate As Date? Implements ILKActivityPlanViewModel.EndDate
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                ' As in StartDate, the string is converted implicitly, here to Date?. EndDate
                ' therefore has a value in design mode and with no model, and the field shows
                ' under normal visibility.
                Return "01-Jan-2000"
            Else
                If LKActivityPlanModel.EndDate.HasValue Then
                    Return LKActivityPlanModel.EndDate
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property EndDate_Formatted As String
        Get
            Dim s As String = ""

            ' The user formatter is asked first even when EndDate has no value, so a configured
            ' text can still appear for a plan with no end date.
            If Not UserGetFormattedValue(NameOf(EndDate), s) Then
                ' With no end date the formatted value stays an empty string, and no date
                ' formatting is attempted.
                If EndDate.HasValue Then
                    ' The Date? is boxed before formatting. Because HasValue is True here, the box
                    ' holds the plain Date, so dd-MMM-yy formats it exactly as StartDate_Formatted
                    ' does.
                    s = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", EndDate)
                End If
            End If

            Return s
        End Get
    End Property

    Public ReadOnly Property EndDate_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.EndDate), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.EndDate), "End Date")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(EndDate))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    ' A plan with no end date hides the field under normal visibility.
                    If Not EndDate.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Activity"

    ''' <summary>
    ''' Activity is a key, and the activity's text lives in the separate ActivityDsc field, whose
    ''' visibility depends on its own string. The two fields can therefore differ in visibility
    ''' under normal rules.
    ''' </summary>
    Public ReadOnly Property Activity As Guid? Implements ILKActivityPlanViewModel.Activity
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKActivityPlanModel.Activity.HasValue Then
                    Return LKActivityPlanModel.Activity
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property Activity_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.Activity), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.Activity), "Activity")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property Activity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Activity))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If Not Activity.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilID"

    ''' <summary>
    ''' Pupil and group keys follow the same nullable pattern as the other keys. Outside their own
    ''' visibility getters, no member of this class reads them.
    ''' </summary>
    Public ReadOnly Property PupilID As Guid? Implements ILKActivityPlanViewModel.PupilID
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKActivityPlanModel.PupilID.HasValue Then
                    Return LKActivityPlanModel.PupilID
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property PupilID_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.PupilID), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.PupilID), "Pupil ID")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilID))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If Not PupilID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "GroupID"

    Public ReadOnly Property GroupID As Guid? Implements ILKActivityPlanViewModel.GroupID
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                If LKActivityPlanModel.GroupID.HasValue Then
                    Return LKActivityPlanModel.GroupID
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.GroupID), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.GroupID), "Group ID")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(GroupID))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If Not GroupID.HasValue Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ProgressPupils"

    ''' <summary>
    ''' The sample False is a real Boolean value, so a view cannot tell sample data from a loaded
    ''' plan whose flag is off. The same holds for LinkedToTerms and DebtorIndividual.
    ''' </summary>
    Public ReadOnly Property ProgressPupils As Boolean Implements ILKActivityPlanViewModel.ProgressPupils
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return False
            Else
                Return LKActivityPlanModel.ProgressPupils
            End If
        End Get
    End Property

    Public ReadOnly Property ProgressPupils_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.ProgressPupils), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.ProgressPupils), "Progress Pupils")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ProgressPupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ProgressPupils))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    ' A Boolean has no empty state, so under normal visibility the field always
                    ' shows, whether the value is False or True.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "LinkedToTerms"

    Public ReadOnly Property LinkedToTerms As Boolean Implements ILKActivityPlanViewModel.LinkedToTerms
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return False
            Else
                Return LKActivityPlanModel.LinkedToTerms
            End If
        End Get
    End Property

    Public ReadOnly Property LinkedToTerms_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.LinkedToTerms), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.LinkedToTerms), "Linked To Terms")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property LinkedToTerms_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(LinkedToTerms))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    ' As with ProgressPupils, the field shows here whichever value the flag holds.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityDsc"

    Public ReadOnly Property ActivityDsc As String Implements ILKActivityPlanViewModel.ActivityDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(ActivityDsc Value)"
            Else
                Return LKActivityPlanModel.ActivityDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.ActivityDsc), l) Then
                ' The default caption "Activity" is the same as Activity_Label's. The keys
                ' "ActivityDsc" and "Activity" differ, so each caption can be set separately.
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.ActivityDsc), "Activity")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityDsc))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If ActivityDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityGroupDsc"

    ''' <summary>
    ''' The group text is read from the model, not derived from GroupID. The two are read
    ''' independently, and nothing here keeps them in step.
    ''' </summary>
    Public ReadOnly Property ActivityGroupDsc As String Implements ILKActivityPlanViewModel.ActivityGroupDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(ActivityGroupDsc Value)"
            Else
                Return LKActivityPlanModel.ActivityGroupDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityGroupDsc_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.ActivityGroupDsc), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.ActivityGroupDsc), "Activity Group")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ActivityGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityGroupDsc))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If ActivityGroupDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceTypeDsc"

    Public ReadOnly Property ServiceTypeDsc As String Implements ILKActivityPlanViewModel.ServiceTypeDsc
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(ServiceTypeDsc Value)"
            Else
                Return LKActivityPlanModel.ServiceTypeDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.ServiceTypeDsc), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.ServiceTypeDsc), "Service Type")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ServiceTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceTypeDsc))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If ServiceTypeDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceTypeCategory"

    ''' <summary>
    ''' The sample 1 is an Integer literal narrowed to Byte on return. The model's Byte is passed
    ''' through with no mapping to text, unlike ActivityPlanType.
    ''' </summary>
    Public ReadOnly Property ServiceTypeCategory As Byte Implements ILKActivityPlanViewModel.ServiceTypeCategory
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return 1
            Else
                Return LKActivityPlanModel.ServiceTypeCategory
            End If
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.ServiceTypeCategory), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.ServiceTypeCategory), "Service Type Category")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property ServiceTypeCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceTypeCategory))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    ' A Byte has no empty state, so under normal visibility the field always
                    ' shows, including for 0.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DebtorIndividual"

    ''' <summary>
    ''' Under normal visibility this flag shows for either value. It does not decide whether the
    ''' debtor name or contact fields show, since each of those tests only its own text.
    ''' </summary>
    Public ReadOnly Property DebtorIndividual As Boolean Implements ILKActivityPlanViewModel.DebtorIndividual
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return False
            Else
                Return LKActivityPlanModel.DebtorIndividual
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorIndividual_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.DebtorIndividual), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.DebtorIndividual), "Debtor Individual")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property DebtorIndividual_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DebtorIndividual))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DebtorFirstName"

    ''' <summary>
    ''' This sample text is shared with PupilFirstName, so at design time the two first-name fields
    ''' show identical placeholders and only their captions tell them apart.
    ''' </summary>
    Public ReadOnly Property DebtorFirstName As String Implements ILKActivityPlanViewModel.DebtorFirstName
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(FirstName Value)"
            Else
                Return LKActivityPlanModel.DebtorFirstName
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.DebtorFirstName), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.DebtorFirstName), "Debtor First Name")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property DebtorFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DebtorFirstName))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If DebtorFirstName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DebtorLastName"

    ''' <summary>
    ''' Shares its sample with PupilLastName, as DebtorFirstName does with PupilFirstName.
    ''' </summary>
    Public ReadOnly Property DebtorLastName As String Implements ILKActivityPlanViewModel.DebtorLastName
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(LastName Value)"
            Else
                Return LKActivityPlanModel.DebtorLastName
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.DebtorLastName), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.DebtorLastName), "Debtor Last Name")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property DebtorLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DebtorLastName))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If DebtorLastName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DebtorContactName"

    Public ReadOnly Property DebtorContactName As String Implements ILKActivityPlanViewModel.DebtorContactName
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(ContactName Value)"
            Else
                ' DebtorContactName is tested apart from the first and last names, so a contact
                ' name alone is enough to show this field while the name fields hide.
                Return LKActivityPlanModel.DebtorContactName
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorContactName_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.DebtorContactName), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.DebtorContactName), "Debtor Contact Name")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property DebtorContactName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DebtorContactName))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If DebtorContactName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DebtorAddressLine1"

    Public ReadOnly Property DebtorAddressLine1 As String Implements ILKActivityPlanViewModel.DebtorAddressLine1
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(AddressLine1 Value)"
            Else
                Return LKActivityPlanModel.DebtorAddressLine1
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorAddressLine1_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.DebtorAddressLine1), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.DebtorAddressLine1), "Debtor Address Line 1")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property DebtorAddressLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DebtorAddressLine1))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If DebtorAddressLine1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DebtorAddressLin2"

    ''' <summary>
    ''' The sample text reads AddressLine2, while every key here, from NameOf, is
    ''' "DebtorAddressLin2". Stored captions and visibility rules are looked up under that key.
    ''' </summary>
    Public ReadOnly Property DebtorAddressLin2 As String Implements ILKActivityPlanViewModel.DebtorAddressLin2
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(AddressLine2 Value)"
            Else
                Return LKActivityPlanModel.DebtorAddressLin2
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorAddressLin2_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.DebtorAddressLin2), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.DebtorAddressLin2), "Debtor Address Lin 2")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property DebtorAddressLin2_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DebtorAddressLin2))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If DebtorAddressLin2 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DebtorTown"

    Public ReadOnly Property DebtorTown As String Implements ILKActivityPlanViewModel.DebtorTown
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(Town Value)"
            Else
                Return LKActivityPlanModel.DebtorTown
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorTown_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.DebtorTown), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.DebtorTown), "Debtor Town")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property DebtorTown_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DebtorTown))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If DebtorTown = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DebtorPostCode"

    ''' <summary>
    ''' Each debtor address and contact field hides on its own when empty. Under normal visibility,
    ''' an address with only some lines filled therefore shows just those lines.
    ''' </summary>
    Public ReadOnly Property DebtorPostCode As String Implements ILKActivityPlanViewModel.DebtorPostCode
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(PostCode Value)"
            Else
                Return LKActivityPlanModel.DebtorPostCode
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorPostCode_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.DebtorPostCode), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.DebtorPostCode), "Debtor Post Code")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property DebtorPostCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DebtorPostCode))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If DebtorPostCode = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DebtorLandLine1"

    ''' <summary>
    ''' The placeholder "(LandLine1 Value)" is shared with PupilLandLine1, and "(Mobile1 Value)"
    ''' with PupilMobile1.
    ''' </summary>
    Public ReadOnly Property DebtorLandLine1 As String Implements ILKActivityPlanViewModel.DebtorLandLine1
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(LandLine1 Value)"
            Else
                Return LKActivityPlanModel.DebtorLandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorLandLine1_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.DebtorLandLine1), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.DebtorLandLine1), "Debtor Land Line 1")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property DebtorLandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DebtorLandLine1))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If DebtorLandLine1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DebtorMobile1"

    Public ReadOnly Property DebtorMobile1 As String Implements ILKActivityPlanViewModel.DebtorMobile1
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(Mobile1 Value)"
            Else
                Return LKActivityPlanModel.DebtorMobile1
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorMobile1_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.DebtorMobile1), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.DebtorMobile1), "Debtor Mobile 1")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property DebtorMobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DebtorMobile1))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If DebtorMobile1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "DebtorEmail"

    ''' <summary>
    ''' The address is returned as stored. No check of its form is made here, and visibility depends
    ''' only on whether it is empty; PupilEmail follows the same rule with the same placeholder.
    ''' </summary>
    Public ReadOnly Property DebtorEmail As String Implements ILKActivityPlanViewModel.DebtorEmail
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(Email Value)"
            Else
                Return LKActivityPlanModel.DebtorEmail
            End If
        End Get
    End Property

    Public ReadOnly Property DebtorEmail_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.DebtorEmail), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.DebtorEmail), "Debtor Email")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property DebtorEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(DebtorEmail))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If DebtorEmail = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilFirstName"

    Public ReadOnly Property PupilFirstName As String Implements ILKActivityPlanViewModel.PupilFirstName
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(FirstName Value)"
            Else
                Return LKActivityPlanModel.PupilFirstName
            End If
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.PupilFirstName), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.PupilFirstName), "Pupil First Name")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property PupilFirstName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilFirstName))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If PupilFirstName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilLastName"

    Public ReadOnly Property PupilLastName As String Implements ILKActivityPlanViewModel.PupilLastName
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(LastName Value)"
            Else
                Return LKActivityPlanModel.PupilLastName
            End If
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.PupilLastName), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.PupilLastName), "Pupil Last Name")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property PupilLastName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilLastName))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If PupilLastName = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilEmail"

    Public ReadOnly Property PupilEmail As String Implements ILKActivityPlanViewModel.PupilEmail
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(Email Value)"
            Else
                Return LKActivityPlanModel.PupilEmail
            End If
        End Get
    End Property

    Public ReadOnly Property PupilEmail_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.PupilEmail), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.PupilEmail), "Pupil Email")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property PupilEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilEmail))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If PupilEmail = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilMobile1"

    Public ReadOnly Property PupilMobile1 As String Implements ILKActivityPlanViewModel.PupilMobile1
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(Mobile1 Value)"
            Else
                Return LKActivityPlanModel.PupilMobile1
            End If
        End Get
    End Property

    Public ReadOnly Property PupilMobile1_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.PupilMobile1), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.PupilMobile1), "Pupil Mobile 1")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property PupilMobile1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilMobile1))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If PupilMobile1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "PupilLandLine1"

    ''' <summary>
    ''' Like every field above, this one is reached only through its getter. GetItem below is the
    ''' only method in this class that replaces the model.
    ''' </summary>
    Public ReadOnly Property PupilLandLine1 As String Implements ILKActivityPlanViewModel.PupilLandLine1
        Get
            If Bootstrapper.isDesignMode OrElse LKActivityPlanModel Is Nothing Then
                Return "(LandLine1 Value)"
            Else
                Return LKActivityPlanModel.PupilLandLine1
            End If
        End Get
    End Property

    Public ReadOnly Property PupilLandLine1_Label As String
        Get
            Dim l As String = ""
            If Not UserGetLabelDsc(NameOf(LKActivityPlanModel.PupilLandLine1), l) Then
                l = EnsembleViewModel.GetTextString(NameOf(LKActivityPlanModel.PupilLandLine1), "Pupil Land Line 1")
            End If
            Return l
        End Get
    End Property

    Public ReadOnly Property PupilLandLine1_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(PupilLandLine1))
                Case CheckVisibilityEnum.AlwaysHideField
                    Return False
                Case CheckVisibilityEnum.AlwaysShowField
                    Return True
                Case CheckVisibilityEnum.NormalVisibility
                    If PupilLandLine1 = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Member Overrides"

    ''' <summary>
    ''' Falls back to abbreviating DisplayName, which itself falls back to ActivityPlanDsc. When no
    ''' abbreviation or display name is set, the chain ends at the plan description.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' GetAbbrv is asked first. Only when it gives no text is an abbreviation derived, and
            ' it is derived from DisplayName, so a configured display name is abbreviated in
            ' preference to the plan description.
            Dim s As String = GetAbbrv()
            ' This test is also true when GetAbbrv returns Nothing.
            If s = "" Then
                'don't rely on the row value
                s = Core.CoreFunctions.GetAbbreviation(DisplayName)
            End If
            ' Nothing is cached. Each read repeats GetAbbrv and, when needed, the whole
            ' DisplayName chain.
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base so that a name from GetDisplayName wins. AbbrvDsc reads this property, so
    ''' changing the fallback here also changes the abbreviation fallback.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim s As String = GetDisplayName()
            ' This test is also true when GetDisplayName returns Nothing. With no model held, the
            ' fallback yields the sample "(ActivityPlanDsc Value)".
            If s = "" Then
                'don't rely on the row value
                s = ActivityPlanDsc
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' Loads one plan by id and replaces LKActivityPlanModel only on success. On failure the server
    ''' reply is passed back and the model already held stays in place, so every field keeps showing
    ''' the earlier plan, or sample values if none was loaded.
    ''' </summary>
    Public Overloads Async Function GetItem(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        ' A new proxy is created for each call, and nothing is kept between lookups.
        Dim dp As New DataProxy.ActivityPlanProxy

        ' ID here is the parameter, which hides the class's ID property inside this method, so the
        ' requested key is sent rather than the current model's. While the call is awaited, the
        ' old model, or the samples, stay in place for every getter.
        Dim response = Await dp.ActivityPlanLookupItemAsync(ID, False)
        ' Only Success is tested. If a successful reply carries Nothing as its model, the
        ' assignment below leaves no model held, and every getter returns its sample again.
        If response.Success = False Then
            ' ToServerReplyContext converts the proxy response, so callers receive the same reply
            ' type on the failure path as on the success path.
            Return response.ToServerReplyContext
        End If
        ' LKActivityPlanModel is a plain auto-property, so this assignment raises no change
        ' notification here. Bound views see the new values only when they read the properties
        ' again.
        LKActivityPlanModel = response.Model

        ' On success a new reply context is returned; the proxy response is converted only on the
        ' failure path.
        Return New Tortenix.Xperios.Core.ServerReplyContext

    End Function

#End Region

End Class
