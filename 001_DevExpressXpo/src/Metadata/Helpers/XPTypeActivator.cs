/*
 * Resolves a type by assembly simple name, checking assemblies already loaded in the current
 * AppDomain before loading by partial name, and returns null when no assembly is found.
 */
using System;
using System.Reflection;

namespace DevExpress.Xpo.Metadata.Helpers {
	public abstract class XPTypeActivator {
		public static Type GetType(string assemblyName, string typeName) {
			Assembly assembly = null;
			foreach(Assembly asm in AppDomain.CurrentDomain.GetAssemblies()) {
				if(asm.GetName().Name == assemblyName) {
					assembly = asm;
					break;
				}
			}
			if(assembly == null)
				assembly = Assembly.LoadWithPartialName(assemblyName);
			if(assembly != null)
				return assembly.GetType(typeName);
			return null;
		}
	}
}
