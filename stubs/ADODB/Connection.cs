// Stand-in for the ADODB interop assembly (ADO Connection). It is not ADO: it only lets callers
// build; Open and Execute throw, because ADO (a Windows COM library) is not available here, and
// Close has nothing to close.
using System;

namespace ADODB
{
    public interface Connection
    {
        string ConnectionString { get; set; }
        void Open();
        void Execute(string commandText);
        void Close();
    }

    public class ConnectionClass : Connection
    {
        const string Msg = "ADO (ADODB) is not available here; this is a stand-in.";
        public string ConnectionString { get; set; }
        public void Open() { throw new NotSupportedException(Msg); }
        public void Execute(string commandText) { throw new NotSupportedException(Msg); }
        public void Close() { }
    }
}
