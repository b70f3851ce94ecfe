/*
 * Defines a disposable contract for managing an add-in's connection to the Esprit host. It exposes
 * events for connect, disconnect, document initialize and close, and application shutdown, each
 * typed by a nested delegate, plus a connection count and the connected add-in.
 */
namespace CallaNia.AnnexLibraries
{
    using System;

    public interface IConnectionManager : IDisposable
    {
        #region Delegates

        public delegate void AddInConnectEventHandler(Esprit.Application espritApplication);

        public delegate void AddInDisconnectEventHandler();

        /// <summary>
        /// The flag lets close handlers tell a normal document close apart from one caused by the
        /// host shutting down.
        /// </summary>
        public delegate void DocumentClosedEventHandler(bool espritIsShuttingDown);

        public delegate void DocumentInitializeEventHandler(Esprit.Document espritDocument, string fileName);

        public delegate void EspritApplicationShutdownEventHandler();

        #endregion

        #region Public Events

        event AddInConnectEventHandler AddInConnect;

        event AddInDisconnectEventHandler AddInDisconnect;

        event DocumentClosedEventHandler DocumentClosed;

        event DocumentInitializeEventHandler DocumentInitialize;

        event EspritApplicationShutdownEventHandler EspritApplicationShutdown;

        #endregion

        #region Properties
        int ConnectionCount { get; }

        IEspritAddIn EspritAddIn { get; }

        #endregion

        #region Methods

        /// <summary>
        /// The calling application arrives as an untyped object, so implementations must cast it
        /// themselves.
        /// </summary>
        void OnConnection(IEspritAddIn espritAddIn, object callingApplication);

        /// <summary>
        /// The mode uses the same Extensibility enum that IDTExtensibility2 passes to its own
        /// disconnection callback.
        /// </summary>
        void OnDisconnection(Extensibility.ext_DisconnectMode RemoveMode);

        #endregion
    }
}
