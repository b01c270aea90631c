/*
 * Obtains an ArcGIS user token and the map server's tile configuration over HTTP and pushes the
 * results into the ArcGISOnlineTileSource passed to the base constructor. Setting UserName and
 * Password (both non-empty) requests a token. The token callback sets UserToken on the UI thread,
 * and that change sends a configuration request to MapServerUri. The configuration callback sets
 * the tile source's LevelOfDetail to the number of levels returned. Both requests are
 * asynchronous. Failures end silently, with no retry and no error surfaced, so a bad endpoint or
 * bad credentials leave the previous state in place.
 */
using System;
using System.Net;
using System.Windows;
using System.Windows.Controls;
using System.IO;
using System.Runtime.CompilerServices;
using System.Runtime.Serialization.Json;
using System.Threading;

namespace Infragistics.Controls.Maps
{
	/// <summary>
	/// Define <see cref="ArcGISOnlineMapImagery"/> to display tiled map from local hosted ArcGIS Server
	/// </summary>
	[TSWidget()]
	[TSImportModuleAttribute("igniteui-core/httpRequestUtil", "HttpRequestUtil")]
	public class ArcGISOnlineMapImagery : GeographicMapImagery
	{
		#region Constants
		/// <summary>
		/// Relative path appended to the token endpoint. Slots 0 to 3 are the escaped user name,
		/// the escaped password, the referer as given, and the clamped expiration.
		/// </summary>
		private const string GenerateTokenExtUri = "generateToken?username={0}&password={1}&client=referer&referer={2}&expiration={3}&f=pjson";
		#endregion //Constants
		
		#region Members
		/// <summary>
		/// Sent as the expiration parameter. Values below 1 are raised to 1 at request time, while
		/// the stored value is kept as set.
		/// </summary>
		private int _defaultTokenTimeout;
		/// <summary>
		/// Base address for token generation; a missing trailing slash is added before use.
		/// </summary>
		private string _tokenGenerationEndPoint;
		/// <summary>
		/// Inserted into the request without escaping. An empty value makes token acquisition clear
		/// UserToken instead of sending a request.
		/// </summary>
		private string _refererUri;
		#endregion //Members
		
		#region Properties
		#region public int DefaultTokenTimeout
		/// <summary>
		/// Gets or sets the default Token time out value 
		/// </summary>
		public int DefaultTokenTimeout
		{
			get
			{
				return _defaultTokenTimeout;
			}
			// Every assignment, even one with an unchanged value, starts a new token request
			// through AcquireNewTokenInternal(true).
			set
			{
				_defaultTokenTimeout = value;
				AcquireNewTokenInternal(true);
			}
		}
		#endregion // DefaultTokenTimeout

		#region public string TokenGenerationEndPoint
		/// <summary>
		/// Gets or sets the Token generation endpoint value 
		/// </summary>
		public string TokenGenerationEndPoint
		{
			get
			{
				return _tokenGenerationEndPoint;
			}
			// Forces a fresh token request with the new endpoint, as the other token settings do.
			set
			{
				_tokenGenerationEndPoint = value;
				AcquireNewTokenInternal(true);
			}
		}
		#endregion // TokenGenerationEndPoint

		#region public string RefererUri
		/// <summary>
		/// Gets or sets the Referer URL 
		/// </summary>
		public string RefererUri
		{
			get
			{
				return _refererUri;
			}
			// Forces a fresh token request. An empty value results in UserToken being set to an
			// empty string.
			set
			{
				_refererUri = value;
				AcquireNewTokenInternal(true);
			}
		}
		#endregion // RefererUri

		#region public string MapServerUri
		/// <summary>
		/// Gets or sets the map Server URI .
		/// </summary>
		/// <value>The MapServerUri.</value>
		public string MapServerUri
		{
			get
			{
				return (string)GetValue(MapServerUriProperty);
			}
			set
			{
				SetValue(MapServerUriProperty, (string)value);
			}
		}
		internal const string MapServerUriPropertyName = "MapServerUri";

		/// <summary>
		/// Identifies the <see cref="MapServerUri"/> dependency property.
		/// </summary>
		/// <value>The identifier for the <see cref="MapServerUri"/> dependency property.</value>
		public static readonly DependencyProperty MapServerUriProperty = DependencyProperty.Register("MapServerUri", typeof(string), typeof(ArcGISOnlineMapImagery), new PropertyMetadata(null, MapServerUriChanged));

