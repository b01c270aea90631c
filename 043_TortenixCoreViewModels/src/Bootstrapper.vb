Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports Tortenix.Xperios.Core

''' <summary>
''' Shared service registry and session flags for the whole application; derived classes supply
''' StartUp and Shutdown.
''' </summary>
Public MustInherit Class Bootstrapper

  Public Enum UITypeEnum
    WPF
    UWP
    Xamarin
    ' The WPF bootstrappers name their kind: the core line-of-business shell (026) and the
    ' Xperios shell (030).
    LOB
    Sharepoint
  End Enum

  Public Delegate Sub BootStrapperPropertyChangedEventHandler(sender As Object, e As BootstrapperPropertyChangedEventArgs)

  Public Shared Event BootStrapperPropertyChanged As BootStrapperPropertyChangedEventHandler

  Public Shared Property InNoAdminMode As Boolean = False

  Public Shared Property InSupportMode As Boolean = False

  ''' <summary>
  ''' Multi-screen option; DatabaseManagerViewModel stores it as -1 (on) or 0 (None).
  ''' </summary>
  Public Shared Property MultiScreen As MultiSceenOptions = MultiSceenOptions.None

  Private Shared m_InShowIDsMode As Boolean = False
  Public Shared Property InShowIDsMode As Boolean
    Get
      Return m_InShowIDsMode
    End Get
    Set(value As Boolean)
      m_InShowIDsMode = value
      ' The sender is Nothing because the property is shared, so listeners tell changes apart by
      ' the property name.
      RaiseEvent BootStrapperPropertyChanged(Nothing, New BootstrapperPropertyChangedEventArgs("InShowIDsMode"))
    End Set
  End Property

  Public Shared Property IncludeMouseClicks As Boolean = False

  Public Shared Property InTestMode As Boolean = False

  Public Shared Property ShowHelpPopup As Boolean = False

  Public Shared Property UseVisualStudioVersionReports As Boolean = False

  Public Shared Property RunBackgroundThreads As Boolean = True

  Public Shared Property InsightIsStandAlone As Boolean = False

  Public Shared Property TimeOfLastInteraction As Date

  Public Shared Property UserCulture As String

  Public Shared Property UserLanguage As String

  Public Shared Property LogFileWriter As StreamWriter

  Public Shared Property SessionManager As ISessionManager

  Public Shared Property UIThread_Context As SynchronizationContext

  Public Shared Function GetCoreResourceStream(ResourceName As String) As Stream
    Dim InsightAssembly As Assembly = Assembly.GetExecutingAssembly
    ' Names are prefixed with the assembly name and a dot, so "Logo.png" in assembly "App"
    ' becomes "App.Logo.png". An unknown name gives Nothing.
    Return InsightAssembly.GetManifestResourceStream(InsightAssembly.GetName.Name & "." & ResourceName)
  End Function

  Public Sub New()
    ' Constructing any bootstrapper switches IsDesignMode off; before that it stays True.
    IsDesignMode = False
  End Sub

  Public Shared Property PlatformHelper As IPlatformHelper
    Get
      ' Resolved on first read and cached. If resolution gives Nothing, it is tried again on the
      ' next read, and a set value replaces the cache.
      If m_PlatformHelper Is Nothing Then
        m_PlatformHelper = Bootstrapper.Resolve(Of IPlatformHelper)()
      End If
      Return m_PlatformHelper
    End Get
    Set(value As IPlatformHelper)
      m_PlatformHelper = value
    End Set
  End Property
  Private Shared Property m_PlatformHelper As IPlatformHelper

  Public Shared Property ZendevioAuthentication As IZendevioAuthentication
    Get
      If m_ZendevioAuthentication Is Nothing Then
        m_ZendevioAuthentication = Bootstrapper.Resolve(Of IZendevioAuthentication)()
      End If
      Return m_ZendevioAuthentication
    End Get
    Set(value As IZendevioAuthentication)
      m_ZendevioAuthentication = value
    End Set
  End Property
  Private Shared Property m_ZendevioAuthentication As IZendevioAuthentication

  Public Shared Property IsDesignMode As Boolean = True

  Public Shared Property UIType As UITypeEnum

#Region " BootStrapper "
  Public MustOverride Sub StartUp(CatchAllErrors As Boolean)

  Public MustOverride Sub Shutdown()

#End Region

#Region " IOC "

  Private Shared ReadOnly Providers As New Dictionary(Of Type, Func(Of Object))

  Private Shared ReadOnly RegisteredControls As New Dictionary(Of String, Object)

  Public Shared Sub Bind(Of TKey, TConcrete As TKey)()
    ' A later Bind for the same key replaces the earlier one. Each Resolve builds a fresh
    ' TConcrete through reflection.
    Providers(GetType(TKey)) = Function()
                                 Return ResolveByType(GetType(TConcrete))
                               End Function
  End Sub

  Public Shared Sub Bind(Of T)(instance As T)
    ' Every Resolve returns this same instance.
    Providers(GetType(T)) = Function() instance
  End Sub

  ''' <summary>
  ''' This method handles type resolution for Specific concrete types. Instances are
  ''' resolved by invoking the type's constructor. Instances are resolved by retrieving the
  ''' 'Instance' field.
  ''' </summary>
  Private Shared Function ResolveByType(type As Type) As Object
    ' Providers were not used in resolving this type. For concrete types, the instance should be
    ' resolved by calling the class' constructor. For singleton types, the instance should be resolved
    ' by retrieving the 'Instance' field and getting its value.

    ' Attempt to treat this type as a concrete type by invoking the constructor if any.
    Dim constructor = type.GetConstructors().FirstOrDefault()
    ' Only the first public constructor is used, and each parameter goes back through Resolve,
    ' so bindings apply to dependencies too.
    If constructor IsNot Nothing Then
      Dim args = constructor.GetParameters().Select(Function(p) Resolve(p.ParameterType)).ToArray()
      Return constructor.Invoke(args)
    End If

    ' Attempt to treat this type as a singleton by retrieving its instance.
    Dim field = type.GetField("Instance")
    ' With no public constructor and no 'Instance' field, Nothing is returned rather than an
    ' exception.
    If field Is Nothing Then
      Return Nothing
    End If
    Return field.GetValue(Nothing)
  End Function

  Public Shared Function Resolve(Of TKey)() As TKey
    Return DirectCast(Resolve(GetType(TKey)), TKey)
  End Function

  Public Shared Function Resolve(type As Type) As Object
    Dim provider As Func(Of Object) = Nothing
    ' Bindings always take precedence over reflection.
    If Providers.TryGetValue(type, provider) Then
      ' This type was registered as a provider, so its value was set by
      ' invoking the registered delegate. This allows instances to be returned by
      ' code other than its constructor.
      Return provider()
    End If

    Return ResolveByType(type)
  End Function

  Public Shared Sub RegisterControl(Key As String, Instance As Object)
    ' Dictionary.Add throws on a duplicate key, so each key can be registered once.
    RegisteredControls.Add(Key, Instance)
  End Sub

  Public Shared Function RegisteredObject(Of T)(Key As String) As T
    ' A missing key gives the default of T instead of throwing.
    If RegisteredControls.ContainsKey(Key) Then
      Return CType(RegisteredControls(Key), T)
    Else
      Return Nothing
    End If
  End Function

#End Region

End Class

Public Enum MultiSceenOptions
  None = 0
End Enum
