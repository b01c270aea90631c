''' <summary>
''' Describes each product the program can run as, through four IProduct classes that return fixed
''' values: display name, key, user-group support, help name, version, webcast entries, product ID
''' and default style. StyleManager appends the current product's Key to logo resource and file
''' names, so Key "Quorum" gives Logo32Quorum.png. Version comes from the executing assembly, so all
''' four report the same number. The webcast list is identical in every class and is built anew on
''' each read.
''' </summary>
Public Class TortenixAquiant
    Implements IProduct

    ''' <summary>
    ''' Display name. It may contain spaces, unlike Key.
    ''' </summary>
    Public ReadOnly Property ModuleName() As String Implements IProduct.ModuleName

        Get
            Return "Aquiant"
        End Get

    End Property

    ''' <summary>
    ''' Must match the suffix of the embedded logo resources, since StyleManager loads Logo16,
    ''' Logo32 and LogoMenu plus this key.
    ''' </summary>
    Public ReadOnly Property Key As String Implements IProduct.Key

        Get
            Return "Aquiant"
        End Get

    End Property
    ''' <summary>
    ''' True here; only TortenixEnsembleLite returns False.
    ''' </summary>
    Public ReadOnly Property SupportUserGroups As Boolean Implements IProduct.SupportUserGroups

        Get
            Return True
        End Get

    End Property

    ''' <summary>
    ''' The Aquiant and both Ensemble classes share this help name; only TortenixQuorum has its own.
    ''' </summary>
    Public ReadOnly Property HelpName As String Implements IProduct.HelpName

        Get
            Return "TortenixEnsembleV4"
        End Get

    End Property

    ''' <summary>
    ''' GetExecutingAssembly is the assembly that holds this class, not the host program, so this is
    ''' that assembly's version.
    ''' </summary>
    Public ReadOnly Property Version As Version Implements IProduct.Version

        Get
            Dim oassem As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Return oassem.GetName.Version
        End Get

    End Property
    ''' <summary>
    ''' Maps opaque IDs to numbered titles. A new dictionary is built on each read, so a caller may
    ''' change it freely. A repeated key in these Add calls would throw.
    ''' </summary>
    Public ReadOnly Property WebCastList As Dictionary(Of String, String) Implements IProduct.WebCastList

        Get
            Dim ReturnList As New Dictionary(Of String, String)
            ReturnList.Add("njTxkKNJRfs", "1. Introduction to Ensemble Enterprise")
            ReturnList.Add("gaCvBJW0Mf4", "2. Lessons")
            ReturnList.Add("qDFVbI-bMeM", "3. Documents")
            ReturnList.Add("6MGIoj0efdM", "4. Invoices")
            ReturnList.Add("LZ9S53qSybs", "5. Entering Payments")
            ReturnList.Add("EoGDzNoh2CY", "6. Communications")
            ReturnList.Add("fj-Ws2wEsV4", "7. Advanced Billing")

            Return ReturnList
        End Get

    End Property
    ''' <summary>
    ''' Ties this class to its TortenixProductID value; each of the four classes returns a different
    ''' one.
    ''' </summary>
    Public ReadOnly Property ProductID As TortenixProductID Implements IProduct.ProductID
        Get
            Return TortenixProductID.TortenixAquiant
        End Get
    End Property

    ''' <summary>
    ''' Shared with both Ensemble classes; TortenixQuorum returns TortenixGreen instead.
    ''' </summary>
    Public ReadOnly Property DefaultStyle As String Implements IProduct.DefaultStyle
        Get
            Return "TortenixDark"
        End Get
    End Property
End Class


