' Wraps one Contact_SelectSchoolDashboardActions_DiaryIDModel row as a list item view model. Each
' field is exposed for binding along with a label, a visibility flag and a tooltip, and the two
' date fields also get a formatted string. Outside design mode, the constructor links the item to
' its parent collection and can add it to that collection's VmList. Getters read through ItemModel
' and return placeholder values in design mode. Setters write through ChangePropertyValue and
' raise notifications only when it reports True, and parent view models are reached through the
' parent collection.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Public Class Contact_SelectSchoolDashboardActions_DiaryIDViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' ParentCollection and Attach are applied only outside design mode, so a design-time instance
    ''' has no parent and is not added to any list.
    ''' </summary>
    Public Sub New(ParentCollection As Contact_SelectSchoolDashboardActions_DiaryIDViewModelCollection, Attach As Boolean)
        If Bootstrapper.IsDesignMode = False Then
            ' Must come before the Add below, because ParentCollection reads back
            ' ParentListCollection and would be Nothing otherwise.
            Me.ParentListCollection = ParentCollection
            Me.Attached = Attach
            ' With Attach False the item keeps its parent link but does not appear in the parent's
            ' VmList.
            If Attach = True Then Me.ParentCollection.VmList.Add(Me)
        End If

        ' Set in both modes, before InitialiseViewModel and DefineMenuToolBar run.
        Me.ItemTypeDsc = "Contact_SelectSchoolDashboardActions_DiaryIDs"

        InitialiseViewModel()
        DefineMenuToolBar()
    End Sub

    Public ReadOnly Property ParentCollection As Contact_SelectSchoolDashboardActions_DiaryIDViewModelCollection
        Get
            Return Me.ParentListCollection
        End Get
    End Property


    ''' <summary>
    ''' Typed view over ItemModelBase. Every field getter and setter below goes through this
    ''' property, so a Nothing model makes getters return defaults and setters do nothing.
    ''' </summary>
    Public Property ItemModel As Contact_SelectSchoolDashboardActions_DiaryIDModel
        Get
            Return Me.ItemModelBase
        End Get
        Set(value As Contact_SelectSchoolDashboardActions_DiaryIDModel)
            Me.ItemModelBase = value
        End Set
    End Property


