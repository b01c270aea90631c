/*
 * Data contract for the token service's JSON reply. ArcGISOnlineMapImagery reads Token, treating a
 * missing value as empty.
 */
using System.Runtime.Serialization;
using System.Runtime.CompilerServices;
namespace Infragistics.Controls.Maps
{
	[DataContract]
	[DontObfuscate]
	public class TokenResponseModel
	{
		[DataMember(Name = "token")]
		public string Token { get; set; }

		[DataMember(Name = "expires")]
		public long Expires { get; set; }

		[DataMember(Name = "ssl")]
		public bool Ssl { get; set; }
	}
}
