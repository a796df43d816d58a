<Assembly: System.Reflection.AssemblyTitle("{0}")>
<Assembly: System.Reflection.AssemblyDescription("{1}")>
<Assembly: System.Reflection.AssemblyCompany("{2}")>
<Assembly: System.Reflection.AssemblyProduct("{3}")>
<Assembly: System.Reflection.AssemblyCopyright("{4}")>
<Assembly: System.Reflection.AssemblyTrademark("{5}")>
<Assembly: System.Reflection.AssemblyVersion("{6}")>
<Assembly: System.Reflection.AssemblyFileVersion("{7}")>
