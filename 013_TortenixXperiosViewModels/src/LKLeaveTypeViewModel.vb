' Exposes one leave type lookup record to data binding by wrapping an LKLeaveTypeModel that is
' kept in the base class's LKBaseModel slot. Each model field gets up to three bound properties. A
' value getter guards against design mode and a missing model. A _Label getter prefers a
' user-defined label and falls back to a language string. A _Visible getter turns the
' UserCodeCheckVisibility result into a Boolean. EnsureItemLoadedAsync fills the model from
' LeaveTypeProxy on demand, and the model's setter raises the change notification.
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKLeaveTypeViewModel
   Inherits LKBaseViewModel
   Implements ILKLeaveTypeViewModel
		
    ''' <summary>
    ''' Stores into the base LKBaseModel rather than a field of its own, so the getter's CType
    ''' throws InvalidCastException if that slot holds a model of another type. The setter raises
    ''' PropertyChanged only for "LKLeaveTypeModel"; bindings on ID, LeaveTypeDsc and the other
    ''' derived properties get no separate notification from it.
    ''' </summary>
    Public Property LKLeaveTypeModel As LKLeaveTypeModel Implements ILKLeaveTypeViewModel.LKLeaveTypeModel
        Get
            Return CType(LKBaseModel, LKLeaveTypeModel)
        End Get
        Set(value As LKLeaveTypeModel)
            LKBaseModel = value
            Call RaisePropertyChanged("LKLeaveTypeModel")
        End Set
    End Property


	''''// General properties to bind too, can expose the props directly if no logic/transformations need to be done
	Public Overrides ReadOnly Property ID As Guid
	   Get
	      ' Design mode and a missing model both return a fixed Guid, so the getter never
	      ' dereferences Nothing; OrElse skips the model check once design mode has already
	      ' decided.
	      If Bootstrapper.IsDesignMode OrElse LKLeaveTypeModel is nothing = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
	      Return LKLeaveTypeModel.ID
	   End Get
	End Property

    Public ReadOnly Property LeaveType_Label As String
        Get
            Dim strLabel = ""
            ' The user-defined label is tried first. Only when UserGetLabelDsc returns False is
            ' the language string looked up, with "Leave Type" passed alongside the key. The label
            ' returned is whatever strLabel holds after whichever call ran.
            If UserGetLabelDsc("LeaveType", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("LeaveType", "Leave Type")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property LeaveType_Visible As Boolean
        Get
            ' Show and Notspecified both give True, and Hide gives False. Any other enum value
            ' falls to Case Else and hides the field. Unlike the text fields, an unspecified
            ' setting here shows the field whatever its data.
            Select Case UserCodeCheckVisibility("LeaveType")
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

	Public ReadOnly Property LeaveTypeDsc As String Implements ILKLeaveTypeViewModel.LeaveTypeDsc
	   Get
	      ' In design mode or with no model loaded this returns a fixed non-empty literal, which
	      ' LeaveTypeDsc_Visible then treats as present content.
	      If Bootstrapper.IsDesignMode OrElse LKLeaveTypeModel is nothing = True Then Return "(LeaveTypeDsc Value)"
	      Return LKLeaveTypeModel.LeaveTypeDsc
	   End Get
	End Property

    Public ReadOnly Property LeaveTypeDsc_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("LeaveTypeDsc", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("LeaveTypeDsc", "Leave Type")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property LeaveTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("LeaveTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user setting, the field is shown only when it has text. A loaded
                    ' model whose LeaveTypeDsc is "" hides it, and a Nothing description also
                    ' equals "" under VB string comparison. A missing model returns the non-empty
                    ' literal and so shows the field.
                    If LeaveTypeDsc = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

	Public ReadOnly Property ColourHex As String Implements ILKLeaveTypeViewModel.ColourHex
	   Get
	      If Bootstrapper.IsDesignMode OrElse LKLeaveTypeModel is nothing = True Then Return "(ColourHex Value)"
	      Return LKLeaveTypeModel.ColourHex
	   End Get
	End Property

    Public ReadOnly Property ColourHex_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("ColourHex", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ColourHex", "Colour Hex")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ColourHex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ColourHex")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as LeaveTypeDsc_Visible: for example, ColourHex = "" with
                    ' Notspecified gives False, while "#FF0000" gives True.
                    If ColourHex = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

	Public ReadOnly Property Icon As String Implements ILKLeaveTypeViewModel.Icon
	   Get
	      If Bootstrapper.IsDesignMode OrElse LKLeaveTypeModel is nothing = True Then Return "(Icon Value)"
	      Return LKLeaveTypeModel.Icon
	   End Get
	End Property

    Public ReadOnly Property Icon_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("Icon", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Icon", "Icon")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Icon_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Icon")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same content test as the other text fields, so an icon with no text stays
                    ' hidden unless a user setting says Show.
                    If Icon = "" Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

	Public ReadOnly Property TakeFromAllowance As Boolean Implements ILKLeaveTypeViewModel.TakeFromAllowance
	   Get
	      ' Boolean fields fall back to False rather than a literal, so a check box bound here
	      ' reads unchecked when no model is loaded.
	      If Bootstrapper.IsDesignMode OrElse LKLeaveTypeModel is nothing = True Then Return False
	      Return LKLeaveTypeModel.TakeFromAllowance
	   End Get
	End Property

    Public ReadOnly Property TakeFromAllowance_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("TakeFromAllowance", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("TakeFromAllowance", "Take From Allowance")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property TakeFromAllowance_Visible As Boolean
        Get
            ' An unspecified setting shows the field even when TakeFromAllowance is False, because
            ' only the text fields test their content.
            Select Case UserCodeCheckVisibility("TakeFromAllowance")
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

	Public ReadOnly Property NeedsApproval As Boolean Implements ILKLeaveTypeViewModel.NeedsApproval
	   Get
	      If Bootstrapper.IsDesignMode OrElse LKLeaveTypeModel is nothing = True Then Return False
	      Return LKLeaveTypeModel.NeedsApproval
	   End Get
	End Property

    Public ReadOnly Property NeedsApproval_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("NeedsApproval", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("NeedsApproval", "Needs Approval")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property NeedsApproval_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("NeedsApproval")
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
   ''' The collection's filtering and auto-selection read this override to skip archived items.
   ''' Without a model it reports False, so an unloaded entry counts as active.
   ''' </summary>
   Public Overrides ReadOnly Property Archive As Boolean
	   Get
	      If Bootstrapper.IsDesignMode OrElse LKLeaveTypeModel is nothing = True Then Return False
	      Return LKLeaveTypeModel.Archive
	   End Get
	End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("Archive", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return strLabel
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


	Public Overrides ReadOnly Property DisplayName As String
	   Get
	      ' GetDisplayName from the base is tried first, and only an empty result falls back to
	      ' the description. For example, "" from the base and a LeaveTypeDsc of "Annual" yields
	      ' "Annual". In design mode the fallback yields the LeaveTypeDsc literal.
	      Dim dispName = GetDisplayName()
		  If dispName = "" Then
	      	 dispName = LeaveTypeDsc
		  End If
		  Return dispName
	   End Get
	End Property

	Public Async Function EnsureItemLoadedAsync(ID As System.Guid) As Threading.Tasks.Task(Of Core.ServerReplyContext)
	   ' Returns a new default ServerReplyContext without contacting the proxy whenever any model
	   ' is already present, whatever ID is passed.
	   If LKLeaveTypeModel IsNot Nothing Then Return New ServerReplyContext
	   Dim result = Await New DataProxy.LeaveTypeProxy().LeaveTypeLookupItemAsync(ID)
	   ' On failure the proxy's reply is converted and returned, and LKLeaveTypeModel stays
	   ' Nothing, so the value getters keep returning their fallbacks.
	   If result.Success = False Then Return result.ToServerReplyContext
	   
	   ' Assigning through the property stores the model in the base slot and raises
	   ' PropertyChanged. The caller then receives a new default reply rather than the proxy's own
	   ' result.
	   LKLeaveTypeModel = result.Model
	   Return New ServerReplyContext
	End Function
	
		
End Class
