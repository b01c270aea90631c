/*
 * Data contracts that DataContractJsonSerializer fills from a map server's JSON description,
 * matching the lowercase JSON keys. ArcGISOnlineMapImagery reads the number of lods entries. Keys
 * absent from the reply leave their members at default values.
 */
using System.Runtime.Serialization;
using System.Runtime.CompilerServices;
using System.Collections.Generic;

namespace Infragistics.Controls.Maps
{
	[DataContract]
	[DontObfuscate]
	public class MapServerResponseModel
	{
		[DataMember(Name = "name")]
		public string Name { get; set; }

		[DataMember(Name = "tileInfo")]
		public TileInfoResponseModel TileInfo { get; set; }
	}

	[DataContract]
	[DontObfuscate]
	public class TileInfoResponseModel
	{
		[DataMember(Name = "lods")]
		[TSClientName("lods")]
		public List<LevelOfDetailResponseModel> LevelOfDetails { get; set; }
	}

	[DataContract]
	[DontObfuscate]
	public class LevelOfDetailResponseModel
	{
		[DataMember(Name = "level")]
		public int Level { get; set; }

		[DataMember(Name = "resolution")]
		public float Resolution { get; set; }

		[DataMember(Name = "scale")]
		public float Scale { get; set; }
	}
}
