/*
 * Holds per-session settings and sends queries to the OpenAI/Query endpoint through the base
 * class's shared client. CreateSession must run first, since it sets the API key sent in each
 * request header and the organisation that QueryAsync puts in the request body.
 */
using Microsoft.Win32;
using System.ComponentModel.DataAnnotations;
using System.Net.Security;
using System.Text.Json;
using VelneNor.SDK.Base;
using VelneNor.SDKCore;
using VelneNor.SDKCore.Enums;
using VelneNor.SDKCore.Models.V1;

namespace VelneNor.SDK;

public class QuerySession(): ProxyBase(), IDisposable
{
    private Guid organisation = Guid.Empty;
    private int library = 0;
    private Guid section = Guid.Empty;
    private Guid category = Guid.Empty;
    private readonly List<KeyValuePair<string, string>> ContextList = [];

    public void CreateSession(Guid ApiKey, Guid Organisation, int Library, Guid Section, Guid Category = new Guid())
    {
        APIKey = ApiKey;
        organisation = Organisation;
        library = Library;
        category = Category;
        section = Section;
    }

    public async Task<QueryResponseModel> QueryAsync(string query)
    {
        QueryRequestModel queryRequestModel = new() { Organisation = organisation,  Query = query };
        ApiClientResult<QueryResponseModel> result = await GetObjectAsync<QueryResponseModel>("OpenAI/Query", "", queryRequestModel).ConfigureAwait(false);
        // The base call reports failure in its result, so this turns it into an exception carrying
        // the error text.
        if (!result.Success)
            throw new Exception(result.ErrorMessage);
        return result.Data;
    }
}
