' Exposes the activity rate record's four stored fields to a bound form, each as a value property
' with label, visibility and tooltip companions, plus caption text for the two single-letter code
' fields. Getters read from the loaded ItemModel first, then from the lookup view model, and
' return fixed sample values in design mode. Setters write through ChangePropertyValue into
' ItemModel, raise change notifications (including the dependent caption), and then always report
' the prior value to PropertyModified. Each companion property asks a User* hook first and falls
' back to a built-in default only when the hook supplies nothing. DisplayName and AbbrvDsc use the
' same layering: hook, then lookup view model, then values derived from the description.
Option Explicit On
Option Strict On

Imports Zendevio.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.Models
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core

Partial Public Class ActivityRateViewModel
    Inherits RecordCardBaseViewModel(Of Tortenix.Models.ActivityRateModel) 

#Region "Properties ============================================================================="

#Region "DataModel Properties ============================================================================="

    ''' <summary>
    ''' The VSEditor attribute ties the property to the tblActivityRate table and its column; on the
    ''' string fields it also carries a MaxLength (50 for the description, 1 for each code field).
    ''' </summary>
    <Tortenix.Core.VSEditor("tblActivityRate", "ActivityRate")>
    Public Property ActivityRate As Guid
        Get
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")    
            ' Values resolve in order: the full ItemModel when a record is loaded, otherwise the
            ' lighter lookup row; with neither, Return Nothing yields the structure's default
            ' value.
            If ItemModel IsNot Nothing Then Return ItemModel.ActivityRate
            ' The lookup row stores the record key under the name "ID", not "ActivityRate", so the
            ' key is read through NameOf(ID).
            If LKActivityRateViewModel IsNot Nothing Then Return LKActivityRateViewModel.GetValue(Of Guid)(NameOf(ID))
            Return Nothing 
        End Get
        Set(ByVal Value As Guid)
            ' The setter dereferences ItemModel directly, so a record must be loaded before
            ' assigning; the old value is captured before ChangePropertyValue overwrites the
            ' field.
            Dim OrigValue As Guid = ItemModel.ActivityRate
            If ChangePropertyValue(ItemModel.ActivityRate, Value, NameOf(ActivityRate))
                RaisePropertyChanged(NameOf(ActivityRate))
            End If
            ' PropertyModified runs whether or not the value actually changed, receiving the
            ' pre-assignment value for comparison.
            PropertyModified(NameOf(ActivityRate), OrigValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRate_Label As String
        Get
            Dim retVal As String = ""  
            ' UserGetLabelDsc fills retVal by reference and returns True when a hook supplies a
            ' label; otherwise the text comes from EnsembleViewModel.GetTextString keyed by the
            ' property name, with the literal as default.
            If Not UserGetLabelDsc(NameOf(ActivityRate), retVal) Then retVal = EnsembleViewModel.GetTextString(NameOf(ActivityRate),"Activity Rate")
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Visible As Boolean
        Get
            ' Hidden maps to False and Visible to True; Conditional decides by the current view
            ' mode.
            Select Case UserCodeCheckVisibility(NameOf(ActivityRate))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        Return True
                    Else
                        Return True
                    End If
            End Select
            ' Any visibility value not matched by a Case falls through to hidden.
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip(NameOf(ActivityRate))
            ' An empty hook result produces a default built from the property name, e.g. "Enter
            ' ActivityRate".
            If ToolTip = "" Then Return $"Enter {NameOf(ActivityRate)}"
            Return ToolTip
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=50)>
    Public Property ActivityRateDsc As String
        Get
            ' Design mode shows the placeholder "(ActivityRateDsc Value)" so the designer has
            ' visible text to lay out.
            If Bootstrapper.isDesignMode Then Return $"({NameOf(ActivityRateDsc)} Value)"  
            If ItemModel IsNot Nothing Then Return ItemModel.ActivityRateDsc
            If LKActivityRateViewModel IsNot Nothing Then Return LKActivityRateViewModel.GetValue(Of String)(NameOf(ActivityRateDsc))
            Return Nothing 
        End Get
        Set(ByVal Value As String)
            ' Assigning Nothing is ignored entirely: no change, no notification and no
            ' PropertyModified call, so the description can be cleared only by assigning "".
            If Value Is Nothing Then Return
            Dim OrigValue As String = ItemModel.ActivityRateDsc
            If ChangePropertyValue(ItemModel.ActivityRateDsc, Value, NameOf(ActivityRateDsc))
                RaisePropertyChanged(NameOf(ActivityRateDsc))
            End If
            PropertyModified(NameOf(ActivityRateDsc), OrigValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRateDsc_Label As String
        Get
            Dim retVal As String = ""  
            If Not UserGetLabelDsc(NameOf(ActivityRateDsc), retVal) Then retVal = EnsembleViewModel.GetTextString(NameOf(ActivityRateDsc),"Activity Rate")
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRateDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' In Edit mode a Conditional description is hidden when empty; VB string
                        ' comparison treats Nothing as equal to "", so a missing value hides it as
                        ' well.
                        If ActivityRateDsc = "" Then Return False
                        Return True
                    Else
                        ' Outside Edit mode a Conditional field is shown even when empty.
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRateDsc_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip(NameOf(ActivityRateDsc))
            If ToolTip = "" Then Return $"Enter {NameOf(ActivityRateDsc)}"
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property ActivityRateType_Formatted As String
        Get
            Dim retVal = ""
            ' A hook that returns True supplies the caption itself; otherwise the stored code is
            ' mapped here, e.g. "H" gives "Instrument Hire".
            If Not UserGetFormattedValue(NameOf(ActivityRateType), retVal) = True Then
                ' A Nothing code returns "" before the Select Case is reached.
                If ActivityRateType Is Nothing Then Return ""
                ' Select Case on strings compares with binary (case-sensitive) rules, since no
                ' Option Compare is set, so "h" falls to Case Else and yields "".
                Select Case ActivityRateType
                Case "C"
                    retVal = "School Charge for Time"
                Case "D"
                    retVal = "Charge to Payer"
                Case "G"
                    retVal = "Group Membership"
                Case "H"
                    retVal = "Instrument Hire"
                Case "P"
                    retVal = "Schoole Charge per Pupil"
                Case Else
                    retVal = ""
                End Select
            End If
            Return retVal
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public Property ActivityRateType As String
        Get
            ' The design-time code "C" makes the designer show the "School Charge for Time"
            ' caption.
            If Bootstrapper.isDesignMode Then Return "C"    
            If ItemModel IsNot Nothing Then Return ItemModel.ActivityRateType
            If LKActivityRateViewModel IsNot Nothing Then Return LKActivityRateViewModel.GetValue(Of String)(NameOf(ActivityRateType))
            Return Nothing 
        End Get
        Set(ByVal Value As String)
            ' As with the description, Nothing is ignored and leaves the stored code untouched.
            If Value Is Nothing Then Return
            Dim OrigValue As String = ItemModel.ActivityRateType
            If ChangePropertyValue(ItemModel.ActivityRateType, Value, NameOf(ActivityRateType))
                RaisePropertyChanged(NameOf(ActivityRateType))
                ' The caption is derived from the code, so it is notified together with it;
                ' without this, a bound caption would keep showing the previous type.
                RaisePropertyChanged(NameOf(ActivityRateType_Formatted))
            End If
            PropertyModified(NameOf(ActivityRateType), OrigValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRateType_Label As String
        Get
            Dim retVal As String = ""  
            If Not UserGetLabelDsc(NameOf(ActivityRateType), retVal) Then retVal = EnsembleViewModel.GetTextString(NameOf(ActivityRateType),"Activity Rate Type")
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ActivityRateType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRateType))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' A Conditional type field is hidden in Edit mode until a code is chosen.
                        If ActivityRateType = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRateType_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip(NameOf(ActivityRateType))
            ' The fallback tooltip is fixed text rather than one built from the property name.
            If ToolTip = "" Then Return $"Select the type of activity this rate is applied to"
            Return ToolTip
        End Get
    End Property

    Public ReadOnly Property ActivityRateChargeBasis_Formatted As String
        Get
            Dim retVal = ""
            ' Same hook-then-map scheme as the type caption, e.g. "S" gives "Session Rate", and an
            ' unknown code gives "".
            If Not UserGetFormattedValue(NameOf(ActivityRateChargeBasis), retVal) = True Then
                If ActivityRateChargeBasis Is Nothing Then Return ""
                Select Case ActivityRateChargeBasis
                Case "H"
                    retVal = "Hourly Rate"
                Case "P"
                    retVal = "ProvisionRate"
                Case "S"
                    retVal = "Session Rate"
                Case Else
                    retVal = ""
                End Select
            End If
            Return retVal
        End Get
    End Property

    <Tortenix.Core.VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public Property ActivityRateChargeBasis As String
        Get
            ' The design-time code "H" shows as "Hourly Rate".
            If Bootstrapper.isDesignMode Then Return "H"    
            If ItemModel IsNot Nothing Then Return ItemModel.ActivityRateChargeBasis
            If LKActivityRateViewModel IsNot Nothing Then Return LKActivityRateViewModel.GetValue(Of String)(NameOf(ActivityRateChargeBasis))
            Return Nothing 
        End Get
        Set(ByVal Value As String)
            If Value Is Nothing Then Return
            Dim OrigValue As String = ItemModel.ActivityRateChargeBasis
            If ChangePropertyValue(ItemModel.ActivityRateChargeBasis, Value, NameOf(ActivityRateChargeBasis))
                RaisePropertyChanged(NameOf(ActivityRateChargeBasis))
                ' The caption is notified alongside the code it is derived from.
                RaisePropertyChanged(NameOf(ActivityRateChargeBasis_Formatted))
            End If
            PropertyModified(NameOf(ActivityRateChargeBasis), OrigValue, True)
        End Set
    End Property

    Public ReadOnly Property ActivityRateChargeBasis_Label As String
        Get
            Dim retVal As String = ""  
            If Not UserGetLabelDsc(NameOf(ActivityRateChargeBasis), retVal) Then retVal = EnsembleViewModel.GetTextString(NameOf(ActivityRateChargeBasis),"Activity Rate Charge Basis")
            Return retVal
        End Get
    End Property

    Public ReadOnly Property ActivityRateChargeBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ActivityRateChargeBasis))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False

                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Conditional
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Edit Then
                        ' Hidden in Edit mode under Conditional while no charge basis is set.
                        If ActivityRateChargeBasis = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRateChargeBasis_ToolTip As String
        Get
            Dim ToolTip = UserDefinedToolTip(NameOf(ActivityRateChargeBasis))
            If ToolTip = "" Then Return $"The basis of the charge"
            Return ToolTip
        End Get
    End Property

