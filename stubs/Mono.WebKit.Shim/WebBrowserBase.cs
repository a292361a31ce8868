// Stand-in browser engine for Mono's WinForms WebBrowser: the base class of Mono.WebKit.WebBrowser
// (stubs/mono-webkit). Only here because Visual Basic cannot declare IWebBrowser's event
// CreateNewWindow, whose delegate returns a value; it holds the events and lets the engine raise them.
using System;
using Mono.WebBrowser;
using Mono.WebBrowser.DOM;

namespace Mono.WebKit.Shim
{
    public abstract class WebBrowserBase : IWebBrowser
    {
        public abstract bool Initialized { get; }
        public abstract IWindow Window { get; }
        public abstract IDocument Document { get; }
        public abstract bool Offline { get; set; }
        public abstract INavigation Navigation { get; }
        public abstract bool Load(IntPtr handle, int width, int height);
        public abstract void Shutdown();
        public abstract void FocusIn(FocusOption focus);
        public abstract void FocusOut();
        public abstract void Activate();
        public abstract void Deactivate();
        public abstract void Resize(int width, int height);
        public abstract void Render(byte[] data);
        public abstract void Render(string html);
        public abstract void Render(string html, string uri, string contentType);
        public abstract void ExecuteScript(string script);

        /// <summary>
        /// Only CreateNewWindow, LoadStarted, LoadCommited, ProgressChanged and LoadFinished get
        /// raise helpers below; since C# lets only the declaring class invoke an event, derived
        /// engines can never raise the others, so their handlers are never called.
        /// </summary>
        public event NodeEventHandler KeyDown, KeyPress, KeyUp, MouseClick, MouseDoubleClick, MouseDown,
            MouseEnter, MouseLeave, MouseMove, MouseUp;
        public event EventHandler Focus, Blur, Loaded, Unloaded, Generic;
        public event CreateNewWindowEventHandler CreateNewWindow;
        public event AlertEventHandler Alert;
        public event StatusChangedEventHandler StatusChanged;
        public event SecurityChangedEventHandler SecurityChanged;
        public event LoadStartedEventHandler LoadStarted;
        public event LoadCommitedEventHandler LoadCommited;
        public event ProgressChangedEventHandler ProgressChanged;
        public event LoadFinishedEventHandler LoadFinished;
        public event ContextMenuEventHandler ContextMenuShown;
        public event NavigationRequestedEventHandler NavigationRequested;

        // True when the program cancelled the new window.
        protected bool RaiseCreateNewWindow() { var h = CreateNewWindow; return h != null && h(this, new CreateNewWindowEventArgs(false)); }
        protected void RaiseLoadStarted(string uri) { LoadStarted?.Invoke(this, new LoadStartedEventArgs(uri, "")); }
        protected void RaiseLoadCommited(string uri) { LoadCommited?.Invoke(this, new LoadCommitedEventArgs(uri)); }
        protected void RaiseProgressChanged(int progress, int max) { ProgressChanged?.Invoke(this, new ProgressChangedEventArgs(progress, max)); }
        protected void RaiseLoadFinished(string uri) { LoadFinished?.Invoke(this, new LoadFinishedEventArgs(uri)); }
    }
}
