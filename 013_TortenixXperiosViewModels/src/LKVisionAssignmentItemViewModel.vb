' Wraps one vision assignment item model for display, exposing its read-only fields (keys, form
' XML, venue, completion flag, assignment date) alongside a label, a visibility flag and sometimes
' a formatted text for each. The model is stored in the base class, either set directly or fetched
' once by EnsureItemLoadedAsync. Every getter recomputes from the model on each read. In design
' mode, or while no model is set, placeholders stand in for the model values. Labels, formatting
' and visibility each consult a user hook first and fall back to a built-in default.
Imports System.Threading
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class LKVisionAssignmentItemViewModel
    Inherits LKBaseViewModel
    Implements ILKVisionAssignmentItemViewModel

#Region "Constructor"

    ''' <summary>
    ''' Leaves the model unset, so every field getter returns its placeholder until a model is
    ''' assigned or EnsureItemLoadedAsync loads one.
    ''' </summary>
    Public Sub New()

    End Sub

#End Region
#Region "LKVisionAssignmentItemModel - TProperty"
    '''' <summary>
    '''' The LKVisionAssignmentItemModel object reference
    '''' </summary>
    Public Property LKVisionAssignmentItemModel As LKVisionAssignmentItemModel Implements ILKVisionAssignmentItemViewModel.LKVisionAssignmentItemModel

        Get
            ' The model is kept in the base class's LKBaseModel slot, so base-class members and
            ' this property always refer to the same object.
            Return MyBase.LKBaseModel
        End Get
        Set(ByVal value As LKVisionAssignmentItemModel)
            MyBase.LKBaseModel = value
            ' Only this property's name is raised; the field, label and visibility properties
            ' below raise no notifications of their own and simply recompute from the model when
            ' read.
            RaisePropertyChanged("LKVisionAssignmentItemModel")
        End Set

    End Property

    Public Overrides ReadOnly Property [ID] As Guid
        'Get ID property
        Get
            ' Assigning to the property name sets the getter's return value. In design mode or
            ' before a model exists this yields a fixed placeholder GUID instead of reading the
            ' model, so unloaded items never dereference a null model.
            ID = If(Bootstrapper.IsDesignMode OrElse LKVisionAssignmentItemModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKVisionAssignmentItemModel.ID)
        End Get
    End Property

#End Region
#Region "VisionAssignmentItem"

    ''' <summary>
    ''' VisionAssignmentItem (VisionAssignmentItem) - ReadOnly?: False 
    ''' </summary>
    Public ReadOnly Property VisionAssignmentItem_Label As String
        Get
            ' Starting from an empty string gives the label a defined value before the user hook
            ' gets its chance to fill it.
            VisionAssignmentItem_Label = ""
            ' A user-supplied label for this key wins; only when the hook returns False is the
            ' localized string for the same key used, with the English text as its default. Every
            ' *_Label property below follows this pattern.
            If UserGetLabelDsc("VisionAssignmentItem", VisionAssignmentItem_Label) = False Then
                VisionAssignmentItem_Label = XperiosLanguage.GetLanguageString("VisionAssignmentItem", "Vision Assignment Item")
            End If
        End Get
    End Property

    ''' <summary>
    ''' VisionAssignmentItem (VisionAssignmentItem) - ReadOnly?: False 
    ''' </summary>
    Public ReadOnly Property VisionAssignmentItem_Visible As Boolean
        Get

            ' Hide gives False and Show gives True; with nothing specified this field is shown
            ' whatever its value.
            Select Case UserCodeCheckVisibility("VisionAssignmentItem") ' VisibleIfUsedExpr VisibleIfNotUsedExpr
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VisibleIfUsedExpr
                    Return True
            End Select


            ' Reached only when the hook returns a value other than the three handled cases.
            Return False
        End Get
    End Property

#End Region
#Region "VisionAssignment"

    ''' <summary>
    ''' VisionAssignmentItem (VisionAssignment) - ReadOnly?: True 
    ''' </summary>
    Public ReadOnly Property VisionAssignment As Guid Implements ILKVisionAssignmentItemViewModel.VisionAssignment
        'Get VisionAssignment.
        Get
            ' Same placeholder-or-model pattern as ID, returning the model's parent assignment key
            ' once loaded.
            VisionAssignment = If(Bootstrapper.IsDesignMode OrElse LKVisionAssignmentItemModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKVisionAssignmentItemModel.VisionAssignment)
        End Get
    End Property

    ''' <summary>
    ''' VisionAssignmentItem (VisionAssignment) - ReadOnly?: True 
    ''' </summary>
    Public ReadOnly Property VisionAssignment_Label As String
        Get
            VisionAssignment_Label = ""
            If UserGetLabelDsc("VisionAssignment", VisionAssignment_Label) = False Then
                VisionAssignment_Label = XperiosLanguage.GetLanguageString("VisionAssignment", "Vision Assignment")
            End If
        End Get
    End Property

    ''' <summary>
    ''' VisionAssignmentItem (VisionAssignment) - ReadOnly?: True 
    ''' </summary>
    Public ReadOnly Property VisionAssignment_Visible As Boolean
        Get

            ' Like VisionAssignmentItem, this field stays visible when unspecified, unlike Venue
            ' or AssignmentDate, which also check their value.
            Select Case UserCodeCheckVisibility("VisionAssignment") ' VisibleIfUsedExpr VisibleIfNotUsedExpr
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VisibleIfUsedExpr
                    Return True
            End Select


            Return False
        End Get
    End Property

