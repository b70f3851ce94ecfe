#pragma warning disable 1591

namespace My {
    using System.ComponentModel;
    using System.Diagnostics;
    
    
    /// <summary>
    ///   Provides access to the Computer singleton object.
    /// </summary>
    [EditorBrowsable(EditorBrowsableState.Never)]
    [System.CodeDom.Compiler.GeneratedCode("MyTemplate", "8.0.0.0")]
    internal class MyComputer : Microsoft.VisualBasic.Devices.Computer {

        [DebuggerHidden]
        [EditorBrowsable(EditorBrowsableState.Never)]
        public MyComputer () {
        }
    }
}

#pragma warning restore 1591
