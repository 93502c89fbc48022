// Build step: copies a System.Data reference assembly with the namespaces
// System.Data.OleDb and System.Data.Odbc renamed away, so that the project's
// own "Imports System.Data.OleDb" binds to stubs/JetStandIn (see README.md, "Stand-ins").
using System;
using Mono.Cecil;

static class RenameDataNamespaces
{
    static int Main(string[] args)
    {
        var module = ModuleDefinition.ReadModule(args[0]);
        foreach (TypeDefinition type in module.Types)
            if (type.Namespace == "System.Data.OleDb" || type.Namespace == "System.Data.Odbc")
                type.Namespace = "System.Data.Renamed." + type.Namespace.Substring("System.Data.".Length);
        module.Write(args[1]);
        return 0;
    }
}