#End Region

#Region "LKModelProperties ================================================================================ "

    ''' <summary>
    ''' The abbreviation comes from the GetAbbrv hook, then the lookup view model's AbbrvDsc, and
    ''' only with no lookup loaded is it computed from DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If Bootstrapper.isDesignMode Then Return "AB"
            Dim retValue = GetAbbrv()
            If retValue = "" Then
                If LKViewModel Is Nothing Then
                    retValue = CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    retValue = LKViewModel.AbbrvDsc
                End If
            End If
            Return retValue
        End Get
    End Property

    Public ReadOnly Property DisplayName As String
        Get
            ' The GetDisplayName hook wins when it returns text; the lookup view model's name
            ' comes next, and only without a lookup is the description used.
            Dim retValue As String = GetDisplayName()
            If retValue = "" Then
                If LKViewModel Is Nothing Then 
                     ' A Nothing description is turned into "" so the empty check below covers
                     ' both cases.
                     retValue = CoreFunctions.IIf(ActivityRateDsc Is Nothing, "", ActivityRateDsc)
                     If retValue = "" Then
                        If ItemModel IsNot Nothing Then
                            ' A new record with no description yet shows "Adding New Record"; an
                            ' existing record with an empty description returns "".
                            If ItemModel.IsAdded Then
                                retValue = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    retValue = LKViewModel.DisplayName
                End If
            End If
            Return retValue
        End Get
    End Property

#End Region

#Region "Dependant Properties =============================================================================="

    
#End Region

#Region "Container Properties ============================================================================="

#End Region

#End Region

End Class
