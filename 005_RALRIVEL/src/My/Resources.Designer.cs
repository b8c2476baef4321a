namespace RALRIVEL.My.Resources {
  /// <summary>
  ///   A strongly-typed resource class, for looking up localized strings, etc.
  /// </summary>
  [System.CodeDom.Compiler.GeneratedCode("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
  [System.Diagnostics.DebuggerNonUserCode()]
  [System.Runtime.CompilerServices.CompilerGenerated()]
  internal class Resources {
    private static System.Resources.ResourceManager resourceMan;

    /// <summary>
    ///   Returns the cached ResourceManager instance used by this class.
    /// </summary>
    internal static System.Resources.ResourceManager ResourceManager {
      get {
        if (ReferenceEquals(resourceMan, null)) {
          resourceMan = new System.Resources.ResourceManager("RALRIVEL.My.Resources", typeof(Resources).Assembly);
        }
        return resourceMan;
      }
    }

    internal static System.Drawing.Icon app_icon => (System.Drawing.Icon)ResourceManager.GetObject("app_icon");
  }
}
