/*
 * Declares the event delegates and event interfaces of the mail component, the interface of its
 * mail object, and two sink helper classes that hold one delegate per event. The two event
 * provider classes implement the event interfaces explicitly. A handler added or removed through
 * an interface reference is passed to the provider's add_ or remove_ method for that event.
 */
namespace AOSMTPEXLib
{
    // The interop declarations that the event providers (AOSMTPEXLib.cs) and EllaVik name. The mail
    // component itself cannot be had: MailClass, which implements Mail, comes from its stand-in in
    // stubs/AOSMTPEX. No caller raises or handles the events, so their delegates carry no arguments.

    public delegate void _IMailEvents_OnTestEmailAddrEventHandler();
    public delegate void _IMailEvents_OnGetEmailServerEventHandler();
    public delegate void _IMailEvents_OnServerRespondEventHandler();
    public delegate void _IMailEvents_OnSendCommandEventHandler();
    public delegate void _IMailEvents_OnAuthenticatedEventHandler();
    public delegate void _IMailEvents_OnConnectedEventHandler();
    public delegate void _IMailEvents_OnErrorEventHandler();
    public delegate void _IMailEvents_OnSendingEventHandler();
    public delegate void _IMailEvents_OnClosedEventHandler();
    public delegate void _IFastSenderEvents_OnSentEventHandler();

    /// <summary>
    /// Declares one event for each mail delegate above. OnSent is not among them and is declared on
    /// the fast sender interface instead.
    /// </summary>
    public interface _IMailEvents_Event
    {
        event _IMailEvents_OnTestEmailAddrEventHandler OnTestEmailAddr;
        event _IMailEvents_OnGetEmailServerEventHandler OnGetEmailServer;
        event _IMailEvents_OnServerRespondEventHandler OnServerRespond;
        event _IMailEvents_OnSendCommandEventHandler OnSendCommand;
        event _IMailEvents_OnAuthenticatedEventHandler OnAuthenticated;
        event _IMailEvents_OnConnectedEventHandler OnConnected;
        event _IMailEvents_OnErrorEventHandler OnError;
        event _IMailEvents_OnSendingEventHandler OnSending;
        event _IMailEvents_OnClosedEventHandler OnClosed;
    }

    /// <summary>
    /// OnSent is this interface's only event, and it uses the single fast sender delegate.
    /// </summary>
    public interface _IFastSenderEvents_Event
    {
        event _IFastSenderEvents_OnSentEventHandler OnSent;
    }

    // The members of the mail object that EllaVik calls. AddRecipientEx's type is 0 To, 1 Cc, 2 Bcc;
    // SendMail returns 0 when the message was sent, and GetLastErrDescription tells why it was not.
    public interface IMail
    {
        string RegisterKey { get; set; }
        int BodyFormat { get; set; }
        string ServerAddr { get; set; }
        int ServerPort { get; set; }
        string From { get; set; }
        string FromAddr { get; set; }
        string ReplyTo { get; set; }
        string Subject { get; set; }
        string BodyText { get; set; }
        /// <summary>
        /// AuthType, like BodyFormat, is a plain int, so the compiler checks no range; only values
        /// the component accepts should be assigned.
        /// </summary>
        int AuthType { get; set; }
        string UserName { get; set; }
        string Password { get; set; }
        void Reset();
        int AddRecipientEx(string email, int recipientType);
        int AddAttachment(string fileName);
        /// <summary>
        /// Because SendMail signals failure through its return value, callers must check it before
        /// reading GetLastErrDescription.
        /// </summary>
        int SendMail();
        string GetLastErrDescription();
    }

    /// <summary>
    /// Mail adds nothing of its own, so a value typed as Mail exposes exactly the members of IMail.
    /// </summary>
    public interface Mail : IMail
    {
    }

    /// <summary>
    /// Holds public, mutable fields and no logic. Until they are assigned, the cookie is 0 and
    /// every delegate field is null, so code that reads a field must expect null.
    /// </summary>
    internal sealed class _IMailEvents_SinkHelper
    {
        public int m_dwCookie;
        public _IMailEvents_OnTestEmailAddrEventHandler m_OnTestEmailAddrDelegate;
        public _IMailEvents_OnGetEmailServerEventHandler m_OnGetEmailServerDelegate;
        public _IMailEvents_OnServerRespondEventHandler m_OnServerRespondDelegate;
        public _IMailEvents_OnSendCommandEventHandler m_OnSendCommandDelegate;
        public _IMailEvents_OnAuthenticatedEventHandler m_OnAuthenticatedDelegate;
        public _IMailEvents_OnConnectedEventHandler m_OnConnectedDelegate;
        public _IMailEvents_OnErrorEventHandler m_OnErrorDelegate;
        public _IMailEvents_OnSendingEventHandler m_OnSendingDelegate;
        public _IMailEvents_OnClosedEventHandler m_OnClosedDelegate;
    }

    /// <summary>
    /// Same layout as the mail sink helper, reduced to the one OnSent delegate.
    /// </summary>
    internal sealed class _IFastSenderEvents_SinkHelper
    {
        public int m_dwCookie;
        public _IFastSenderEvents_OnSentEventHandler m_OnSentDelegate;
    }

    // The events of the interfaces hand on to the providers' add_/remove_ methods.
    internal sealed partial class _IMailEvents_EventProvider
    {
        /// <summary>
        /// Because these are explicit interface implementations, the events can be reached only
        /// through an _IMailEvents_Event reference, not through a variable of the provider's own
        /// type.
        /// </summary>
        event _IMailEvents_OnTestEmailAddrEventHandler _IMailEvents_Event.OnTestEmailAddr { add { add_OnTestEmailAddr(value); } remove { remove_OnTestEmailAddr(value); } }
        event _IMailEvents_OnGetEmailServerEventHandler _IMailEvents_Event.OnGetEmailServer { add { add_OnGetEmailServer(value); } remove { remove_OnGetEmailServer(value); } }
        event _IMailEvents_OnServerRespondEventHandler _IMailEvents_Event.OnServerRespond { add { add_OnServerRespond(value); } remove { remove_OnServerRespond(value); } }
        event _IMailEvents_OnSendCommandEventHandler _IMailEvents_Event.OnSendCommand { add { add_OnSendCommand(value); } remove { remove_OnSendCommand(value); } }
        event _IMailEvents_OnAuthenticatedEventHandler _IMailEvents_Event.OnAuthenticated { add { add_OnAuthenticated(value); } remove { remove_OnAuthenticated(value); } }
        event _IMailEvents_OnConnectedEventHandler _IMailEvents_Event.OnConnected { add { add_OnConnected(value); } remove { remove_OnConnected(value); } }
        event _IMailEvents_OnErrorEventHandler _IMailEvents_Event.OnError { add { add_OnError(value); } remove { remove_OnError(value); } }
        event _IMailEvents_OnSendingEventHandler _IMailEvents_Event.OnSending { add { add_OnSending(value); } remove { remove_OnSending(value); } }
        event _IMailEvents_OnClosedEventHandler _IMailEvents_Event.OnClosed { add { add_OnClosed(value); } remove { remove_OnClosed(value); } }
    }

    internal sealed partial class _IFastSenderEvents_EventProvider
    {
        /// <summary>
        /// The same explicit forwarding as above, for the one fast sender event.
        /// </summary>
        event _IFastSenderEvents_OnSentEventHandler _IFastSenderEvents_Event.OnSent { add { add_OnSent(value); } remove { remove_OnSent(value); } }
    }
}