		/// <summary>
		/// Routes the change through OnPropertyChanged, which copies the URI to the tile source and
		/// requests the map server configuration.
		/// </summary>
		private static void MapServerUriChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			((ArcGISOnlineMapImagery)d).OnPropertyChanged(MapServerUriPropertyName, e.OldValue, e.NewValue);
		}
		#endregion // MapServerUri

		#region public string UserName
		/// <summary>
		/// Gets or sets the ArcGIS user name
		/// </summary>
		public string UserName
		{
			get
			{
				return (string)GetValue(UserNameProperty);
			}
			set
			{
				SetValue(UserNameProperty, (string)value);
			}
		}
		internal const string UserNamePropertyName = "UserName";

		/// <summary>
		/// Identifies the <see cref="UserName"/> dependency property.
		/// </summary>
		/// <value>The identifier for the <see cref="UserName"/> dependency property.</value>
		public static readonly DependencyProperty UserNameProperty = DependencyProperty.Register("UserName", typeof(string), typeof(ArcGISOnlineMapImagery), new PropertyMetadata(null, OnUserNameChanged));

		/// <summary>
		/// UserName and Password share one branch in OnPropertyChanged; a token is requested only
		/// once both are non-empty.
		/// </summary>
		private static void OnUserNameChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			((ArcGISOnlineMapImagery)d).OnPropertyChanged(UserNamePropertyName, e.OldValue, e.NewValue);
		}
		#endregion //UserName

		#region public string Password
		/// <summary>
		/// Gets or sets the ArcGIS user password
		/// </summary>
		public string Password
		{
			get
			{
				return (string)GetValue(PasswordProperty);
			}
			set
			{
				SetValue(PasswordProperty, (string)value);
			}
		}
		internal const string PasswordPropertyName = "Password";

		/// <summary>
		/// Identifies the <see cref="Password"/> dependency property.
		/// </summary>
		/// <value>The identifier for the <see cref="Password"/> dependency property.</value>
		public static readonly DependencyProperty PasswordProperty = DependencyProperty.Register("Password", typeof(string), typeof(ArcGISOnlineMapImagery), new PropertyMetadata(null, OnPasswordChanged));

		private static void OnPasswordChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			((ArcGISOnlineMapImagery)d).OnPropertyChanged(PasswordPropertyName, e.OldValue, e.NewValue);
		}
		#endregion // Password

		#region public string UserToken
		/// <summary>
		/// Gets or sets the ArcGIS map server user token.
		/// </summary>
		public string UserToken
		{
			get
			{
				return (string)GetValue(UserTokenProperty);
			}
			set
			{
				SetValue(UserTokenProperty, (string)value);
			}
		}
		internal const string UserTokenPropertyName = "UserToken";

		/// <summary>
		/// Identifies the <see cref="UserToken"/> dependency property.
		/// </summary>
		/// <value>The identifier for the <see cref="UserToken"/> dependency property.</value>
		public static readonly DependencyProperty UserTokenProperty = DependencyProperty.Register("UserToken", typeof(string), typeof(ArcGISOnlineMapImagery), new PropertyMetadata(null, OnUserTokenChanged));

		/// <summary>
		/// A token change reaches the tile source and also triggers a configuration request, which
		/// is how private maps get loaded once a token arrives.
		/// </summary>
		private static void OnUserTokenChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			((ArcGISOnlineMapImagery)d).OnPropertyChanged(UserTokenPropertyName, e.OldValue, e.NewValue);
		}
		#endregion // UserToken

		#region public bool IsMapPublic
		/// <summary>
		/// Gets or sets whether the map is public or private.
		/// </summary>
		public bool IsMapPublic
		{
			get
			{
				return (bool)GetValue(IsMapPublicProperty);
			}
			set
			{
				SetValue(IsMapPublicProperty, (bool)value);
			}
		}
		internal const string IsMapPublicPropertyName = "IsMapPublic";

		/// <summary>
		/// Identifies the <see cref="IsMapPublic"/> dependency property.
		/// </summary>
		/// <value>The identifier for the <see cref="IsMapPublic"/> dependency property.</value>
		public static readonly DependencyProperty IsMapPublicProperty = DependencyProperty.Register("IsMapPublic", typeof(bool), typeof(ArcGISOnlineMapImagery), new PropertyMetadata(true, IsMapPublicChanged));

		/// <summary>
		/// IsMapPublic defaults to true, so the configuration request omits the token unless this
		/// is set to false.
		/// </summary>
		private static void IsMapPublicChanged(DependencyObject d, DependencyPropertyChangedEventArgs e)
		{
			((ArcGISOnlineMapImagery)d).OnPropertyChanged(IsMapPublicPropertyName, e.OldValue, e.NewValue);
		}
		#endregion // IsMapPublic

		#endregion // Properties

		#region Methods
		#region Init & Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="ArcGISOnlineMapImagery"/> class.
		/// </summary>
		public ArcGISOnlineMapImagery() : base( new ArcGISOnlineTileSource() )
		{
			// Fields are assigned directly rather than through the properties, so construction
			// itself does not start a token request.
			_refererUri = "localhost";
			_tokenGenerationEndPoint = "https://www.arcgis.com/sharing/";			
			_defaultTokenTimeout = 60;
			UserToken = null;
		}
		#endregion // Init & Constructor

		#region Public Methods

		/// <summary>
		/// Acquire a new user token
		/// </summary>
		public void AcquireNewToken()
		{
			// Always forces a request, even when a token is already present.
			AcquireNewTokenInternal(true);
		}
		#endregion // Public Methods

		#region Private methods
		/// <summary>
		/// Queues the action on the owner's dispatcher and returns at once. Response callbacks use
		/// this so that dependency properties and the tile source are touched on the UI thread
		/// rather than the network callback thread.
		/// </summary>
		private void ExecuteOnDispatcher(Action method)
		{
			this.Dispatcher.BeginInvoke(new ThreadStart(() =>
			{
				method();

			}), null);
		}

		/// <summary>
		/// With forceTokenRetrieve false, a request is made only to refresh an existing token. When
		/// no token exists, it goes straight to the configuration request. Any validation failure
		/// sets UserToken to an empty string, which itself triggers the UserToken change path.
		/// </summary>
		private void AcquireNewTokenInternal(bool forceTokenRetrieve)
		{
			if (!string.IsNullOrEmpty(UserToken) || forceTokenRetrieve)
			{
				string tokenEndPoint = TokenGenerationEndPoint;
				if (string.IsNullOrEmpty(tokenEndPoint))
				{
					UserToken = "";
					return;
				}

				// Ensures the endpoint ends in a slash so that generateToken becomes a child path
				// of it.
				if (tokenEndPoint.Substring(tokenEndPoint.Length - 1, 1) != @"/")
				{
					tokenEndPoint += @"/";
				}

				string referrerUrl = RefererUri;
				if (string.IsNullOrEmpty(referrerUrl))
				{
					UserToken = "";
					return;
				}

				int timeOut = DefaultTokenTimeout;
				// Clamps the expiration, so 0 or -5 is sent as 1.
				if (timeOut < 1)
				{
					timeOut = 1;
				}

				// UserName and Password are escaped and null becomes empty, so characters such as
				// & or = cannot split the query. The referer is inserted as is.
				tokenEndPoint = tokenEndPoint + string.Format(GenerateTokenExtUri, Uri.EscapeDataString(UserName ?? ""), Uri.EscapeDataString(Password ?? ""), referrerUrl, timeOut );

				// A relative or malformed result aborts with an empty token rather than letting
				// WebRequest.Create throw.
				if (!Uri.IsWellFormedUriString(tokenEndPoint, UriKind.Absolute))
				{
					UserToken = "";
					return;
				}

				var webRequest = WebRequest.Create(tokenEndPoint);
				// The generic type argument chooses how GetResponseCompleted deserializes and
				// handles the reply.
				webRequest.BeginGetResponse(GetResponseCompleted<TokenResponseModel>, webRequest);
			}
			else
			{
				RequestMapServerConfiguration();
			}
		}

		private void RequestMapServerConfiguration()
		{
			// With no server URI there is nothing to configure. The method is called again when
			// MapServerUri changes.
			if (string.IsNullOrEmpty(MapServerUri))
				return;

			string mapServerUri = MapServerUri;
			// Drops a single trailing slash so the query string attaches directly to the service
			// path.
			if (mapServerUri.Substring(mapServerUri.Length - 1, 1) == @"/")
			{
				mapServerUri = mapServerUri.Remove(mapServerUri.Length - 1, 1);
			}

			if (!IsMapPublic)
			{
				// A private map without a token is skipped here. The request is repeated when the
				// UserToken change arrives.
				if (string.IsNullOrEmpty(UserToken))
					return;

				mapServerUri = string.Format(@"{0}?f=json&token={1}", mapServerUri, UserToken);
			}
			else
			{
				mapServerUri = string.Format(@"{0}?f=json", mapServerUri);
			}

			// Malformed addresses are dropped silently instead of making WebRequest.Create throw.
			if (!Uri.IsWellFormedUriString(mapServerUri, UriKind.Absolute))
				return;

			var webRequest = WebRequest.Create(mapServerUri);
			webRequest.BeginGetResponse(GetResponseCompleted<MapServerResponseModel>, webRequest);
		}

		/// <summary>
		/// Runs as the BeginGetResponse callback, off the UI thread. The WebRequest comes back
		/// through AsyncState. Network errors, deserialization errors and null results all return
		/// without changing state. A WebException's attached response is closed, and a successful
		/// response is closed in finally.
		/// </summary>
		private void GetResponseCompleted<T>(IAsyncResult res) where T : class
		{
			WebRequest webRequest = (WebRequest)res.AsyncState;
			WebResponse webResponse;
			try
			{
				webResponse = webRequest.EndGetResponse(res);
			}
			catch (WebException ex)
			{
				// An error status still carries a response that holds the connection.
				if (ex.Response != null)
					ex.Response.Close();
				return;
			}
			catch (Exception)
			{
				return;
			}

			T responseModel;
			try
			{
				using (Stream stream = webResponse.GetResponseStream())
				{
					var jsonSerializer = new DataContractJsonSerializer(typeof(T));
					responseModel = (T)jsonSerializer.ReadObject(stream);
				}
			}
			catch (Exception)
			{
				return;
			}
			finally
			{
				webResponse.Close();
			}
			if (responseModel == null)
				return;

			// Dispatches on the type argument's simple name, so renaming either response model
			// type would silently stop it from being handled.
			string responseModelType = typeof(T).Name;

			switch (responseModelType)
			{
				case "TokenResponseModel":
					{
						TokenResponseModel tokenResponse = responseModel as TokenResponseModel;
						if (tokenResponse != null)
						{
							// A reply without a token field yields an empty string, which clears
							// the token instead of leaving it null.
							string token = "";
							if (tokenResponse.Token != null)
							{
								token = tokenResponse.Token;
							}
							ExecuteOnDispatcher(() =>
							{
								UserToken = token;
							});
						}
					}
					break;
				case "MapServerResponseModel":
					{
						MapServerResponseModel model = responseModel as MapServerResponseModel;
						if (model != null && model.TileInfo != null)
						{
							// The level count is the number of lods entries: a reply listing 20
							// levels sets LevelOfDetail to 20. The value is captured before
							// dispatching so the queued action does not read the model later.
							int levels = model.TileInfo.LevelOfDetails.Count;
							// call back to the UI thread
							ExecuteOnDispatcher(() =>
							{
								(this.TileSource as ArcGISOnlineTileSource).LevelOfDetail = levels;
							});

						}
					}
					break;
			}
		}
		/// <summary>
		/// Central handler for all dependency property changes in this class. It forwards values to
		/// the tile source and starts the follow-up request where needed, then reports the change
		/// via OnPropertyUpdated.
		/// </summary>
		private void OnPropertyChanged(string propertyName, object oldValue, object newValue)
		{
			ArcGISOnlineTileSource tileSrc = this.TileSource as ArcGISOnlineTileSource;
			switch (propertyName)
			{
				case MapServerUriPropertyName:
					if (tileSrc != null)
					{
						tileSrc.MapServerUri = newValue as string;
					}
					// The tile source gets the new URI before the configuration request is made,
					// so it is already up to date when LevelOfDetail arrives.
					RequestMapServerConfiguration();
					break;
				case UserNamePropertyName:
				case PasswordPropertyName:
					// Returning here, rather than breaking, also skips OnPropertyUpdated while
					// either credential is empty.
					if (string.IsNullOrEmpty(UserName) || string.IsNullOrEmpty(Password))
						return;
					AcquireNewTokenInternal(true);
					break;
				case UserTokenPropertyName:
					// The token is read again when the queued action runs, so the tile source
					// receives whatever value is current at that moment.
					ExecuteOnDispatcher(() =>
					{
						tileSrc.UserToken = UserToken;
					});
					RequestMapServerConfiguration();
					break;
				case IsMapPublicPropertyName:
					// Only copied to the tile source; no new configuration request is made for
					// this change.
					tileSrc.IsMapPublic = IsMapPublic;
					break;
			}
			OnPropertyUpdated(propertyName, oldValue, newValue);
		}
		#endregion // Private methods

		#endregion // Methods
	}
}
