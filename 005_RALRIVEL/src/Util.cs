using System;
using System.IO;
using System.Reflection;

namespace RALRIVEL {
  static class Util {
    // Loads an assembly the add-on references and the runtime did not find in the program's
    // folder: Interop assemblies from the ERP's shared x86 Common Files folder and every other
    // assembly from the ERP's x86 Program Files application folder.
    internal static Assembly CurrentDomain_AssemblyResolve(object sender, ResolveEventArgs args) {
      int iVirgula = args.Name.IndexOf(",");
      string Name = iVirgula >= 0 ? args.Name.Substring(0, iVirgula) : args.Name;
      string sAssInfo;
      if (Name.StartsWith("Interop.")) {
        sAssInfo = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFilesX86), "PRIMAVERA\\SG900"), Name + ".dll");
      }
      else {
        sAssInfo = Path.Combine(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86), "PRIMAVERA\\SG100\\Apl"), Name + ".dll");
      }
      if (File.Exists(sAssInfo)) return Assembly.LoadFrom(sAssInfo);
      // Returning null lets the runtime raise its normal load failure.
      return null;
    }
  }
}