''' <summary>
''' Same pattern as TortenixAquiant, with the Ensemble Enterprise name, key and product ID.
''' </summary>
Public Class TortenixEnsembleEnterprise
    Implements IProduct

    Public ReadOnly Property ModuleName() As String Implements IProduct.ModuleName

        Get
            Return "Ensemble Enterprise"
        End Get

    End Property

    Public ReadOnly Property Key As String Implements IProduct.Key

        Get
            Return "EnsembleEnterprise"
        End Get

    End Property
    Public ReadOnly Property SupportUserGroups As Boolean Implements IProduct.SupportUserGroups

        Get
            Return True
        End Get

    End Property

    Public ReadOnly Property HelpName As String Implements IProduct.HelpName

        Get
            Return "TortenixEnsembleV4"
        End Get

    End Property

    Public ReadOnly Property Version As Version Implements IProduct.Version

        Get
            Dim oassem As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Return oassem.GetName.Version
        End Get

    End Property
    Public ReadOnly Property WebCastList As Dictionary(Of String, String) Implements IProduct.WebCastList

        Get
            Dim ReturnList As New Dictionary(Of String, String)
            ReturnList.Add("njTxkKNJRfs", "1. Introduction to Ensemble Enterprise")
            ReturnList.Add("gaCvBJW0Mf4", "2. Lessons")
            ReturnList.Add("qDFVbI-bMeM", "3. Documents")
            ReturnList.Add("6MGIoj0efdM", "4. Invoices")
            ReturnList.Add("LZ9S53qSybs", "5. Entering Payments")
            ReturnList.Add("EoGDzNoh2CY", "6. Communications")
            ReturnList.Add("fj-Ws2wEsV4", "7. Advanced Billing")

            Return ReturnList
        End Get

    End Property
    Public ReadOnly Property ProductID As TortenixProductID Implements IProduct.ProductID
        Get
            Return TortenixProductID.TortenixEnsembleEnterprise
        End Get
    End Property

    Public ReadOnly Property DefaultStyle As String Implements IProduct.DefaultStyle
        Get
            Return "TortenixDark"
        End Get
    End Property
End Class

''' <summary>
''' Differs from the other Ensemble classes only in name, key, product ID and in returning False for
''' user groups.
''' </summary>
Public Class TortenixEnsembleLite
    Implements IProduct

    Public ReadOnly Property ModuleName() As String Implements IProduct.ModuleName

        Get
            Return "Ensemble Lite"
        End Get

    End Property
    Public ReadOnly Property Key As String Implements IProduct.Key

        Get
            Return "EnsembleLite"
        End Get

    End Property

    Public ReadOnly Property SupportUserGroups As Boolean Implements IProduct.SupportUserGroups

        Get
            ' The only product of the four without user-group support.
            Return False
        End Get

    End Property
    Public ReadOnly Property HelpName As String Implements IProduct.HelpName

        Get
            Return "TortenixEnsembleV4"
        End Get

    End Property

    Public ReadOnly Property Version As Version Implements IProduct.Version

        Get
            Dim oassem As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Return oassem.GetName.Version
        End Get

    End Property

    Public ReadOnly Property WebCastList As Dictionary(Of String, String) Implements IProduct.WebCastList

        Get
            Dim ReturnList As New Dictionary(Of String, String)
            ReturnList.Add("njTxkKNJRfs", "1. Introduction to Ensemble Enterprise")
            ReturnList.Add("gaCvBJW0Mf4", "2. Lessons")
            ReturnList.Add("qDFVbI-bMeM", "3. Documents")
            ReturnList.Add("6MGIoj0efdM", "4. Invoices")
            ReturnList.Add("LZ9S53qSybs", "5. Entering Payments")
            ReturnList.Add("EoGDzNoh2CY", "6. Communications")
            ReturnList.Add("fj-Ws2wEsV4", "7. Advanced Billing")

            Return ReturnList
        End Get

    End Property
    Public ReadOnly Property ProductID As TortenixProductID Implements IProduct.ProductID
        Get
            Return TortenixProductID.TortenixEnsembleLite
        End Get
    End Property

    Public ReadOnly Property DefaultStyle As String Implements IProduct.DefaultStyle
        Get
            Return "TortenixDark"
        End Get
    End Property
End Class

''' <summary>
''' Has its own help name and a default style of TortenixGreen, while its webcast list is still the
''' shared one.
''' </summary>
Public Class TortenixQuorum
    Implements IProduct

    Public ReadOnly Property ModuleName As String Implements IProduct.ModuleName
        Get
            Return "Quorum"
        End Get
    End Property

    Public ReadOnly Property Key As String Implements IProduct.Key
        Get
            Return "Quorum"
        End Get
    End Property

    Public ReadOnly Property SupportUserGroups As Boolean Implements IProduct.SupportUserGroups

        Get
            Return True
        End Get

    End Property
    Public ReadOnly Property HelpName As String Implements IProduct.HelpName
        Get
            Return "TortenixQuorum"
        End Get
    End Property
    Public ReadOnly Property Version As Version Implements IProduct.Version
        Get
            Dim oassem As Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            Return oassem.GetName.Version
        End Get
    End Property
    Public ReadOnly Property WebCastList As Dictionary(Of String, String) Implements IProduct.WebCastList

        Get
            Dim ReturnList As New Dictionary(Of String, String)
            ReturnList.Add("njTxkKNJRfs", "1. Introduction to Ensemble Enterprise")
            ReturnList.Add("gaCvBJW0Mf4", "2. Lessons")
            ReturnList.Add("qDFVbI-bMeM", "3. Documents")
            ReturnList.Add("6MGIoj0efdM", "4. Invoices")
            ReturnList.Add("LZ9S53qSybs", "5. Entering Payments")
            ReturnList.Add("EoGDzNoh2CY", "6. Communications")
            ReturnList.Add("fj-Ws2wEsV4", "7. Advanced Billing")

            Return ReturnList
        End Get

    End Property
    Public ReadOnly Property ProductID As TortenixProductID Implements IProduct.ProductID
        Get
            Return TortenixProductID.TortenixQuorum
        End Get
    End Property
    Public ReadOnly Property DefaultStyle As String Implements IProduct.DefaultStyle
        Get
            Return "TortenixGreen"
        End Get
    End Property
End Class
