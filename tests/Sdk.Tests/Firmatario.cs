/*
 * A RealProxy over CCypher.Digest that answers every call itself: the return value and each ref or
 * out argument come from Vuoto, and all other arguments are passed back as given.
 */
using System;
using System.Linq;
using System.Reflection;

namespace Sdk.Tests
{
	// The smart-card signer (a component that is not here): every call succeeds, with empty or zero values.
	class Firmatario : System.Runtime.Remoting.Proxies.RealProxy
	{
		public Firmatario() : base(typeof(CCypher.Digest)) { }

		/// <summary>
		/// bool gives true, other value types give their default, types a string fits into (such as
		/// object) give an empty string, and the rest give null.
		/// </summary>
		static object Vuoto(Type t) => t == typeof(bool) ? true : t.IsValueType && t != typeof(void) ? Activator.CreateInstance(t) : t.IsAssignableFrom(typeof(string)) ? "" : null;

		public override System.Runtime.Remoting.Messaging.IMessage Invoke(System.Runtime.Remoting.Messaging.IMessage m)
		{
			var c = (System.Runtime.Remoting.Messaging.IMethodCallMessage)m;
			MethodInfo mi = (MethodInfo)c.MethodBase;
			object[] args = mi.GetParameters().Select((p, i) => p.ParameterType.IsByRef ? Vuoto(p.ParameterType.GetElementType()) : c.Args[i]).ToArray();
			return new System.Runtime.Remoting.Messaging.ReturnMessage(Vuoto(mi.ReturnType), args, args.Length, c.LogicalCallContext, c);
		}
	}
}
