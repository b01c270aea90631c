' Wraps one vision observation section model for binding. Each value property reads straight from
' LKVisionObservationSectionModel, and most have a _Label and a _Visible companion that resolve
' text and visibility through the base class's user lookups, keyed by the property name. In design
' mode, or before a model is assigned, the value properties return fixed sample values instead of
' touching the model. GetItem loads a model by ID through the data proxy and replaces the current
' one. Nothing is cached, so every property reflects the new model from then on.
Option Strict On
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.DataProxy
Imports Tortenix.Models

Public Class LKVisionObservationSectionViewModel
    Inherits LKBaseViewModel
    Implements ILKVisionObservationSectionViewModel
    ''' <summary>
    ''' Every value property below reads this model on each get, so assigning a different model
    ''' changes all of them at once; Nothing is allowed and makes them return their design values.
    ''' </summary>
    Public Property LKVisionObservationSectionModel As LKVisionObservationSectionModel Implements ILKVisionObservationSectionViewModel.LKVisionObservationSectionModel
    Public Overrides ReadOnly Property ID As Guid
        Get
            ' OrElse tests design mode first, so the model is never dereferenced at design time or
            ' while it is Nothing; VisionObservation falls back to this same fixed Guid.
            If Bootstrapper.isDesignMode OrElse LKVisionObservationSectionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionObservationSectionModel.ID
        End Get
    End Property
    Public ReadOnly Property VisionObservationSection_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' The section label uses the literal key "VisionObservationSection" rather than
            ' NameOf, because it names the whole section and not one value property.
            ' UserGetLabelDsc gets the first chance to supply it; only when that returns False is
            ' the language table consulted, with the English text as the default.
            If UserGetLabelDsc("VisionObservationSection", strLabelDsc) = False Then
                strLabelDsc = Language.GetLanguageString("VisionObservationSection", "Vision Observation Section")
            End If
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationSection_Visible As Boolean
        Get
            ' Maps the user's visibility setting for the section to a Boolean: only AlwaysVisible
            ' and VisibleNotNull show it, and any other value, including an enum member not
            ' listed, hides it.
            Select Case UserCodeCheckVisibility("VisionObservationSection")
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                ' There is no single value to test for the section, so VisibleNotNull behaves like
                ' AlwaysVisible.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionObservationSectionDsc As String Implements ILKVisionObservationSectionViewModel.VisionObservationSectionDsc
        Get
            ' The design-time text is not empty, so when no model is loaded the VisibleNotNull
            ' check in VisionObservationSectionDsc_Visible still shows the field.
            If Bootstrapper.isDesignMode OrElse LKVisionObservationSectionModel Is Nothing Then Return "(VisionObservationSectionDsc Value)"
            Return LKVisionObservationSectionModel.VisionObservationSectionDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationSectionDsc_Label As String
        Get
            Dim strLabelDsc As String = ""
            ' NameOf ties the lookup key to the property name, so renaming the property also
            ' changes the key that UserGetLabelDsc and the language table receive.
            If UserGetLabelDsc(NameOf(Me.VisionObservationSectionDsc), strLabelDsc) = False Then
                strLabelDsc = Language.GetLanguageString(NameOf(Me.VisionObservationSectionDsc), "Vision Observation Section")
            End If
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationSectionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Me.VisionObservationSectionDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    ' For string fields, VisibleNotNull means the field is hidden when its value
                    ' is empty: with that setting, a description of "" returns False and "A1"
                    ' returns True.
                    If VisionObservationSectionDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionObservationSectionNo As Byte Implements ILKVisionObservationSectionViewModel.VisionObservationSectionNo
        Get
            ' Design time and a missing model both yield 1 instead of reading the model.
            If Bootstrapper.isDesignMode OrElse LKVisionObservationSectionModel Is Nothing Then Return CByte(1)
            Return LKVisionObservationSectionModel.VisionObservationSectionNo
        End Get
    End Property
    Public ReadOnly Property VisionObservationSectionNo_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Me.VisionObservationSectionNo), strLabelDsc) = False Then
                strLabelDsc = Language.GetLanguageString(NameOf(Me.VisionObservationSectionNo), "Vision Observation Section No")
            End If
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservationSectionNo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Me.VisionObservationSectionNo))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                ' Byte, Guid and Boolean fields have no empty test, so VisibleNotNull always shows
                ' them, unlike the string fields.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property VisionObservation As Guid Implements ILKVisionObservationSectionViewModel.VisionObservation
        Get
            ' Returns the model's VisionObservation Guid, or the same fixed Guid as ID when there
            ' is no model.
            If Bootstrapper.isDesignMode OrElse LKVisionObservationSectionModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKVisionObservationSectionModel.VisionObservation
        End Get
    End Property
    Public ReadOnly Property VisionObservation_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Me.VisionObservation), strLabelDsc) = False Then
                strLabelDsc = Language.GetLanguageString(NameOf(Me.VisionObservation), "Vision Observation")
            End If
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property VisionObservation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Me.VisionObservation))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property SectionExplanation As String Implements ILKVisionObservationSectionViewModel.SectionExplanation
        Get
            If Bootstrapper.isDesignMode OrElse LKVisionObservationSectionModel Is Nothing Then Return "(SectionExplanation Value)"
            Return LKVisionObservationSectionModel.SectionExplanation
        End Get
    End Property
    Public ReadOnly Property SectionExplanation_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Me.SectionExplanation), strLabelDsc) = False Then
                strLabelDsc = Language.GetLanguageString(NameOf(Me.SectionExplanation), "Section Explanation")
            End If
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property SectionExplanation_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Me.SectionExplanation))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    ' The test is an exact comparison with "", so an explanation made only of
                    ' spaces still counts as filled and is shown.
                    If SectionExplanation = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property ColourHex As String Implements ILKVisionObservationSectionViewModel.ColourHex
        Get
            ' The design-time value is plain text rather than a hex colour, so code that parses
            ' ColourHex sees non-hex text whenever no model is loaded.
            If Bootstrapper.isDesignMode OrElse LKVisionObservationSectionModel Is Nothing Then Return "(ColourHex Value)"
            Return LKVisionObservationSectionModel.ColourHex
        End Get
    End Property
    Public ReadOnly Property ColourHex_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Me.ColourHex), strLabelDsc) = False Then
                strLabelDsc = Language.GetLanguageString(NameOf(Me.ColourHex), "Colour Hex")
            End If
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property ColourHex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Me.ColourHex))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    If ColourHex = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' With no model the item counts as not archived, so the collection's archive filters
            ' keep it.
            If Bootstrapper.isDesignMode OrElse LKVisionObservationSectionModel Is Nothing Then Return False
            Return LKVisionObservationSectionModel.Archive
        End Get
    End Property
    Public ReadOnly Property Archive_Label As String
        Get
            Dim strLabelDsc As String = ""
            If UserGetLabelDsc(NameOf(Me.Archive), strLabelDsc) = False Then
                strLabelDsc = Language.GetLanguageString(NameOf(Me.Archive), "Archive")
            End If
            Return strLabelDsc
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Me.Archive))
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysInvisible
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.AlwaysVisible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleNotNull
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' An abbreviation from the base class wins. If it is empty, the abbreviation is
            ' derived from DisplayName, which may itself fall back to the description, so an item
            ' with no custom settings is abbreviated from VisionObservationSectionDsc.
            Dim strAbbv = GetAbbrv()
            If strAbbv = "" Then strAbbv = CoreFunctions.GetAbbreviation(DisplayName)
            Return strAbbv
        End Get
    End Property
    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' GetDisplayName's result is used unless it is empty, in which case the description is
            ' shown.
            Dim strName = GetDisplayName()
            If strName = "" Then strName = VisionObservationSectionDsc
            Return strName
        End Get
    End Property
    ''' <summary>
    ''' Replaces the model only on success. On failure the current model stays and the proxy's reply
    ''' is converted and returned; on success a fresh ServerReplyContext is returned instead of the
    ''' proxy result.
    ''' </summary>
    Public Overloads Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim sProxy As New VisionObservationSectionProxy()
        Dim result = Await sProxy.VisionObservationSectionLookupItemAsync(ID, False)
        If result.Success = False Then
            Return result.ToServerReplyContext
        Else
            ' No property-changed notification is raised when the model is swapped here, so bound
            ' views see the new values only when they next query them.
            LKVisionObservationSectionModel = result.Model
        End If
        Return New ServerReplyContext
    End Function
End Class
