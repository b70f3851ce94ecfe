// Stand-in for the host API: the document, its graphics collection (the one list of all its
// objects, with unique Keys and OnCreate/OnDelete) and its plain XML file.
using System;
using System.Collections.Generic;
using System.Linq;

namespace Esprit
{
    public delegate void _IGraphicsCollectionEvents_OnCreateEventHandler(object GraphicsArray);
    public delegate void _IGraphicsCollectionEvents_OnDeleteEventHandler(object GraphicsArray);
    public delegate void _IDocumentEvents_BeforeDocumentCloseEventHandler();
    public delegate void _IDocumentEvents_BeforeDocumentSaveEventHandler();

    public partial class GraphicsCollection : EspritCollection<GraphicObject>
    {
        private readonly Document _document;
        private int _nextKey = 1;

        public GraphicsCollection(Document document) { _document = document; }

        public event _IGraphicsCollectionEvents_OnCreateEventHandler OnCreate;
        public event _IGraphicsCollectionEvents_OnDeleteEventHandler OnDelete;

        public override void Add(GraphicObject item)
        {
            if (item == null || _items.Contains(item)) return;
            if (string.IsNullOrEmpty(item.Key) || _items.Any(o => o.Key == item.Key))
                item.Key = NextKey();
            else if (int.TryParse(item.Key, out int k) && k >= _nextKey)
                _nextKey = k + 1;
            item.Owner = _document;
            if (item.Layer == null && !_document.Loading) item.Layer = _document.ActiveLayer;
            _items.Add(item);
            OnCreate?.Invoke(new GraphicsArray(item));
        }

        public override void Remove(object index)
        {
            var item = index as GraphicObject ?? this[index];
            if (_items.Remove(item)) OnDelete?.Invoke(new GraphicsArray(item));
        }

        private string NextKey()
        {
            while (_items.Any(o => o.Key == _nextKey.ToString())) _nextKey++;
            return (_nextKey++).ToString();
        }
    }

    public partial class Document
    {
        public Document(Application application)
        {
            Application = application;
            GraphicsCollection = new GraphicsCollection(this);
        }

        public Application Application { get; }

        public GraphicsCollection GraphicsCollection { get; }

        /// <summary>The file the document was opened from or saved to.</summary>
        public string FileName { get; set; } = "";

        public string Name => System.IO.Path.GetFileNameWithoutExtension(FileName ?? "");

        public event _IDocumentEvents_BeforeDocumentCloseEventHandler BeforeDocumentClose;
        public event _IDocumentEvents_BeforeDocumentSaveEventHandler BeforeDocumentSave;

        /// <summary>Writes the document as the stand-in's plain XML.</summary>
        public void SaveAs(string fileName)
        {
            BeforeDocumentSave?.Invoke();
            XmlModel.Save(this, fileName);
            FileName = fileName;
        }

        public void Save() => SaveAs(FileName);

        internal void RaiseBeforeDocumentClose() => BeforeDocumentClose?.Invoke();
    }
}