#End Region
#Region "VisionWorkflowItem"

    ''' <summary>
    ''' VisionAssignmentItem (VisionWorkflowItem) - ReadOnly?: True 
    ''' </summary>
    Public ReadOnly Property VisionWorkflowItem As Guid Implements ILKVisionAssignmentItemViewModel.VisionWorkflowItem
        'Get VisionWorkflowItem.
        Get
            ' Returns the placeholder GUID in design mode or without a model, otherwise the
            ' model's workflow item key.
            VisionWorkflowItem = If(Bootstrapper.IsDesignMode OrElse LKVisionAssignmentItemModel Is Nothing, Guid.Parse("00000000-0000-0000-0000-000000000000"), LKVisionAssignmentItemModel.VisionWorkflowItem)
        End Get
    End Property

    ''' <summary>
    ''' VisionAssignmentItem (VisionWorkflowItem) - ReadOnly?: True 
    ''' </summary>
    Public ReadOnly Property VisionWorkflowItem_Label As String
        Get
            VisionWorkflowItem_Label = ""
            If UserGetLabelDsc("VisionWorkflowItem", VisionWorkflowItem_Label) = False Then
                VisionWorkflowItem_Label = XperiosLanguage.GetLanguageString("VisionWorkflowItem", "Vision Workflow Item")
            End If
        End Get
    End Property

    ''' <summary>
    ''' VisionAssignmentItem (VisionWorkflowItem) - ReadOnly?: True 
    ''' </summary>
    Public ReadOnly Property VisionWorkflowItem_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("VisionWorkflowItem") ' VisibleIfUsedExpr VisibleIfNotUsedExpr
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VisibleIfUsedExpr
                    Return True
            End Select


            Return False
        End Get
    End Property

#End Region
#Region "TortenixFormXML"

    '''' <summary>
    '''' VisionAssignmentItem (TortenixFormXML) - ReadOnly?: True 
    '''' </summary>
    Public ReadOnly Property TortenixFormXML As String Implements ILKVisionAssignmentItemViewModel.TortenixFormXML
        Get
            ' In design mode or without a model the text is a readable placeholder, so the
            ' unspecified visibility rule below sees a non-empty value and shows the field.
            TortenixFormXML = If(Bootstrapper.IsDesignMode OrElse LKVisionAssignmentItemModel Is Nothing, "(TortenixFormXML Value)", LKVisionAssignmentItemModel.TortenixFormXML)
        End Get
    End Property

    '''' <summary>
    '''' VisionAssignmentItem (TortenixFormXML) - ReadOnly?: True 
    '''' </summary>
    Public ReadOnly Property TortenixFormXML_Formatted As String
        Get
            TortenixFormXML_Formatted = ""
            ' A user formatter takes precedence; otherwise the raw XML goes through
            ' CoreFunctions.FormatXMLContent. Because it reads TortenixFormXML, the designer
            ' formats the placeholder text.
            If UserGetFormattedValue("TortenixFormXML", TortenixFormXML_Formatted) = False Then
                TortenixFormXML_Formatted = CoreFunctions.FormatXMLContent(TortenixFormXML)
            End If
        End Get
    End Property

    '''' <summary>
    '''' VisionAssignmentItem (TortenixFormXML) - ReadOnly?: True 
    '''' </summary>
    Public ReadOnly Property TortenixFormXML_Label As String
        Get
            TortenixFormXML_Label = ""
            If UserGetLabelDsc("TortenixFormXML", TortenixFormXML_Label) = False Then
                TortenixFormXML_Label = XperiosLanguage.GetLanguageString("TortenixFormXML", "Tortenix Form XML")
            End If
        End Get
    End Property

    '''' <summary>
    '''' VisionAssignmentItem (TortenixFormXML) - ReadOnly?: True 
    '''' </summary>
    Public ReadOnly Property TortenixFormXML_Visible As Boolean
        Get

            ' When unspecified, visibility depends on the XML text: empty hides the field,
            ' anything else shows it.
            Select Case UserCodeCheckVisibility("TortenixFormXML") ' VisibleIfUsedExpr VisibleIfNotUsedExpr
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VisibleIfUsedExpr
                    If TortenixFormXML = "" Then Return False
                    ' VisibleIfNotUsedExpr
                    Return True
            End Select


            Return False
        End Get
    End Property

#End Region
#Region "Venue"

    '''' <summary>
    '''' VisionAssignmentItem (Venue) - ReadOnly?: True 
    '''' </summary>
    Public ReadOnly Property Venue As String Implements ILKVisionAssignmentItemViewModel.Venue
        Get
            ' Placeholder text in design mode or without a model, otherwise the model's venue.
            Venue = If(Bootstrapper.IsDesignMode OrElse LKVisionAssignmentItemModel Is Nothing, "(Venue Value)", LKVisionAssignmentItemModel.Venue)
        End Get
    End Property

    '''' <summary>
    '''' VisionAssignmentItem (Venue) - ReadOnly?: True 
    '''' </summary>
    Public ReadOnly Property Venue_Label As String
        Get
            Venue_Label = ""
            If UserGetLabelDsc("Venue", Venue_Label) = False Then
                Venue_Label = XperiosLanguage.GetLanguageString("Venue", "Venue")
            End If
        End Get
    End Property

    '''' <summary>
    '''' VisionAssignmentItem (Venue) - ReadOnly?: True 
    '''' </summary>
    Public ReadOnly Property Venue_Visible As Boolean
        Get

            ' When unspecified, an empty venue hides the field; the design-mode placeholder text
            ' is non-empty and so shows it.
            Select Case UserCodeCheckVisibility("Venue") ' VisibleIfUsedExpr VisibleIfNotUsedExpr
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VisibleIfUsedExpr
                    If Venue = "" Then Return False
                    ' VisibleIfNotUsedExpr
                    Return True
            End Select


            Return False
        End Get
    End Property

