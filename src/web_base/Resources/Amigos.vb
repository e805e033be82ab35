' The typed Resources classes are Friend: the run-time compile of App_GlobalResources makes public
' classes of the same names, and a public one here would clash with them (CS0436). The assemblies
' of the code-behind see them as friends.
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("sammweb")>
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("obtetor")>
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("obtetor_cs")>
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("sammmobile")>
<Assembly: Runtime.CompilerServices.InternalsVisibleTo("App")>
