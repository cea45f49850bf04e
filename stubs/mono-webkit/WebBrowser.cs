// Stand-in for the browser engine that Mono's WebBrowser loads from the assembly mono-webkit
// (MONO_BROWSER_ENGINE=webkit). All of it is the Visual Basic class StandIn.Browser; this class only
// declares the interface and its CreateNewWindow event, whose delegate Visual Basic cannot declare.
namespace Mono.WebKit
{
    public class WebBrowser : StandIn.Browser, global::Mono.WebBrowser.IWebBrowser
    {
        public event global::Mono.WebBrowser.CreateNewWindowEventHandler CreateNewWindow;
    }
}