#End Region
#Region "Complete"

    '''' <summary>
    '''' VisionAssignmentItem (Complete) - ReadOnly?: True 
    '''' </summary>
    Public ReadOnly Property Complete As Boolean Implements ILKVisionAssignmentItemViewModel.Complete
        Get
            ' Nothing converted to Boolean is False, so in design mode or without a model the item
            ' reads as not complete.
            Complete = If(Bootstrapper.IsDesignMode OrElse LKVisionAssignmentItemModel Is Nothing, Nothing, LKVisionAssignmentItemModel.Complete)
        End Get
    End Property

    '''' <summary>
    '''' VisionAssignmentItem (Complete) - ReadOnly?: True 
    '''' </summary>
    Public ReadOnly Property Complete_Label As String
        Get
            Complete_Label = ""
            If UserGetLabelDsc("Complete", Complete_Label) = False Then
                Complete_Label = XperiosLanguage.GetLanguageString("Complete", "Complete")
            End If
        End Get
    End Property

    '''' <summary>
    '''' VisionAssignmentItem (Complete) - ReadOnly?: True 
    '''' </summary>
    Public ReadOnly Property Complete_Visible As Boolean
        Get

            ' The completion flag is shown when unspecified whether it is True or False.
            Select Case UserCodeCheckVisibility("Complete") ' VisibleIfUsedExpr VisibleIfNotUsedExpr
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VisibleIfUsedExpr
                    Return True
            End Select


            Return False
        End Get
    End Property

#End Region
#Region "AssignmentDate"

    '''' <summary>
    '''' VisionAssignmentItem (AssignmentDate) - ReadOnly?: True 
    '''' </summary>
    Public ReadOnly Property AssignmentDate As Date? Implements ILKVisionAssignmentItemViewModel.AssignmentDate
        Get
            ' Both branches unify to Date?. Design mode or a missing model yields a fixed non-null
            ' placeholder date, so AssignmentDate is null only when a loaded model's own date is
            ' null; the ?. never sees a null model because that case takes the first branch.
            AssignmentDate = If(Bootstrapper.IsDesignMode OrElse LKVisionAssignmentItemModel Is Nothing, CDate("01-Jan-2000"), LKVisionAssignmentItemModel?.AssignmentDate)
        End Get
    End Property

    '''' <summary>
    '''' VisionAssignmentItem (AssignmentDate) - ReadOnly?: True 
    '''' </summary>
    Public ReadOnly Property AssignmentDate_Formatted As String
        Get
            AssignmentDate_Formatted = ""
            If UserGetFormattedValue("AssignmentDate", AssignmentDate_Formatted) = False Then
                ' Uses the current UI culture with dd-MMM-yy, giving a two-digit day, that
                ' culture's abbreviated month name and a two-digit year joined by hyphens. A null
                ' date leaves the empty string.
                If AssignmentDate Is Nothing = False Then AssignmentDate_Formatted = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AssignmentDate)
            End If
        End Get
    End Property

    '''' <summary>
    '''' VisionAssignmentItem (AssignmentDate) - ReadOnly?: True 
    '''' </summary>
    Public ReadOnly Property AssignmentDate_Label As String
        Get
            AssignmentDate_Label = ""
            If UserGetLabelDsc("AssignmentDate", AssignmentDate_Label) = False Then
                AssignmentDate_Label = XperiosLanguage.GetLanguageString("AssignmentDate", "Assignment Date")
            End If
        End Get
    End Property

    '''' <summary>
    '''' VisionAssignmentItem (AssignmentDate) - ReadOnly?: True 
    '''' </summary>
    Public ReadOnly Property AssignmentDate_Visible As Boolean
        Get

            ' When unspecified, a null date hides the field. Since design mode and the no-model
            ' case supply a placeholder date, the field is shown there.
            Select Case UserCodeCheckVisibility("AssignmentDate") ' VisibleIfUsedExpr VisibleIfNotUsedExpr
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VisibleIfUsedExpr
                    If AssignmentDate Is Nothing Then Return False
                    ' VisibleIfNotUsedExpr
                    Return True
            End Select


            Return False
        End Get
    End Property

#End Region
#Region "Parent Overrides"

    Public Overrides ReadOnly Property DisplayName As String 'Name for the PickList
        Get
            ' Computed on every read by the base class's GetDisplayName.
            Return GetDisplayName()
        End Get
    End Property

#End Region
#Region "Functions"


    ''' <summary>
    ''' Loads only when no model is set. If one already exists, the ID argument is not consulted and
    ''' no server call is made.
    ''' </summary>
    Public Overloads Async Function EnsureItemLoadedAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        If LKVisionAssignmentItemModel Is Nothing Then
            ' A new proxy instance performs the lookup by ID for each load.
            Dim reply = Await New DataProxy.VisionAssignmentItemProxy().VisionAssignmentItemLookupItemAsync(ID)
            ' On failure the model stays unset and the proxy reply is returned as a
            ' ServerReplyContext, so a later call tries again.
            If reply.Success = False Then Return reply.ToServerReplyContext
            ' Assigning through the property stores the model in the base slot and raises its
            ' change notification.
            Me.LKVisionAssignmentItemModel = reply.Model
        End If

        ' Both the already-loaded path and a successful load return a newly constructed context.
        Return New ServerReplyContext()

    End Function

#End Region

End Class
