/*
 * Inherits the shared client and request helpers from ProxyBase unchanged.
 */
using VelneNor.SDK.Base;

namespace VelneNor.SDK;


public class DocumentAI : ProxyBase
{
    public DocumentAI() : base()
    { }
}
