''' <summary>
''' Presents one repairer record to a view as read-only display values, each paired with a caption
''' and a visibility flag. Value getters read from LKRepairerModel, but return placeholder text or
''' defaults in design mode or while no model is loaded. Caption getters first ask the base class
''' for a user-specific caption, then fall back to the language table. Visibility getters turn the
''' base class's per-field setting into a Boolean, sometimes checking the field's value as well.
''' GetItem is the only code here that assigns the model, so it must finish successfully before real
''' data replaces the placeholders.
''' </summary>
Public Class LKRepairerViewModel
    Inherits Core.ViewModels.LKBaseViewModel
    Implements ILKRepairerViewModel

    ''' <summary>
    ''' Backing record for every value getter below; each getter checks it for Nothing, so the view
    ''' model can be bound before GetItem has run.
    ''' </summary>
    Public Property LKRepairerModel As Models.LKRepairerModel Implements ILKRepairerViewModel.LKRepairerModel

    ''' <summary>
    ''' Overrides the base identifier so it comes from the loaded record, while the designer or an
    ''' empty view model gets a fixed parsed GUID instead of a null-reference failure.
    ''' </summary>
    Overrides ReadOnly Property ID As Guid
        Get

            'test for designer
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKRepairerModel Is Nothing Then
                'if we are in the designer then just return some dummy values
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return LKRepairerModel.ID 'set the property to the ID
        End Get
    End Property


#Region "Properties"



    ''' <summary>
    ''' Caption for the repairer ID, although this class exposes no property that returns the ID
    ''' value itself.
    ''' </summary>
    Public ReadOnly Property RepairerID_Label As String
        Get
            ' Starts empty; if the user lookup below reports success, the text is returned as that
            ' call left it.
            Dim _UserLabelDsc As String = ""
            ' A False result means the user has no caption of their own for this key, so the
            ' language lookup supplies one.
            If UserGetLabelDsc("RepairerID", _UserLabelDsc) = False Then
                ' The second argument is the default text for the key "RepairerID" when the
                ' language table has no entry for it.
                _UserLabelDsc = Language.GetLanguageString("RepairerID", "Repairer ID")
            End If
            Return _UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Decides visibility from the per-field setting alone, since no value is checked for this
    ''' field.
    ''' </summary>
    Public ReadOnly Property RepairerID_Visible As Boolean
        Get
            ' The base class returns one of the visibility enum members for the field key; keys
            ' must match the strings the settings are stored under.
            Dim _userCodeVisible = UserCodeCheckVisibility("RepairerID")
            Select Case _userCodeVisible
                ' Auto hides the field in this view model.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return False
                ' Manual always shows the field, even when it has no value.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Manual
                    Return True
                ' Both shows the field unconditionally here, unlike the text fields, which also
                ' need a non-empty value.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Both
                    Return True
                ' Any other enum value hides the field, so an unrecognised setting never makes a
                ' field appear.
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns the record's contact name; the placeholder returned in design mode or before loading
    ''' is non-empty, so the Both rule keeps the field visible there.
    ''' </summary>
    Public ReadOnly Property ContactName As String Implements ILKRepairerViewModel.ContactName
        Get
            'test for designer
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKRepairerModel Is Nothing Then
                'if we are in the designer then just return some dummy values
                Return "(ContactName Value)"
            End If
            ' DisplayName and AbbrvDsc fall back to this value, so changing it alters the title
            ' and abbreviation too.
            Return LKRepairerModel.ContactName
        End Get
    End Property

    ''' <summary>
    ''' Same lookup order as the other captions: user-specific text first, then the language string
    ''' keyed "ContactName" with "Contact Name" as default.
    ''' </summary>
    Public ReadOnly Property ContactName_Label As String
        Get
            Dim _UserLabelDsc As String = ""
            If UserGetLabelDsc("ContactName", _UserLabelDsc) = False Then
                _UserLabelDsc = Language.GetLanguageString("ContactName", "Contact Name")
            End If
            Return _UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the contact name; under Both it depends on the current value.
    ''' </summary>
    Public ReadOnly Property ContactName_Visible As Boolean
        Get
            Dim _userCodeVisible = UserCodeCheckVisibility("ContactName")
            Select Case _userCodeVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Manual
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Both
                    ' In Visual Basic a Nothing string compares equal to "", so a missing name is
                    ' hidden just like an empty one; e.g. ContactName Nothing under Both gives
                    ' False.
                    If ContactName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First name from the record, or a bracketed placeholder in design mode or when no model is
    ''' set.
    ''' </summary>
    Public ReadOnly Property FirstName As String Implements ILKRepairerViewModel.FirstName
        Get
            'test for designer
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKRepairerModel Is Nothing Then
                'if we are in the designer then just return some dummy values
                Return "(FirstName Value)"
            End If
            Return LKRepairerModel.FirstName
        End Get
    End Property

    ''' <summary>
    ''' Caption for the first name, resolved user-first and then from the language table.
    ''' </summary>
    Public ReadOnly Property FirstName_Label As String
        Get
            Dim _UserLabelDsc As String = ""
            If UserGetLabelDsc("FirstName", _UserLabelDsc) = False Then
                _UserLabelDsc = Language.GetLanguageString("FirstName", "First Name")
            End If
            Return _UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the first name, following the same Auto/Manual/Both mapping as the other text
    ''' fields.
    ''' </summary>
    Public ReadOnly Property FirstName_Visible As Boolean
        Get
            Dim _userCodeVisible = UserCodeCheckVisibility("FirstName")
            Select Case _userCodeVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Manual
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Both
                    ' Reads the FirstName property rather than the model directly, so with no
                    ' model loaded the placeholder is non-empty and the field stays visible.
                    If FirstName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Last name from the record; design mode and a missing model both give placeholder text.
    ''' </summary>
    Public ReadOnly Property LastName As String Implements ILKRepairerViewModel.LastName
        Get
            'test for designer
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKRepairerModel Is Nothing Then
                'if we are in the designer then just return some dummy values
                Return "(LastName Value)"
            End If
            Return LKRepairerModel.LastName
        End Get
    End Property

    ''' <summary>
    ''' Caption for the last name, with "Last Name" as the language default.
    ''' </summary>
    Public ReadOnly Property LastName_Label As String
        Get
            Dim _UserLabelDsc As String = ""
            If UserGetLabelDsc("LastName", _UserLabelDsc) = False Then
                _UserLabelDsc = Language.GetLanguageString("LastName", "Last Name")
            End If
            Return _UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the last name under the shared mapping.
    ''' </summary>
    Public ReadOnly Property LastName_Visible As Boolean
        Get
            Dim _userCodeVisible = UserCodeCheckVisibility("LastName")
            Select Case _userCodeVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Manual
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Both
                    ' Hides the last name under Both when it is Nothing or empty.
                    If LastName = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag from the record; False is returned in design mode and before loading.
    ''' </summary>
    Public ReadOnly Property Individual As Boolean Implements ILKRepairerViewModel.Individual
        Get
            'test for designer
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKRepairerModel Is Nothing Then
                'if we are in the designer then just return some dummy values
                Return False
            End If
            ' Passed straight through from the model; nothing in this class derives or changes it.
            Return LKRepairerModel.Individual
        End Get
    End Property

    ''' <summary>
    ''' Caption for the flag, keyed and defaulted as "Individual".
    ''' </summary>
    Public ReadOnly Property Individual_Label As String
        Get
            Dim _UserLabelDsc As String = ""
            If UserGetLabelDsc("Individual", _UserLabelDsc) = False Then
                _UserLabelDsc = Language.GetLanguageString("Individual", "Individual")
            End If
            Return _UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' A Boolean always has a value, so there is no emptiness test here.
    ''' </summary>
    Public ReadOnly Property Individual_Visible As Boolean
        Get
            Dim _userCodeVisible = UserCodeCheckVisibility("Individual")
            Select Case _userCodeVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Manual
                    Return True
                ' Both behaves like Manual for this flag: the field shows whether the flag is True
                ' or False.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Both
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Email text from the record, or a placeholder in design mode or with no model.
    ''' </summary>
    Public ReadOnly Property Email As String Implements ILKRepairerViewModel.Email
        Get
            'test for designer
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKRepairerModel Is Nothing Then
                'if we are in the designer then just return some dummy values
                Return "(Email Value)"
            End If
            Return LKRepairerModel.Email
        End Get
    End Property

    ''' <summary>
    ''' Caption for the email field, keyed "Email".
    ''' </summary>
    Public ReadOnly Property Email_Label As String
        Get
            Dim _UserLabelDsc As String = ""
            If UserGetLabelDsc("Email", _UserLabelDsc) = False Then
                _UserLabelDsc = Language.GetLanguageString("Email", "Email")
            End If
            Return _UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the email field, which depends on its value under Both.
    ''' </summary>
    Public ReadOnly Property Email_Visible As Boolean
        Get
            Dim _userCodeVisible = UserCodeCheckVisibility("Email")
            Select Case _userCodeVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Manual
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Both
                    ' A record with no email hides the field when the setting is Both.
                    If Email = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First mobile number from the record, or a placeholder when no record is available.
    ''' </summary>
    Public ReadOnly Property Mobile1 As String Implements ILKRepairerViewModel.Mobile1
        Get
            'test for designer
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKRepairerModel Is Nothing Then
                'if we are in the designer then just return some dummy values
                Return "(Mobile1 Value)"
            End If
            Return LKRepairerModel.Mobile1
        End Get
    End Property

    ''' <summary>
    ''' Caption for the mobile number, defaulting to "Mobile 1".
    ''' </summary>
    Public ReadOnly Property Mobile1_Label As String
        Get
            Dim _UserLabelDsc As String = ""
            If UserGetLabelDsc("Mobile1", _UserLabelDsc) = False Then
                _UserLabelDsc = Language.GetLanguageString("Mobile1", "Mobile 1")
            End If
            Return _UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the mobile number under the shared mapping.
    ''' </summary>
    Public ReadOnly Property Mobile1_Visible As Boolean
        Get
            Dim _userCodeVisible = UserCodeCheckVisibility("Mobile1")
            Select Case _userCodeVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Manual
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Both
                    ' Under Both, a Nothing or empty number gives False, e.g. a record with no
                    ' mobile hides the row.
                    If Mobile1 = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Nullable GUID, so the view can tell "not set" apart from a real value; without a model it
    ''' returns a non-null parsed GUID instead of Nothing.
    ''' </summary>
    Public ReadOnly Property ZendevioContactID As Guid? Implements ILKRepairerViewModel.ZendevioContactID
        Get

            'test for designer
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKRepairerModel Is Nothing Then
                'if we are in the designer then just return some dummy values
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            ' The null case is passed through as Nothing so that ZendevioContactID_Visible can
            ' hide the field under Both.
            If LKRepairerModel.ZendevioContactID Is Nothing Then
                'not set so send back null
                Return Nothing
            Else
                'send back the value
                Return LKRepairerModel.ZendevioContactID.Value
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption for the nullable contact identifier, using the property name as the language key.
    ''' </summary>
    Public ReadOnly Property ZendevioContactID_Label As String
        Get
            Dim _UserLabelDsc As String = ""
            If UserGetLabelDsc("ZendevioContactID", _UserLabelDsc) = False Then
                _UserLabelDsc = Language.GetLanguageString("ZendevioContactID", "Zendevio Contact ID")
            End If
            Return _UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the nullable identifier; under Both, emptiness is tested with Is Nothing
    ''' rather than a string comparison.
    ''' </summary>
    Public ReadOnly Property ZendevioContactID_Visible As Boolean
        Get
            Dim _userCodeVisible = UserCodeCheckVisibility("ZendevioContactID")
            Select Case _userCodeVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Manual
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Both
                    ' Hidden under Both only when the record holds no value; in design mode or
                    ' without a model the getter returns a GUID, so the field shows.
                    If ZendevioContactID Is Nothing Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' First address line from the record, or placeholder text.
    ''' </summary>
    Public ReadOnly Property AddressLine1 As String Implements ILKRepairerViewModel.AddressLine1
        Get
            'test for designer
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKRepairerModel Is Nothing Then
                'if we are in the designer then just return some dummy values
                Return "(AddressLine1 Value)"
            End If
            Return LKRepairerModel.AddressLine1
        End Get
    End Property

    Public ReadOnly Property AddressLine1_Label As String
        Get
            Dim _UserLabelDsc As String = ""
            If UserGetLabelDsc("AddressLine1", _UserLabelDsc) = False Then
                _UserLabelDsc = Language.GetLanguageString("AddressLine1", "Address Line 1")
            End If
            Return _UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the first address line under the shared mapping.
    ''' </summary>
    Public ReadOnly Property AddressLine1_Visible As Boolean
        Get
            Dim _userCodeVisible = UserCodeCheckVisibility("AddressLine1")
            Select Case _userCodeVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Manual
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Both
                    ' Under Both, an empty or Nothing first line hides the field.
                    If AddressLine1 = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Second address line from the record, or placeholder text.
    ''' </summary>
    Public ReadOnly Property AddressLine2 As String Implements ILKRepairerViewModel.AddressLine2
        Get
            'test for designer
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKRepairerModel Is Nothing Then
                'if we are in the designer then just return some dummy values
                Return "(AddressLine2 Value)"
            End If
            Return LKRepairerModel.AddressLine2
        End Get
    End Property

    Public ReadOnly Property AddressLine2_Label As String
        Get
            Dim _UserLabelDsc As String = ""
            If UserGetLabelDsc("AddressLine2", _UserLabelDsc) = False Then
                _UserLabelDsc = Language.GetLanguageString("AddressLine2", "Address Line 2")
            End If
            Return _UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the second address line; with Both it is often hidden, because an empty line
    ''' counts as no value.
    ''' </summary>
    Public ReadOnly Property AddressLine2_Visible As Boolean
        Get
            Dim _userCodeVisible = UserCodeCheckVisibility("AddressLine2")
            Select Case _userCodeVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Manual
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Both
                    ' Nothing and "" both hide the second line under Both.
                    If AddressLine2 = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Town from the record, or placeholder text in design mode or without a model.
    ''' </summary>
    Public ReadOnly Property Town As String Implements ILKRepairerViewModel.Town
        Get
            'test for designer
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKRepairerModel Is Nothing Then
                'if we are in the designer then just return some dummy values
                Return "(Town Value)"
            End If
            Return LKRepairerModel.Town
        End Get
    End Property

    ''' <summary>
    ''' Caption for the town, keyed and defaulted as "Town".
    ''' </summary>
    Public ReadOnly Property Town_Label As String
        Get
            Dim _UserLabelDsc As String = ""
            If UserGetLabelDsc("Town", _UserLabelDsc) = False Then
                _UserLabelDsc = Language.GetLanguageString("Town", "Town")
            End If
            Return _UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the town under the shared mapping.
    ''' </summary>
    Public ReadOnly Property Town_Visible As Boolean
        Get
            Dim _userCodeVisible = UserCodeCheckVisibility("Town")
            Select Case _userCodeVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Manual
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Both
                    ' Under Both, the town row appears only when the record has a non-empty town.
                    If Town = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' County from the record, or placeholder text.
    ''' </summary>
    Public ReadOnly Property County As String Implements ILKRepairerViewModel.County
        Get
            'test for designer
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKRepairerModel Is Nothing Then
                'if we are in the designer then just return some dummy values
                Return "(County Value)"
            End If
            Return LKRepairerModel.County
        End Get
    End Property

    ''' <summary>
    ''' Caption for the county, keyed and defaulted as "County".
    ''' </summary>
    Public ReadOnly Property County_Label As String
        Get
            Dim _UserLabelDsc As String = ""
            If UserGetLabelDsc("County", _UserLabelDsc) = False Then
                _UserLabelDsc = Language.GetLanguageString("County", "County")
            End If
            Return _UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the county under the shared mapping.
    ''' </summary>
    Public ReadOnly Property County_Visible As Boolean
        Get
            Dim _userCodeVisible = UserCodeCheckVisibility("County")
            Select Case _userCodeVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Manual
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Both
                    ' An empty county hides the field under Both.
                    If County = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Post code from the record, or placeholder text.
    ''' </summary>
    Public ReadOnly Property PostCode As String Implements ILKRepairerViewModel.PostCode
        Get
            'test for designer
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKRepairerModel Is Nothing Then
                'if we are in the designer then just return some dummy values
                Return "(PostCode Value)"
            End If
            Return LKRepairerModel.PostCode
        End Get
    End Property

    ''' <summary>
    ''' Caption for the post code, defaulting to "Post Code".
    ''' </summary>
    Public ReadOnly Property PostCode_Label As String
        Get
            Dim _UserLabelDsc As String = ""
            If UserGetLabelDsc("PostCode", _UserLabelDsc) = False Then
                _UserLabelDsc = Language.GetLanguageString("PostCode", "Post Code")
            End If
            Return _UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the post code under the shared mapping.
    ''' </summary>
    Public ReadOnly Property PostCode_Visible As Boolean
        Get
            Dim _userCodeVisible = UserCodeCheckVisibility("PostCode")
            Select Case _userCodeVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Manual
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Both
                    ' Under Both, the post code shows only when it is non-empty.
                    If PostCode = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Boolean flag from the record; it is False whenever no model is available.
    ''' </summary>
    Public ReadOnly Property BlockAllCommunication As Boolean Implements ILKRepairerViewModel.BlockAllCommunication
        Get
            'test for designer
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKRepairerModel Is Nothing Then
                'if we are in the designer then just return some dummy values
                Return False
            End If
            Return LKRepairerModel.BlockAllCommunication
        End Get
    End Property

    ''' <summary>
    ''' Caption for the communication flag, with "Block All Communication" as default.
    ''' </summary>
    Public ReadOnly Property BlockAllCommunication_Label As String
        Get
            Dim _UserLabelDsc As String = ""
            If UserGetLabelDsc("BlockAllCommunication", _UserLabelDsc) = False Then
                _UserLabelDsc = Language.GetLanguageString("BlockAllCommunication", "Block All Communication")
            End If
            Return _UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the communication flag; like the other Boolean fields, it ignores the value.
    ''' </summary>
    Public ReadOnly Property BlockAllCommunication_Visible As Boolean
        Get
            Dim _userCodeVisible = UserCodeCheckVisibility("BlockAllCommunication")
            Select Case _userCodeVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Manual
                    Return True
                ' Both shows the flag regardless of whether it is set.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Both
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Overrides the base archive flag so it comes from the loaded record, or False in design mode
    ''' and before loading.
    ''' </summary>
    Overrides ReadOnly Property Archive As Boolean
        Get
            'test for designer
            If Core.ViewModels.Bootstrapper.isDesignMode OrElse LKRepairerModel Is Nothing Then
                'if we are in the designer then just return some dummy values
                Return False
            End If
            ' Whatever the base class does with this value depends on the record, so archive state
            ' follows the most recently loaded model.
            Return LKRepairerModel.Archive
        End Get
    End Property

    ''' <summary>
    ''' Caption for the archive flag, keyed and defaulted as "Archive".
    ''' </summary>
    Public ReadOnly Property Archive_Label As String
        Get
            Dim _UserLabelDsc As String = ""
            If UserGetLabelDsc("Archive", _UserLabelDsc) = False Then
                _UserLabelDsc = Language.GetLanguageString("Archive", "Archive")
            End If
            Return _UserLabelDsc
        End Get
    End Property

    ''' <summary>
    ''' Visibility for the archive flag, with no value test.
    ''' </summary>
    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Dim _userCodeVisible = UserCodeCheckVisibility("Archive")
            Select Case _userCodeVisible
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Manual
                    Return True
                ' Both always shows the archive flag here.
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.Both
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Overrides/Shadows"

    ''' <summary>
    ''' Abbreviation comes from the base class if one is set, otherwise it is derived from the
    ''' display name.
    ''' </summary>
    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            ' An empty result from the base class is treated as "no abbreviation set".
            Dim _AbbrvDsc As String = GetAbbrv
            If _AbbrvDsc = "" Then
                ' DisplayName itself may fall back to ContactName, so with no model loaded this
                ' abbreviates the contact name placeholder.
                _AbbrvDsc = Core.CoreFunctions.GetAbbreviation(DisplayName)
            End If
            Return _AbbrvDsc
        End Get
    End Property
    ''' <summary>
    ''' DisplayName getter
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get

            ' The base class's display name takes priority over any record data.
            Dim _DisplayName As String = GetDisplayName
            If _DisplayName = "" Then
                ' Fallback chain: an empty base display name gives the contact name, which in turn
                ' gives placeholder text when no model is loaded.
                _DisplayName = ContactName
            End If
            Return _DisplayName

        End Get
    End Property
#End Region

#Region "DataFunctions"

    ''' <summary>
    ''' Loads one repairer by ID through the data proxy and stores it as LKRepairerModel; callers
    ''' read the returned reply to learn whether loading worked.
    ''' </summary>
    Async Function GetItem(ByVal ID As Guid) As System.Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        'create a new data proxy
        Dim _dp As New DataProxy.RepairerProxy

        'get the data
        Dim _res = Await _dp.RepairerLookupItemAsync(ID, False)

        'if no success return
        If _res.Success = False Then
            ' On failure the proxy result is converted to a reply and the existing model is kept,
            ' so the getters keep showing the previous record or placeholders.
            Return _res.ToServerReplyContext
        End If

        'set the LKRepairerModel
        LKRepairerModel = _res.Model
        ' Success returns a freshly constructed reply; only this path replaces the model, after
        ' which every value getter reads the new record.
        Return New Tortenix.Xperios.Core.ServerReplyContext()
    End Function

#End Region


End Class
