// The class that Mono's WebBrowser control creates from the assembly mono-webkit when
// MONO_BROWSER_ENGINE=webkit. It is written in C# only because Visual Basic cannot declare
// IWebBrowser's CreateNewWindow event, whose delegate returns a value; the stand-in engine itself
// is Mono.WebKit.Engine in stubs/webkit-engine (Visual Basic). It never opens new windows.
namespace Mono.WebKit
{
    public class WebBrowser : Engine, Mono.WebBrowser.IWebBrowser
    {
        public event Mono.WebBrowser.CreateNewWindowEventHandler CreateNewWindow { add { } remove { } }
    }
}
