' Wraps one register-key lookup record for display. Each model field is exposed read-only
' alongside a localized label and a visibility flag, and both are driven by per-user settings from
' the base class. Every value getter short-circuits in design mode or when no model is loaded, so
' bindings never dereference a missing model. The visibility getters for text fields call the
' value getters, so their results follow the same model. GetItem fetches the record through
' RegisterKeyProxy and replaces LKRegisterKeyModel, after which every getter reads the new record.
' DisplayName and AbbrvDsc fall back to the description when the base class supplies nothing.
Imports System.Threading.Tasks
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy

Public Class LKRegisterKeyViewModel
    Inherits LKBaseViewModel
    Implements ILKRegisterKeyViewModel

#Region " Model Properties "

    ''' <summary>
    ''' Backing record for every value getter below. GetItem sets it, and so does the owning
    ''' collection when it builds view models. While it is Nothing, the getters return their fixed
    ''' defaults instead of throwing.
    ''' </summary>
    Public Property LKRegisterKeyModel As LKRegisterKeyModel Implements ILKRegisterKeyViewModel.LKRegisterKeyModel

    Public Overloads Overrides ReadOnly Property ID As Guid
        Get
            ' Design mode is checked first so designers get a value without a loaded model. With
            ' no model, the same fixed Guid comes back rather than the model being dereferenced.
            If Bootstrapper.isDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000") Else If LKRegisterKeyModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKRegisterKeyModel.ID
        End Get
    End Property

    Public ReadOnly Property RegisterKey_Label As String
        Get
            Dim lab As String = ""
            ' UserGetLabelDsc returns False when the user has no custom label for this field, and
            ' only then is the language table consulted, with the English text as its default.
            ' Every _Label property below repeats the same two-step lookup.
            If Not UserGetLabelDsc("RegisterKey", lab) Then lab = Language.GetLanguageString("RegisterKey", "Register Key")
            Return lab
        End Get
    End Property
    Public ReadOnly Property RegisterKey_Visible As Boolean
        Get
            ' The user setting yields a code: 0 hides the field and 1 shows it. Code 2 also shows
            ' it here because there is no RegisterKey value to test for emptiness.
            Select Case UserCodeCheckVisibility("RegisterKey")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    Return True
            End Select
            ' Any code outside 0 to 2 falls through the Select and hides the field.
            Return False
        End Get
    End Property

    Public ReadOnly Property RegisterKeyDsc As String Implements ILKRegisterKeyViewModel.RegisterKeyDsc
        Get
            ' In design mode or without a model, the literal "(RegisterKeyDsc Value)" is returned,
            ' so previews show text and RegisterKeyDsc_Visible treats the field as filled.
            If Bootstrapper.isDesignMode Then Return "(RegisterKeyDsc Value)" Else If LKRegisterKeyModel Is Nothing Then Return "(RegisterKeyDsc Value)"
            Return LKRegisterKeyModel.RegisterKeyDsc
        End Get
    End Property

    Public ReadOnly Property RegisterKeyDsc_Label As String
        Get
            Dim lab As String = ""
            If Not UserGetLabelDsc("RegisterKeyDsc", lab) Then lab = Language.GetLanguageString("RegisterKeyDsc", "Register Key")
            Return lab
        End Get
    End Property
    Public ReadOnly Property RegisterKeyDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKeyDsc")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    ' Code 2 shows the description only when it is non-empty. For example, a
                    ' loaded record whose RegisterKeyDsc is "" yields False, while with no model
                    ' the literal text makes it True.
                    If RegisterKeyDsc = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property RegisterKeyChar As String Implements ILKRegisterKeyViewModel.RegisterKeyChar
        Get
            If Bootstrapper.isDesignMode Then Return "(RegisterKeyChar Value)" Else If LKRegisterKeyModel Is Nothing Then Return "(RegisterKeyChar Value)"
            Return LKRegisterKeyModel.RegisterKeyChar
        End Get
    End Property

    Public ReadOnly Property RegisterKeyChar_Label As String
        Get
            Dim lab As String = ""
            If Not UserGetLabelDsc("RegisterKeyChar", lab) Then lab = Language.GetLanguageString("RegisterKeyChar", "Register Key Char")
            Return lab
        End Get
    End Property
    Public ReadOnly Property RegisterKeyChar_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("RegisterKeyChar")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    ' Same code-2 rule as RegisterKeyDsc_Visible, applied to RegisterKeyChar.
                    If RegisterKeyChar = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Present As Boolean Implements ILKRegisterKeyViewModel.Present
        Get
            ' Booleans default to False in design mode or with no model, so an unloaded key reads
            ' as not present, not chargeable and not archived.
            If Bootstrapper.isDesignMode Then Return False Else If LKRegisterKeyModel Is Nothing Then Return False
            Return LKRegisterKeyModel.Present
        End Get
    End Property

    Public ReadOnly Property Present_Label As String
        Get
            Dim lab As String = ""
            If Not UserGetLabelDsc("Present", lab) Then lab = Language.GetLanguageString("Present", "Present")
            Return lab
        End Get
    End Property
    Public ReadOnly Property Present_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Present")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    ' For Boolean fields code 2 has no emptiness test, so it behaves like code 1.
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Chargeable As Boolean Implements ILKRegisterKeyViewModel.Chargeable
        Get
            If Bootstrapper.isDesignMode Then Return False Else If LKRegisterKeyModel Is Nothing Then Return False
            Return LKRegisterKeyModel.Chargeable
        End Get
    End Property

    Public ReadOnly Property Chargeable_Label As String
        Get
            Dim lab As String = ""
            If Not UserGetLabelDsc("Chargeable", lab) Then lab = Language.GetLanguageString("Chargeable", "Chargeable")
            Return lab
        End Get
    End Property
    Public ReadOnly Property Chargeable_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Chargeable")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property Colour As String Implements ILKRegisterKeyViewModel.Colour
        Get
            If Bootstrapper.isDesignMode Then Return "(Colour Value)" Else If LKRegisterKeyModel Is Nothing Then Return "(Colour Value)"
            Return LKRegisterKeyModel.Colour
        End Get
    End Property

    Public ReadOnly Property Colour_Label As String
        Get
            Dim lab As String = ""
            If Not UserGetLabelDsc("Colour", lab) Then lab = Language.GetLanguageString("Colour", "Colour")
            Return lab
        End Get
    End Property
    Public ReadOnly Property Colour_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Colour")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    ' Under code 2 the colour name is hidden when it is empty.
                    If Colour = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' Overrides the base Archive. The collection reads it to drop archived keys from
            ' filtered lists and from the default selection.
            If Bootstrapper.isDesignMode Then Return False Else If LKRegisterKeyModel Is Nothing Then Return False
            Return LKRegisterKeyModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim lab As String = ""
            If Not UserGetLabelDsc("Archive", lab) Then lab = Language.GetLanguageString("Archive", "Archive")
            Return lab
        End Get
    End Property
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ColourHex As String Implements ILKRegisterKeyViewModel.ColourHex
        Get
            If Bootstrapper.isDesignMode Then Return "(ColourHex Value)" Else If LKRegisterKeyModel Is Nothing Then Return "(ColourHex Value)"
            Return LKRegisterKeyModel.ColourHex
        End Get
    End Property

    Public ReadOnly Property ColourHex_Label As String
        Get
            Dim lab As String = ""
            If Not UserGetLabelDsc("ColourHex", lab) Then lab = Language.GetLanguageString("ColourHex", "Colour Hex")
            Return lab
        End Get
    End Property
    Public ReadOnly Property ColourHex_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ColourHex")
                Case 0
                    Return False
                Case 1
                    Return True
                Case 2
                    ' Under code 2 the hex value is hidden when it is empty.
                    If ColourHex = "" Then Return False
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region " Overrides "

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' GetAbbrv is tried first. When it yields "", the abbreviation is derived from
            ' DisplayName, which may itself fall back to RegisterKeyDsc, so with no overrides the
            ' abbreviation comes from the description.
            Dim abbrClass As String = GetAbbrv()
            If abbrClass = "" Then
                abbrClass = CoreFunctions.GetAbbreviation(Me.DisplayName)
            End If
            Return abbrClass
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            ' A name from GetDisplayName wins, and an empty result falls back to the record's
            ' description.
            Dim strDisplayname As String = GetDisplayName()
            If strDisplayname = "" Then
                strDisplayname = RegisterKeyDsc
            End If
            Return strDisplayname
        End Get
    End Property

#End Region

#Region " Public Methods "

    Public Overloads Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)

        Dim dp As New RegisterKeyProxy
        ' Asks the proxy for the single record with this ID.
        Dim replyScrn As ServerLKModelReplyContext(Of LKRegisterKeyModel) = Await dp.RegisterKeyLookupItemAsync(ID, False)

        ' On failure the proxy reply is converted and returned. The current model is left as it
        ' was, so the getters keep showing the previous record.
        If Not replyScrn.Success Then
            Return replyScrn.ToServerReplyContext
        End If

        ' Assigning the model is what makes every value, visibility and display property read the
        ' fetched record.
        Me.LKRegisterKeyModel = replyScrn.Model

        ' Success returns a fresh ServerReplyContext rather than the proxy reply.
        Return New ServerReplyContext

    End Function

#End Region

#Region " Private Methods "

#End Region

End Class
