' Wraps one group-equipment lookup model for display binding. Each value property reads the model
' held in the base class's LKBaseModel, but returns fixed values when Bootstrapper.IsDesignMode is
' set or no model is attached. Each field has a _Label property and a _Visible property. The label
' prefers a user-configured text from UserGetLabelDsc and otherwise falls back to XperiosLanguage.
' The visibility property turns the UserCodeCheckVisibility result into a Boolean.
' EnsureItemLoadedAsync fills the model from GroupEquipmentProxy when it is still missing, and
' assigning it through LKGroupEquipmentModel is what makes the value properties return real data.
Imports Tortenix.Xperios.Models

Public Class LKGroupEquipmentViewModel
    Inherits LKBaseViewModel
    Implements ILKGroupEquipmentViewModel

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Storage is the inherited LKBaseModel, so this property and the base class share one model
    ''' reference. The setter raises PropertyChanged only under this property's own name, not under
    ''' the names of the value, label or visibility properties that read from it.
    ''' </summary>
    Public Property LKGroupEquipmentModel As LKGroupEquipmentModel Implements ILKGroupEquipmentViewModel.LKGroupEquipmentModel
        Get
            Return Me.LKBaseModel
        End Get
        Set(value As LKGroupEquipmentModel)
            LKBaseModel = value
            RaisePropertyChanged("LKGroupEquipmentModel")
        End Set
    End Property

    Public Overrides ReadOnly Property ID As System.Guid
        Get
            ' The design-mode and no-model checks come first, so neither the designer nor an
            ' unloaded row ever dereferences a missing model. The same guard is repeated in every
            ' value property below.
            If Bootstrapper.IsDesignMode OrElse LKGroupEquipmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKGroupEquipmentModel.ID
            End If
        End Get
    End Property

    Public ReadOnly Property GroupEquipment_Label As String
        Get
            Dim outstring As String = ""
            ' UserGetLabelDsc fills outstring and returns True when a user label exists for the
            ' key. Otherwise the language string under the same key is used, with the English text
            ' as its default.
            If Not Me.UserGetLabelDsc("GroupEquipment", outstring) Then
                Return XperiosLanguage.GetLanguageString("GroupEquipment", "Group Equipment")
            Else
                Return outstring
            End If
        End Get
    End Property

    Public ReadOnly Property GroupEquipment_Visible As Boolean
        Get
            ' Hide gives False, and Show or Notspecified give True. Any other enum value falls to
            ' Case Else and hides the field.
            Select Case UserCodeCheckVisibility("GroupEquipment")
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

    Public ReadOnly Property GroupEquipmentDsc As String Implements ILKGroupEquipmentViewModel.GroupEquipmentDsc
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupEquipmentModel Is Nothing Then
                Return "(GroupEquipmentDsc Value)"
            Else
                Return LKGroupEquipmentModel.GroupEquipmentDsc
            End If
        End Get
    End Property

    Public ReadOnly Property GroupEquipmentDsc_Label As String
        Get
            Dim outstring As String = ""
            If Not Me.UserGetLabelDsc("GroupEquipmentDsc", outstring) Then
                ' This uses the same default text as GroupEquipment_Label, so both labels read
                ' "Group Equipment" unless the language entries or user labels differ.
                Return XperiosLanguage.GetLanguageString("GroupEquipmentDsc", "Group Equipment")
            Else
                Return outstring
            End If
        End Get
    End Property

    Public ReadOnly Property GroupEquipmentDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupEquipmentDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, the description hides itself when it is Nothing or "". In
                    ' design mode the fixed "(GroupEquipmentDsc Value)" text keeps it visible.
                    If String.IsNullOrEmpty(GroupEquipmentDsc) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property GroupID As System.Guid Implements ILKGroupEquipmentViewModel.GroupID
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupEquipmentModel Is Nothing Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Return LKGroupEquipmentModel.GroupID
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_Label As String
        Get
            Dim outstring As String = ""
            If Not Me.UserGetLabelDsc("GroupID", outstring) Then
                Return XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            Else
                Return outstring
            End If
        End Get
    End Property

    Public ReadOnly Property GroupID_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("GroupID")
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

    Public ReadOnly Property SizeRequired As Boolean Implements ILKGroupEquipmentViewModel.SizeRequired
        Get
            ' In design mode, or when no model is attached, the Boolean fields read as False.
            If Bootstrapper.IsDesignMode OrElse LKGroupEquipmentModel Is Nothing Then
                Return False
            Else
                Return LKGroupEquipmentModel.SizeRequired
            End If
        End Get
    End Property

    Public ReadOnly Property SizeRequired_Label As String
        Get
            Dim outstring As String = ""
            If Not Me.UserGetLabelDsc("SizeRequired", outstring) Then
                Return XperiosLanguage.GetLanguageString("SizeRequired", "Size Required")
            Else
                Return outstring
            End If
        End Get
    End Property

    Public ReadOnly Property SizeRequired_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SizeRequired")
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

    Public ReadOnly Property SizeExample As String Implements ILKGroupEquipmentViewModel.SizeExample
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupEquipmentModel Is Nothing Then
                Return "(SizeExample Value)"
            Else
                Return LKGroupEquipmentModel.SizeExample
            End If
        End Get
    End Property

    Public ReadOnly Property SizeExample_Label As String
        Get
            Dim outstring As String = ""
            If Not Me.UserGetLabelDsc("SizeExample", outstring) Then
                Return XperiosLanguage.GetLanguageString("SizeExample", "Size Example")
            Else
                Return outstring
            End If
        End Get
    End Property

    Public ReadOnly Property SizeExample_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SizeExample")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' SizeExample follows the same rule as the description: it is shown by default
                    ' only when it is non-empty.
                    If String.IsNullOrEmpty(SizeExample) Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property Mandatory As Boolean Implements ILKGroupEquipmentViewModel.Mandatory
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupEquipmentModel Is Nothing Then
                Return False
            Else
                Return LKGroupEquipmentModel.Mandatory
            End If
        End Get
    End Property

    Public ReadOnly Property Mandatory_Label As String
        Get
            Dim outstring As String = ""
            If Not Me.UserGetLabelDsc("Mandatory", outstring) Then
                Return XperiosLanguage.GetLanguageString("Mandatory", "Mandatory")
            Else
                Return outstring
            End If
        End Get
    End Property

    Public ReadOnly Property Mandatory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Mandatory")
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

    Public ReadOnly Property Cost As Decimal Implements ILKGroupEquipmentViewModel.Cost
        Get
            If Bootstrapper.IsDesignMode OrElse LKGroupEquipmentModel Is Nothing Then
                ' The design-mode value is 1 rather than 0, so Cost_Visible still shows the cost
                ' in the designer under Notspecified.
                Return 1
            Else
                Return LKGroupEquipmentModel.Cost
            End If
        End Get
    End Property

    Public ReadOnly Property Cost_Formatted As String
        Get
            Dim outstring As String = ""
            ' A user-supplied formatted value wins. Otherwise "{0:c}" formats with the current
            ' culture's currency pattern, for example 12.5 becomes "$12.50" under en-US.
            If Not Me.UserGetFormattedValue("Cost", outstring) Then
                Return String.Format("{0:c}", Cost)
            Else
                Return outstring
            End If
        End Get
    End Property

    Public ReadOnly Property Cost_Label As String
        Get
            Dim outstring As String = ""
            If Not Me.UserGetLabelDsc("Cost", outstring) Then
                Return XperiosLanguage.GetLanguageString("Cost", "Cost")
            Else
                Return outstring
            End If
        End Get
    End Property

    Public ReadOnly Property Cost_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Cost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no user rule, only an exact zero hides the cost. For example, 0.01 and
                    ' -5 are both shown.
                    If Cost = 0 Then
                        Return False
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' In VB a Nothing string compares equal to "", so an unset display name also falls
            ' back to the description.
            Dim outstring As String = GetDisplayName()
            If outstring = "" Then
                Return GroupEquipmentDsc
            Else
                Return outstring
            End If
        End Get
    End Property

    ''' <summary>
    ''' The proxy is called only while no model is attached. An existing model is kept whatever its
    ''' ID, so the ID argument matters only on the first successful load.
    ''' </summary>
    Public Async Function EnsureItemLoadedAsync(ID As Guid) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        If Me.LKGroupEquipmentModel Is Nothing Then

            Dim P As New DataProxy.GroupEquipmentProxy
            Dim RC = Await P.GroupEquipmentLookupItemAsync(ID)

            ' On failure the model stays Nothing, so a later call tries the lookup again.
            If Not RC.Success Then
                Return RC.ToServerReplyContext
            End If

            ' Assigning through the property, rather than LKBaseModel directly, is what raises the
            ' PropertyChanged notification.
            Me.LKGroupEquipmentModel = RC.Model

        End If

        ' Both a fresh load and the already-loaded case return a new ServerReplyContext, so the
        ' caller cannot tell them apart.
        Return New Core.ServerReplyContext

    End Function

End Class
