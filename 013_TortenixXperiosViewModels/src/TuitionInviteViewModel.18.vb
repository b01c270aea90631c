' Supplies read-only display values for a tuition applicant record and its linked subsidy, reading
' each field from the object in TuitionApplicant_TuitionApplicantLK or HireSubsidy_SubsidyLK. When
' that object is absent a field gives Nothing, and when Bootstrapper.IsDesignMode is set it gives
' a fixed value. Each field has a _Label getter that prefers a caption from UserGetLabelDsc over a
' language-string default, and a _Visible getter that lets UserCodeCheckVisibility force Hide or
' Show and otherwise decides by ViewMode. Several _Visible getters read their own value property,
' so in AddRecord mode an empty field stays hidden. Every member is a getter with no backing
' field, so each read recomputes from the current objects and ViewMode.
Imports System.ComponentModel.DataAnnotations
Imports System.Threading
Imports Tortenix.Xperios.Client.BackgroundActivities
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel


    '[Code Gen] Add non db property - Begin
    '[Code Gen] Add non db property - End



    Public ReadOnly Property HireSubsidy_LimitToOne_Label As String
        Get
            ' The label starts empty so that there is a defined value if the caption lookup below
            ' fails and the language fallback is not reached. The label getters in this file all
            ' follow this pattern and differ only in their key and default text.
            Dim label As String = ""
            ' The caption is requested under the key "HireSubsidy_LimitToOne". When the call
            ' returns True, whatever label holds after the call is returned unchanged. The empty
            ' Then branch is deliberate: only the False path needs work.
            If UserGetLabelDsc("HireSubsidy_LimitToOne", label) = True Then
            Else
                ' The fallback looks up the language string "LimitToOne" and passes "Limit To One"
                ' as the default text. This key drops the "HireSubsidy_" prefix, so every field
                ' sharing the short key shares the same translated text.
                label = XperiosLanguage.GetLanguageString("LimitToOne", "Limit To One")
            End If
            ' The label is returned as set on whichever branch ran. No trimming or null check is
            ' applied here.
            Return label
        End Get
    End Property
    ''' <summary>
    ''' The visibility getters resolve in two stages. The override key is checked first, and only
    ''' when it reports Notspecified does the ViewMode switch decide.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_LimitToOne_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is asked once per read with the field key. Hide and Show end
            ' the getter at once, so ViewMode is never consulted for a fixed setting.
            Select Case UserCodeCheckVisibility("HireSubsidy_LimitToOne")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    
                    Select Case ViewMode
                        ' Every ViewMode branch here returns True, including Case Else. Without an
                        ' override, this field is therefore visible in add, edit, view and any
                        ' other mode.
                        Case EditModeEnum.AddRecord
                            Return True
                        Case EditModeEnum.EditRecord
                            Return True
                        Case EditModeEnum.ViewRecord
                            Return True
                        Case Else
                            Return True
                    End Select
    '--End Custom Visibility Logic

                Case Else
                    ' Any result outside Hide, Show and Notspecified falls through to False. A new
                    ' enum member would hide the field until a case is added for it.
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute carries the strings "tblSubsidy" and "OfferApplicants" alongside the property.
    ''' Nothing in this getter reads them.
    ''' </summary>
    <VSEditor("tblSubsidy", "OfferApplicants")>
    Public ReadOnly Property HireSubsidy_OfferApplicants As Boolean
        Get
            ' In design mode the getter returns False before HireSubsidy_SubsidyLK is touched, so
            ' that object is never dereferenced there.
            If Bootstrapper.IsDesignMode Then Return False
            ' Because the property is Boolean, Return Nothing yields False. A missing
            ' HireSubsidy_SubsidyLK object therefore reads the same as a stored False.
            If HireSubsidy_SubsidyLK Is Nothing Then Return Nothing
            ' When present, the value is passed straight through from the OfferApplicants member
            ' of HireSubsidy_SubsidyLK, with no conversion.
            Return HireSubsidy_SubsidyLK.OfferApplicants
        End Get
    End Property
    ''' <summary>
    ''' The key "HireSubsidy_OfferApplicants" is used for the override, and the short key
    ''' "OfferApplicants" is used for the language fallback.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_OfferApplicants_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireSubsidy_OfferApplicants", label) = True Then
            Else
                label = XperiosLanguage.GetLanguageString("OfferApplicants", "Offer Applicants")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' The same two-stage pattern as LimitToOne applies. The custom branch never reads
    ''' HireSubsidy_OfferApplicants, so a False value does not hide the field.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_OfferApplicants_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireSubsidy_OfferApplicants")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    
                    Select Case ViewMode
                        Case EditModeEnum.AddRecord
                            Return True
                        Case EditModeEnum.EditRecord
                            Return True
                        Case EditModeEnum.ViewRecord
                            Return True
                        Case Else
                            Return True
                    End Select
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The fallback key and default text are both "Archive". There is no matching value property
    ''' for this key here, only the label and the visibility switch.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_Archive_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("HireSubsidy_Archive", label) = True Then
            Else
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Unless the override says Hide, this field is shown in every ViewMode, because each custom
    ''' branch returns True.
    ''' </summary>
    Public ReadOnly Property HireSubsidy_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("HireSubsidy_Archive")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    
                    Select Case ViewMode
                        Case EditModeEnum.AddRecord
                            Return True
                        Case EditModeEnum.EditRecord
                            Return True
                        Case EditModeEnum.ViewRecord
                            Return True
                        Case Else
                            Return True
                    End Select
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The property is a nullable Guid, so an absent TuitionApplicant_TuitionApplicantLK object
    ''' gives Nothing rather than a default Guid. This lets the visibility check below tell "no
    ''' value" apart from a real Guid.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "PupilID")>
    Public ReadOnly Property TuitionApplicant_PupilID As Guid?
        Get
            ' Design mode returns a fixed Guid parsed from a literal, without reading
            ' TuitionApplicant_TuitionApplicantLK. Because that Guid is not Nothing, the AddRecord
            ' visibility check treats it as present.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This guard must run before the member access on the next line, which would otherwise
            ' fail on a missing object. The value properties that read
            ' TuitionApplicant_TuitionApplicantLK all repeat it.
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.PupilID
        End Get
    End Property
    ''' <summary>
    ''' The override key is "TuitionApplicant_PupilID" and the language key is "PupilID", with
    ''' "Pupil ID" as the default text.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_PupilID", label) = True Then
            Else
                label = XperiosLanguage.GetLanguageString("PupilID", "Pupil ID")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' Unlike the HireSubsidy fields, this getter reads its own value property in AddRecord mode,
    ''' so whether the field is shown depends on the data as well as on the mode.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_PupilID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_PupilID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    
                    Select Case ViewMode
                        Case EditModeEnum.AddRecord
                            If TuitionApplicant_PupilID Is Nothing Then Return False Else Return True
                        Case EditModeEnum.EditRecord
                            Return True
                        Case EditModeEnum.ViewRecord
                            Return True
                        Case Else
                            Return True
                    End Select
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Booker follows the PupilID shape: a nullable Guid taken from
    ''' TuitionApplicant_TuitionApplicantLK, with Nothing when that object is missing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Booker")>
    Public ReadOnly Property TuitionApplicant_Booker As Guid?
        Get
            ' The same fixed Guid is returned in design mode, so the AddRecord check on this field
            ' also shows it there.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.Booker
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Booker_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_Booker", label) = True Then
            Else
                label = XperiosLanguage.GetLanguageString("Booker", "Booker")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Booker_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Booker")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    
                    Select Case ViewMode
                        Case EditModeEnum.AddRecord
                            ' In AddRecord mode this is hidden whenever TuitionApplicant_Booker is
                            ' Nothing, whether the object is absent or its Booker member is
                            ' Nothing. Edit and view modes always show it.
                            If TuitionApplicant_Booker Is Nothing Then Return False Else Return True
                        Case EditModeEnum.EditRecord
                            Return True
                        Case EditModeEnum.ViewRecord
                            Return True
                        Case Else
                            Return True
                    End Select
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This property is a non-nullable Guid, unlike PupilID and Booker, so it can never report
    ''' Nothing to its caller.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ServiceType")>
    Public ReadOnly Property TuitionApplicant_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' For a Guid return type, Return Nothing gives the default Guid value. A missing
            ' object therefore cannot be told apart from a stored default Guid.
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.ServiceType
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ServiceType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_ServiceType", label) = True Then
            Else
                label = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' There is no AddRecord presence check for this field, which fits the type: a non-nullable
    ''' Guid would never compare as Nothing with Is. Only the override can hide it.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ServiceType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    
                    Select Case ViewMode
                        Case EditModeEnum.AddRecord
                            Return True
                        Case EditModeEnum.EditRecord
                            Return True
                        Case EditModeEnum.ViewRecord
                            Return True
                        Case Else
                            Return True
                    End Select
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VenueContactID is also a non-nullable Guid, with the same default-value behaviour as
    ''' ServiceType when TuitionApplicant_TuitionApplicantLK is absent.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "VenueContactID")>
    Public ReadOnly Property TuitionApplicant_VenueContactID As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Returning Nothing here produces the default Guid, not a null, so downstream bindings
            ' always receive a Guid.
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.VenueContactID
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_VenueContactID_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_VenueContactID", label) = True Then
            Else
                label = XperiosLanguage.GetLanguageString("VenueContactID", "Venue Contact ID")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' As with ServiceType, every ViewMode returns True, so without an override this field is shown
    ''' even when the value is the default Guid.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_VenueContactID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_VenueContactID")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    
                    Select Case ViewMode
                        Case EditModeEnum.AddRecord
                            Return True
                        Case EditModeEnum.EditRecord
                            Return True
                        Case EditModeEnum.ViewRecord
                            Return True
                        Case Else
                            Return True
                    End Select
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Debtor is a nullable Guid, so it supports the presence-based AddRecord rule used below.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Debtor")>
    Public ReadOnly Property TuitionApplicant_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.Debtor
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Debtor_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_Debtor", label) = True Then
            Else
                label = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Debtor_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Debtor")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    
                    Select Case ViewMode
                        Case EditModeEnum.AddRecord
                            ' In AddRecord mode the field is hidden while TuitionApplicant_Debtor
                            ' is Nothing, for example before TuitionApplicant_TuitionApplicantLK
                            ' is available.
                            If TuitionApplicant_Debtor Is Nothing Then Return False Else Return True
                        Case EditModeEnum.EditRecord
                            Return True
                        Case EditModeEnum.ViewRecord
                            Return True
                        Case Else
                            Return True
                    End Select
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' ActivityPlan is read the same way as Debtor, and a missing
    ''' TuitionApplicant_TuitionApplicantLK object gives Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ActivityPlan")>
    Public ReadOnly Property TuitionApplicant_ActivityPlan As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.ActivityPlan
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityPlan_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_ActivityPlan", label) = True Then
            Else
                label = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ActivityPlan")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    
                    Select Case ViewMode
                        Case EditModeEnum.AddRecord
                            ' In AddRecord mode the field shows only once
                            ' TuitionApplicant_ActivityPlan has a value. Other modes show it
                            ' unconditionally.
                            If TuitionApplicant_ActivityPlan Is Nothing Then Return False Else Return True
                        Case EditModeEnum.EditRecord
                            Return True
                        Case EditModeEnum.ViewRecord
                            Return True
                        Case Else
                            Return True
                    End Select
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' This is a non-nullable DateTime, so an absent value is represented by DateTime's default
    ''' value rather than by Nothing.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ApplicationDateTime")>
    Public ReadOnly Property TuitionApplicant_ApplicationDateTime As DateTime
        Get
            ' The string literal is turned into a DateTime by Visual Basic's implicit
            ' String-to-Date conversion when the getter runs, so it is parsed at that point rather
            ' than declared as a Date constant.
            If Bootstrapper.IsDesignMode Then Return ("01-Jan-2000")
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.ApplicationDateTime
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Formatted As String
        Get
            Dim Ret As String = ""
            ' If UserGetFormattedValue returns True, Ret is returned as it stands after the call,
            ' and the fixed format below is skipped.
            If UserGetFormattedValue("TuitionApplicant_ApplicationDateTime", Ret) = True Then
            Else
                ' The pattern gives a two-digit day, the abbreviated month name and a two-digit
                ' year, joined by hyphens. The month name comes from the current thread's UI
                ' culture, not from its formatting culture. With no
                ' TuitionApplicant_TuitionApplicantLK object, the default DateTime is formatted.
                Ret = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", TuitionApplicant_ApplicationDateTime)
            End If
            Return Ret
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_ApplicationDateTime", label) = True Then
            Else
                label = XperiosLanguage.GetLanguageString("ApplicationDateTime", "Application Date Time")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' The override key is "TuitionApplicant_ApplicationDateTime". The custom branch depends on
    ''' whether a real date is present.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ApplicationDateTime_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ApplicationDateTime")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    
                    Select Case ViewMode
                        Case EditModeEnum.AddRecord
                            ' Comparing a DateTime with = Nothing tests for DateTime's default
                            ' value. In AddRecord mode the field is therefore hidden both when
                            ' TuitionApplicant_TuitionApplicantLK is missing and when the stored
                            ' date equals that default.
                            If TuitionApplicant_ApplicationDateTime = Nothing Then Return False Else Return True
                        Case EditModeEnum.EditRecord
                            Return True
                        Case EditModeEnum.ViewRecord
                            Return True
                        Case Else
                            Return True
                    End Select
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The attribute records MaxLength:=20 for this column. This getter itself does not truncate or
    ''' check the length of the returned string.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ApplicationRef", MaxLength:=20)>
    Public ReadOnly Property TuitionApplicant_ApplicationRef As String
        Get
            ' Design mode returns a fixed literal string without reading
            ' TuitionApplicant_TuitionApplicantLK. That string is not empty, so the AddRecord
            ' check shows the field.
            If Bootstrapper.IsDesignMode Then Return "(ApplicationRef Value)"
            ' A missing object gives a Nothing string here, not an empty one. Callers that
            ' concatenate should allow for Nothing.
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.ApplicationRef
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_ApplicationRef_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_ApplicationRef", label) = True Then
            Else
                label = XperiosLanguage.GetLanguageString("ApplicationRef", "Application Ref")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' This check uses string equality rather than Is Nothing, so it covers both missing and blank
    ''' references.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ApplicationRef_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_ApplicationRef")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    
                    Select Case ViewMode
                        Case EditModeEnum.AddRecord
                            ' In Visual Basic, = "" is also True for a Nothing string. An absent
                            ' TuitionApplicant_TuitionApplicantLK object and an empty
                            ' ApplicationRef both hide the field in AddRecord mode, while any
                            ' non-empty text shows it.
                            If TuitionApplicant_ApplicationRef = "" Then Return False Else Return True
                        Case EditModeEnum.EditRecord
                            Return True
                        Case EditModeEnum.ViewRecord
                            Return True
                        Case Else
                            Return True
                    End Select
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Status is a one-character code, as MaxLength:=1 on the attribute records. Its text form is
    ''' produced by TuitionApplicant_Status_Formatted below.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Status", MaxLength:=1)>
    Public ReadOnly Property TuitionApplicant_Status As String
        Get
            ' In design mode the code is "A", which the formatted property turns into "Active".
            If Bootstrapper.IsDesignMode Then Return "A"
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.Status
        End Get
    End Property
    ''' <summary>
    ''' An override from UserGetFormattedValue takes priority. Otherwise the one-letter code is
    ''' mapped to fixed English text, which is not passed through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Formatted As String
        Get
            Dim Ret As String = ""
            ' When this call returns True, Ret is used as-is and the code table below is skipped
            ' entirely.
            If UserGetFormattedValue("TuitionApplicant_Status", Ret) = True Then
            Else
                ' A Nothing status gives an empty string before the Select Case, so a missing
                ' TuitionApplicant_TuitionApplicantLK object shows as blank.
                If TuitionApplicant_Status Is Nothing Then
                    Ret = ""
                Else
                    ' The mapping works case by case. For example, "O" gives "Offered" and "Q"
                    ' gives "Waiting Schedule", while "W" gives "Waiting List". Thirteen codes are
                    ' listed in all.
                    Select Case TuitionApplicant_Status
                        Case "A"
                            Ret = "Active"
                        Case "C"
                            Ret = "Cancelled Application"
                        Case "D"
                            Ret = "Offer Declined"
                        Case "E"
                            Ret = "Evaluating"
                        Case "L"
                            Ret = "Considering"
                        Case "M"
                            Ret = "Modification Requested"
                        Case "O"
                            Ret = "Offered"
                        Case "Q"
                            Ret = "Waiting Schedule"
                        Case "R"
                            Ret = "Requested Cancellation"
                        Case "T"
                            Ret = "Teacher Accepted"
                        Case "V"
                            Ret = "Validation Required"
                        Case "W"
                            Ret = "Waiting List"
                        Case "Z"
                            Ret = "Progressing"
                        ' Any code not listed, such as "X", or an empty string, gives "". An
                        ' unknown status therefore displays as blank rather than raising an error.
                        Case Else
                            Ret = ""
                    End Select
                End If
            End If
            Return Ret
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_Status_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_Status", label) = True Then
            Else
                label = XperiosLanguage.GetLanguageString("Status", "Status")
            End If
            Return label
        End Get
    End Property
    ''' <summary>
    ''' The override key is "TuitionApplicant_Status". The AddRecord branch tests the code with
    ''' string equality.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    
                    Select Case ViewMode
                        Case EditModeEnum.AddRecord
                            ' As with ApplicationRef, = "" matches both Nothing and an empty code.
                            ' In AddRecord mode the field shows only once a status code such as
                            ' "A" is present.
                            If TuitionApplicant_Status = "" Then Return False Else Return True
                        Case EditModeEnum.EditRecord
                            Return True
                        Case EditModeEnum.ViewRecord
                            Return True
                        Case Else
                            Return True
                    End Select
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The per-status visibility getters have no ViewMode switch and never read
    ''' TuitionApplicant_Status. Without an override, each of them returns True whatever the current
    ''' code is.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Active_Visible As Boolean
        Get
            ' Each of these getters differs only in its override key, here
            ' "TuitionApplicant_Status_Active". Hiding one status means setting Hide for that key.
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Active")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    Return True
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key is "TuitionApplicant_Status_Cancelled". Without an override this getter returns
    ''' True, as do its siblings.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Cancelled_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Cancelled")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    Return True
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key is "TuitionApplicant_Status_OfferDeclined". Hide and Show are fixed overrides;
    ''' Notspecified returns True.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_OfferDeclined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_OfferDeclined")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    Return True
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key is "TuitionApplicant_Status_Evaluating", and it follows the same three-way outcome
    ''' as the other per-status getters.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Evaluating_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Evaluating")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    Return True
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key is "TuitionApplicant_Status_Considering". Any unexpected enum value gives False.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Considering_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Considering")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    Return True
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key is "TuitionApplicant_Status_ModificationRequested", resolved the same way as the
    ''' other per-status keys.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_ModificationRequested_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_ModificationRequested")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    Return True
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key string here is "TuitionApplicant_Status_OfferPlaced". It does not reuse the
    ''' "Offered" wording from the code table.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_OfferPlaced_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_OfferPlaced")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    Return True
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key string here is "TuitionApplicant_Status_QueuedToSchedule". It is independent of the
    ''' "Waiting Schedule" text used for code "Q".
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_QueuedToSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_QueuedToSchedule")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    Return True
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key is "TuitionApplicant_Status_RequestedCancellation". Notspecified returns True.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_RequestedCancellation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_RequestedCancellation")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    Return True
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key is "TuitionApplicant_Status_TeacherAccepted", resolved like the other per-status
    ''' keys.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_TeacherAccepted_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_TeacherAccepted")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    Return True
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key is "TuitionApplicant_Status_ValidationRequired". Notspecified returns True.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_ValidationRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_ValidationRequired")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    Return True
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key string here is "TuitionApplicant_Status_Waiting", matched exactly as written when
    ''' the override is checked.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Waiting_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Waiting")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    Return True
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key is "TuitionApplicant_Status_Progressing", and it is the last of the per-status
    ''' switches, each resolved the same way.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Status_Progressing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_Status_Progressing")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    Return True
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property
    ''' <summary>
    ''' InterestSource is a nullable Guid read like PupilID, giving Nothing when
    ''' TuitionApplicant_TuitionApplicantLK is absent.
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "InterestSource")>
    Public ReadOnly Property TuitionApplicant_InterestSource As Guid?
        Get
            ' The fixed design-mode Guid is not Nothing, so this field passes the AddRecord
            ' presence check in design mode.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If TuitionApplicant_TuitionApplicantLK Is Nothing Then Return Nothing
            Return TuitionApplicant_TuitionApplicantLK.InterestSource
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_InterestSource_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("TuitionApplicant_InterestSource", label) = True Then
            Else
                label = XperiosLanguage.GetLanguageString("InterestSource", "Interest Source")
            End If
            Return label
        End Get
    End Property
    Public ReadOnly Property TuitionApplicant_InterestSource_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TuitionApplicant_InterestSource")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False '--Fixed Hide
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True '--Fixed Show
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    '--Custom Visibility Logic
                    
                    Select Case ViewMode
                        Case EditModeEnum.AddRecord
                            ' In AddRecord mode the field stays hidden until
                            ' TuitionApplicant_InterestSource has a value. Edit, view and any
                            ' other mode show it unless the override says Hide.
                            If TuitionApplicant_InterestSource Is Nothing Then Return False Else Return True
                        Case EditModeEnum.EditRecord
                            Return True
                        Case EditModeEnum.ViewRecord
                            Return True
                        Case Else
                            Return True
                    End Select
    '--End Custom Visibility Logic

                Case Else
                    Return False '--To stop .net giving a warning if all enums are not covered
            End Select
        End Get
    End Property

End Class
