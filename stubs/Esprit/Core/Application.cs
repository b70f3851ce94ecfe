// Stand-in for the host API: the application object that the host hands to each add-in, with
// its document, output window and the application events the add-ins handle.
using System;

namespace Esprit
{
    public delegate void _IApplicationEvents_AfterDocumentOpenEventHandler(string FileName);
    public delegate void _IApplicationEvents_AfterNewDocumentOpenEventHandler();
    public delegate void _IApplicationEvents_AfterTemplateOpenEventHandler(string FileName);
    public delegate void _IApplicationEvents_AfterDocumentCloseEventHandler();
    public delegate void _IApplicationEvents_BeforeQuitEventHandler();
    public delegate void _IApplicationEvents_BeforeCommandRunEventHandler(int nCmdId, int nAuxId, ref bool bOverride);

    public partial class Application
    {
        public Application()
        {
            OutputWindow = new OutputWindow();
        }

        public Document Document { get; private set; }

        public OutputWindow OutputWindow { get; }

        public event _IApplicationEvents_AfterDocumentOpenEventHandler AfterDocumentOpen;
        public event _IApplicationEvents_AfterNewDocumentOpenEventHandler AfterNewDocumentOpen;
        public event _IApplicationEvents_AfterTemplateOpenEventHandler AfterTemplateOpen;
        public event _IApplicationEvents_AfterDocumentCloseEventHandler AfterDocumentClose;
        public event _IApplicationEvents_BeforeQuitEventHandler BeforeQuit;
        public event _IApplicationEvents_BeforeCommandRunEventHandler BeforeCommandRun;

        /// <summary>Host side: a new empty document (raises AfterNewDocumentOpen).</summary>
        public Document NewDocument()
        {
            CloseDocument();
            Document = new Document(this);
            AfterNewDocumentOpen?.Invoke();
            return Document;
        }

        /// <summary>Host side: opens the stand-in's XML document; a ".est" file is a template.</summary>
        public Document OpenDocument(string fileName)
        {
            CloseDocument();
            var doc = new Document(this);
            XmlModel.Load(doc, fileName);
            doc.FileName = fileName;
            Document = doc;
            if (string.Equals(System.IO.Path.GetExtension(fileName), ".est", StringComparison.OrdinalIgnoreCase))
                AfterTemplateOpen?.Invoke(fileName);
            else
                AfterDocumentOpen?.Invoke(fileName);
            return doc;
        }

        /// <summary>Host side: closes the open document, if any.</summary>
        public void CloseDocument()
        {
            if (Document == null) return;
            Document.RaiseBeforeDocumentClose();
            Document = null;
            AfterDocumentClose?.Invoke();
        }

        /// <summary>Host side: a command of the host is about to run; true when an add-in took it over.</summary>
        public bool RaiseBeforeCommandRun(int commandId, int auxId)
        {
            bool overridden = false;
            BeforeCommandRun?.Invoke(commandId, auxId, ref overridden);
            return overridden;
        }

        /// <summary>Host side: the host is shutting down (BeforeQuit, then the document closes).</summary>
        public void Quit()
        {
            BeforeQuit?.Invoke();
            CloseDocument();
        }
    }

    /// <summary>The host's output window: what add-ins write to it goes to standard output.</summary>
    public partial class OutputWindow
    {
        public void Text(string text) => Console.Write(text);

        public void Clear() { }

        public bool Visible { get; set; }
    }
}