#Region "Properties Root"

    ''' <summary>
    ''' The attribute records the source table, the column and a 100-character maximum length for
    ''' this field.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public Property ActivityPlanDsc() As String
        Get
            ' Design mode returns a fixed placeholder text so the field shows something without a
            ' model.
            If Bootstrapper.IsDesignMode = True Then Return "(ActivityPlanDsc Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.ActivityPlanDsc
        End Get
        Set(value As String)
            ' A Nothing value is ignored, so this field cannot be cleared to Nothing from here,
            ' but an empty string is still written.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim TempValue As String = Me.ItemModel.ActivityPlanDsc
            ' ChangePropertyValue receives the model field, the new value and the property name.
            ' The notification is raised only when it returns True.
            If Me.ChangePropertyValue(Me.ItemModel.ActivityPlanDsc, value, "ActivityPlanDsc") = True Then
                RaisePropertyChanged("ActivityPlanDsc")
            End If
        End Set
    End Property
    Public ReadOnly Property ActivityPlanDsc_Label() As String
        Get
            Dim UserLabel As String = ""

            ' If UserGetLabelDsc returns False, the label falls back to XperiosLanguage with
            ' "Activity Plan" as the default text. Otherwise UserLabel is returned as the call
            ' left it.
            If UserGetLabelDsc("ActivityPlanDsc", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")

            End If

            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ActivityPlanDsc_Visible() As Boolean
        Get
            ' IsNever hides and IsAlways shows regardless of the value. IsUserDefined depends on
            ' ViewMode, and any other result hides.
            Select Case UserCodeCheckVisibility("ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsNever : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsUserDefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AllDataFields Then
                        ' In AllDataFields mode an empty field is hidden. In VB a Nothing string
                        ' also equals "", so a missing model or missing text hides it too.
                        If ActivityPlanDsc = "" Then Return False

                        Return True
                    Else
                        ' In every other view mode the field stays visible even when empty.
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ActivityPlanDsc_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ActivityPlanDsc")
            ' In VB a Nothing tooltip also compares equal to "", so both cases fall back to the
            ' generic "Enter ..." text.
            If ToolTip = "" Then ToolTip = "Enter ActivityPlanDsc"

            Return ToolTip
        End Get
    End Property

    <VSEditor("", "ContactID")>
    Public Property ContactID() As Guid?
        Get
            ' Design mode returns the all-zero Guid as a placeholder.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            If ItemModel Is Nothing Then Return Nothing
            ' A missing model and a model with no ContactID both give Nothing, which
            ' ContactID_Visible treats as empty.
            If ItemModel.ContactID Is Nothing Then Return Nothing

            Return Me.ItemModel.ContactID
        End Get
        Set(value As Guid?)
            ' Unlike the string setters, Nothing is accepted here, so the nullable ContactID can
            ' be cleared.
            If ItemModel Is Nothing Then Return
            Dim TempValue As Guid? = Me.ItemModel.ContactID
            If Me.ChangePropertyValue(Me.ItemModel.ContactID, value, "ContactID") = True Then
                RaisePropertyChanged("ContactID")
            End If
        End Set
    End Property
    Public ReadOnly Property ContactID_Label() As String
        Get
            Dim UserLabel As String = ""

            If UserGetLabelDsc("ContactID", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")

            End If

            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property ContactID_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ContactID")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsNever : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsUserDefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AllDataFields Then
                        ' A Nothing ContactID hides the field only in AllDataFields mode.
                        If ContactID Is Nothing Then Return False

                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ContactID_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("ContactID")
            If ToolTip = "" Then ToolTip = "Enter ContactID"

            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' The formatted text is the user-defined value when UserGetFormattedValue returns True.
    ''' Otherwise the date is formatted as two-digit day, abbreviated month name and two-digit year,
    ''' using the current UI culture.
    ''' </summary>
    Public ReadOnly Property CustomerDisputed_Formatted() As String
        Get
            Dim UserFormatted As String = ""

            If UserGetFormattedValue("CustomerDisputed", UserFormatted) = False Then
                ' When CustomerDisputed is Nothing and no user format exists, the result stays an
                ' empty string rather than Nothing.
                If CustomerDisputed Is Nothing = False Then
                    UserFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", CustomerDisputed)
                End If
            End If
            Return UserFormatted
        End Get
    End Property
    ''' <summary>
    ''' The attribute ties this nullable date to the CustomerDisputed column of tblDiary.
    ''' </summary>
    <VSEditor("tblDiary", "CustomerDisputed")>
    Public Property CustomerDisputed() As DateTime?
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")

            If ItemModel Is Nothing Then Return Nothing
            If ItemModel.CustomerDisputed Is Nothing Then Return Nothing

            Return Me.ItemModel.CustomerDisputed
        End Get
        Set(value As DateTime?)
            ' Nothing is a valid value here and clears the date in the model.
            If ItemModel Is Nothing Then Return
            Dim TempValue As DateTime? = Me.ItemModel.CustomerDisputed
            If Me.ChangePropertyValue(Me.ItemModel.CustomerDisputed, value, "CustomerDisputed") = True Then
                RaisePropertyChanged("CustomerDisputed")
                ' CustomerDisputed_Formatted is derived from this value, so it needs its own
                ' notification or bound text would stay stale.
                RaisePropertyChanged("CustomerDisputed_Formatted")
            End If
        End Set
    End Property
    Public ReadOnly Property CustomerDisputed_Label() As String
        Get
            Dim UserLabel As String = ""

            If UserGetLabelDsc("CustomerDisputed", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("CustomerDisputed", "Customer Disputed")

            End If

            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property CustomerDisputed_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerDisputed")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsNever : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsUserDefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AllDataFields Then
                        ' In AllDataFields mode a Nothing date hides the field. Other modes always
                        ' show it.
                        If CustomerDisputed Is Nothing Then Return False

                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CustomerDisputed_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("CustomerDisputed")
            If ToolTip = "" Then ToolTip = "Enter CustomerDisputed"

            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a 1000-character maximum length for the dispute reason column in
    ''' tblDiary.
    ''' </summary>
    <VSEditor("tblDiary", "CustomerDisputedReason", MaxLength:=1000)>
    Public Property CustomerDisputedReason() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(CustomerDisputedReason Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.CustomerDisputedReason
        End Get
        Set(value As String)
            ' As with the other string fields, Nothing is ignored and only non-null text reaches
            ' the model.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim TempValue As String = Me.ItemModel.CustomerDisputedReason
            If Me.ChangePropertyValue(Me.ItemModel.CustomerDisputedReason, value, "CustomerDisputedReason") = True Then
                RaisePropertyChanged("CustomerDisputedReason")
            End If
        End Set
    End Property
    Public ReadOnly Property CustomerDisputedReason_Label() As String
        Get
            Dim UserLabel As String = ""

            If UserGetLabelDsc("CustomerDisputedReason", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("CustomerDisputedReason", "Customer Disputed Reason")

            End If

            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property CustomerDisputedReason_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("CustomerDisputedReason")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsNever : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsUserDefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AllDataFields Then
                        ' An empty or Nothing reason hides the field only in AllDataFields mode.
                        If CustomerDisputedReason = "" Then Return False

                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property CustomerDisputedReason_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("CustomerDisputedReason")
            If ToolTip = "" Then ToolTip = "Enter CustomerDisputedReason"

            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' DiaryID is a non-nullable Guid, so an absent value shows up as the all-zero Guid rather than
    ''' Nothing.
    ''' </summary>
    <VSEditor("tblDiary", "DiaryID")>
    Public Property DiaryID() As Guid
        Get
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' Returning Nothing from a Guid property yields the all-zero Guid, not a null.
            If ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.DiaryID
        End Get
        Set(value As Guid)
            If ItemModel Is Nothing Then Return
            Dim TempValue As Guid = Me.ItemModel.DiaryID
            ' Any Guid, the all-zero one included, is passed on to ChangePropertyValue.
            If Me.ChangePropertyValue(Me.ItemModel.DiaryID, value, "DiaryID") = True Then
                RaisePropertyChanged("DiaryID")
            End If
        End Set
    End Property
    Public ReadOnly Property DiaryID_Label() As String
        Get
            Dim UserLabel As String = ""

            If UserGetLabelDsc("DiaryID", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("DiaryID", "Diary ID")

            End If

            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property DiaryID_Visible() As Boolean
        Get
            ' IsNever hides and IsAlways shows. Under IsUserDefined every ViewMode branch returns
            ' True, so the Guid's value never hides this field.
            Select Case UserCodeCheckVisibility("DiaryID")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsNever : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsUserDefined
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.AllDataFields : Return True
                        Case TortenixCoreEnums.ViewModeEnum.AllDataFields : Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property DiaryID_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("DiaryID")
            If ToolTip = "" Then ToolTip = "Enter DiaryID"

            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a 30-character maximum length for the FirstName column of tblContact.
    ''' </summary>
    <VSEditor("tblContact", "FirstName", MaxLength:=30)>
    Public Property FirstName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(FirstName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.FirstName
        End Get
        Set(value As String)
            ' A Nothing first name is ignored, and an empty string is written through.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim TempValue As String = Me.ItemModel.FirstName
            If Me.ChangePropertyValue(Me.ItemModel.FirstName, value, "FirstName") = True Then
                RaisePropertyChanged("FirstName")
            End If
        End Set
    End Property
    Public ReadOnly Property FirstName_Label() As String
        Get
            Dim UserLabel As String = ""

            If UserGetLabelDsc("FirstName", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("FirstName", "First Name")

            End If

            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property FirstName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("FirstName")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsNever : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsUserDefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AllDataFields Then
                        ' In AllDataFields mode a blank or Nothing first name hides the field.
                        If FirstName = "" Then Return False

                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property FirstName_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("FirstName")
            If ToolTip = "" Then ToolTip = "Enter FirstName"

            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same 30-character limit as FirstName, recorded against the LastName column of tblContact.
    ''' </summary>
    <VSEditor("tblContact", "LastName", MaxLength:=30)>
    Public Property LastName() As String
        Get
            If Bootstrapper.IsDesignMode = True Then Return "(LastName Value)"
            If ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.LastName
        End Get
        Set(value As String)
            ' A Nothing last name is ignored, and an empty string is written through.
            If value Is Nothing Then Return
            If ItemModel Is Nothing Then Return
            Dim TempValue As String = Me.ItemModel.LastName
            If Me.ChangePropertyValue(Me.ItemModel.LastName, value, "LastName") = True Then
                RaisePropertyChanged("LastName")
            End If
        End Set
    End Property
    Public ReadOnly Property LastName_Label() As String
        Get
            Dim UserLabel As String = ""

            If UserGetLabelDsc("LastName", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("LastName", "Last Name")

            End If

            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property LastName_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("LastName")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsNever : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsUserDefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AllDataFields Then
                        ' In AllDataFields mode a blank or Nothing last name hides the field.
                        If LastName = "" Then Return False

                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property LastName_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("LastName")
            If ToolTip = "" Then ToolTip = "Enter LastName"

            Return ToolTip
        End Get
    End Property

    <VSEditor("tblDiary", "SessionNo")>
    Public Property SessionNo() As Integer
        Get
            ' Design mode returns 1 as a placeholder session number.
            If Bootstrapper.IsDesignMode = True Then Return 1

            ' Nothing converts to 0 for an Integer, so a missing model reads as session 0.
            If ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.SessionNo
        End Get
        Set(value As Integer)
            ' No range check is made, so zero and negative numbers go straight to
            ' ChangePropertyValue.
            If ItemModel Is Nothing Then Return
            Dim TempValue As Integer = Me.ItemModel.SessionNo
            If Me.ChangePropertyValue(Me.ItemModel.SessionNo, value, "SessionNo") = True Then
                RaisePropertyChanged("SessionNo")
            End If
        End Set
    End Property
    Public ReadOnly Property SessionNo_Label() As String
        Get
            Dim UserLabel As String = ""

            If UserGetLabelDsc("SessionNo", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("SessionNo", "Session No")

            End If

            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property SessionNo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("SessionNo")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsNever : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsUserDefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AllDataFields Then
                        ' Zero counts as empty. With no model the getter also gives 0, so the
                        ' field is hidden in AllDataFields mode.
                        If SessionNo = 0 Then Return False

                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SessionNo_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("SessionNo")
            If ToolTip = "" Then ToolTip = "Enter SessionNo"

            Return ToolTip
        End Get
    End Property

    ''' <summary>
    ''' Same format as CustomerDisputed_Formatted, but StartDateTime is not nullable. Without a user
    ''' format it always yields text, even for the minimum date.
    ''' </summary>
    Public ReadOnly Property StartDateTime_Formatted() As String
        Get
            Dim UserFormatted As String = ""

            If UserGetFormattedValue("StartDateTime", UserFormatted) = False Then
                UserFormatted = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", StartDateTime)
            End If
            Return UserFormatted
        End Get
    End Property
    <VSEditor("tblDiary", "StartDateTime")>
    Public Property StartDateTime() As DateTime
        Get
            If Bootstrapper.IsDesignMode = True Then Return CDate("01-Jan-2000")

            ' Nothing converts to Date.MinValue for a DateTime, which StartDateTime_Visible treats
            ' as empty.
            If ItemModel Is Nothing Then Return Nothing
            Return Me.ItemModel.StartDateTime
        End Get
        Set(value As DateTime)
            ' Without a model the assignment is dropped silently, and no notification is raised.
            If ItemModel Is Nothing Then Return
            Dim TempValue As DateTime = Me.ItemModel.StartDateTime
            ' The value is wrapped as a nullable DateTime before being handed to
            ' ChangePropertyValue along with the model field.
            If Me.ChangePropertyValue(Me.ItemModel.StartDateTime, New DateTime?(value), "StartDateTime") = True Then
                RaisePropertyChanged("StartDateTime")
                ' Raised together with StartDateTime so bound formatted text refreshes in step
                ' with the raw value.
                RaisePropertyChanged("StartDateTime_Formatted")
            End If
        End Set
    End Property
    Public ReadOnly Property StartDateTime_Label() As String
        Get
            Dim UserLabel As String = ""

            If UserGetLabelDsc("StartDateTime", UserLabel) = False Then
                UserLabel = XperiosLanguage.GetLanguageString("StartDateTime", "Start Date Time")

            End If

            Return UserLabel
        End Get
    End Property
    Public ReadOnly Property StartDateTime_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("StartDateTime")
                Case TortenixCoreEnums.CheckVisibilityEnum.IsNever : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.IsAlways : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.IsUserDefined
                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.AllDataFields Then
                        ' Date.MinValue stands for no date. It is what the getter returns without
                        ' a model, so such rows are hidden in AllDataFields mode.
                        If StartDateTime = Date.MinValue Then Return False

                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property StartDateTime_ToolTip() As String
        Get
            Dim ToolTip As String = UserDefinedToolTip("StartDateTime")
            If ToolTip = "" Then ToolTip = "Enter StartDateTime"

            Return ToolTip
        End Get
    End Property
#End Region

#Region "Properties Parent"


    ''' <summary>
    ''' Delegates to the parent collection. This is Nothing when no collection was linked, which the
    ''' constructor allows in design mode.
    ''' </summary>
    Public ReadOnly Property ParentUpdateableViewModel As IUpdateableViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentUpdateableViewModel
        End Get
    End Property

    ''' <summary>
    ''' Same delegation as ParentUpdateableViewModel, here for the container view model.
    ''' </summary>
    Public ReadOnly Property ParentContainerViewModel As IContainerViewModel
        Get
            If ParentCollection Is Nothing Then Return Nothing
            Return ParentCollection.ParentContainerViewModel
        End Get
    End Property
#End Region
End Class
