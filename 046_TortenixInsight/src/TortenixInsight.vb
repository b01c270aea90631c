Option Explicit On
''' <summary>
''' Fixed description of this product for the shared licensing core. Every value is a constant or is
''' read from this assembly.
''' </summary>
Public Class TortenixInsight
    Implements CoreV4.IProduct

    ''' <summary>
    ''' Holds the selected database from a list of databases that the user has access to
    ''' </summary>
    ''' <remarks></remarks>
    Private m_SelectedDatabaseIndex As Integer

    ''' <summary>
    ''' The name of the software module as stored in the database for licencing
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property ModuleName As String Implements CoreV4.IProduct.ModuleName
        Get
            Return "Tortenix Insight"
        End Get
    End Property

    ''' <summary>
    ''' Return the version number as a string
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property Version As Version Implements CoreV4.IProduct.Version
        Get
            Dim myAssembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
            ' Reports the version of the assembly holding this class, not of whichever program
            ' started it.
            Return myAssembly.GetName.Version
        End Get
    End Property

    ''' <summary>
    ''' Sets the Application Key for this system.  The app key must be 10 character or less alphanumeric value (all caps, 0-9 & A-Z)
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property Key As String Implements CoreV4.IProduct.Key
        Get
            Return "Insight"
        End Get
    End Property


    ''' <summary>
    ''' Defines a list of Module OPTIONS for updating which web cast videos we have available
    ''' 
    ''' examples 
    '''     Key = "VIDEO00", Value = "INTRODUCTION_TO_TORTENIX", 
    '''     Key ="Video01", Value="OVERVIEW_OF_TORTENIXS_FILE_IMPORTER_MAPPING_AND_CONSISTENCY"
    '''     etc
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property WebCastList As Dictionary(Of String, String) Implements CoreV4.IProduct.WebCastList
        Get
            ' A new empty dictionary is built on every read, so no web casts are listed and
            ' changes made by callers are not kept.
            Dim DictList As New Dictionary(Of String, String)
            Return DictList
        End Get
    End Property

    ''' <summary>
    ''' Name of the help file
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property HelpName As String Implements CoreV4.IProduct.HelpName
        Get
            Return "TortenixInsight"
        End Get
    End Property


    ''' <summary>
    ''' True if this module is designed to be used with the Tortenix_DataObjects Users table
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property SupportUserGroups As Boolean Implements CoreV4.IProduct.SupportUserGroups
        Get
            'There are no users
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Defines the Tortenix Product ID for use with tortenix load reports.  
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property ProductID As CoreV4.TortenixProductID Implements CoreV4.IProduct.ProductID
        Get
            ' The plain number is converted to the TortenixProductID enum on return.
            Return 3
        End Get
    End Property

    ''' <summary>
    ''' Gets the default style for this software module
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property DefaultStyle As String Implements CoreV4.IProduct.DefaultStyle
        Get
            ' Must match the TortenixBlack.isl file name that the splash screen loads from the
            ' Styles folder.
            Return "TortenixBlack"
        End Get
    End Property

End Class
