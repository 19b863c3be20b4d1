// GetADR.cs and GetALD.cs name these two namespaces in their using lines; nothing in them is called yet.
namespace WelnoVik.localizedstring
{
    internal static class LocalizedStrings
    {
    }
}

namespace WelnoVik.proxyconfig
{
    internal static class ProxyConfig
    {
    }
}
