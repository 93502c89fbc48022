// Build step of the COM stand-ins: Mono has no COM activation, so calls to Type.GetTypeFromProgID and
// Marshal.ReleaseComObject in a compiled part are pointed at JetStandIn.ComActivation (same signatures).
using System;
using System.IO;
using System.Linq;
using Mono.Cecil;
using Mono.Cecil.Cil;

static class RedirectComActivation
{
    static int Main(string[] args)
    {
        var bytes = File.ReadAllBytes(args[0]);
        var module = ModuleDefinition.ReadModule(new MemoryStream(bytes));
        var jet = module.AssemblyReferences.FirstOrDefault(r => r.Name == "JetStandIn");
        if (jet == null) module.AssemblyReferences.Add(jet = new AssemblyNameReference("JetStandIn", new Version(0, 0, 0, 0)));
        var activation = new TypeReference("JetStandIn", "ComActivation", module, jet);
        bool changed = false;
        foreach (var type in module.GetTypes())
            foreach (var method in type.Methods.Where(m => m.HasBody))
                foreach (var ins in method.Body.Instructions)
                {
                    var callee = ins.Operand as MethodReference;
                    // Type.GetTypeFromProgID also has overloads with two and three parameters; the
                    // one-parameter check leaves calls to those pointing at System.Type.
                    if (ins.OpCode != OpCodes.Call || callee == null || callee.Parameters.Count != 1) continue;
                    bool progId = callee.DeclaringType.FullName == "System.Type" && callee.Name == "GetTypeFromProgID";
                    bool release = callee.DeclaringType.FullName == "System.Runtime.InteropServices.Marshal" && callee.Name == "ReleaseComObject";
                    if (!progId && !release) continue;
                    var target = new MethodReference(callee.Name, callee.ReturnType, activation);
                    target.Parameters.Add(new ParameterDefinition(callee.Parameters[0].ParameterType));
                    ins.Operand = module.Import(target);
                    changed = true;
                }
        if (changed) module.Write(args[0]);
        return 0;
    }
}
