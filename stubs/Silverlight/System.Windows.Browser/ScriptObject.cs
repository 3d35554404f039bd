// Compile-level stand-in for the Silverlight plug-in's System.Windows.Browser.ScriptObject (no browser runs here).
// Other helpers (005, 008, 009 apps) may add missing members here with small edits.
// A script object holds named properties; a property that is a Delegate (or another ScriptObject with a
// function) is a function the managed code can call, the way page script functions are called in a browser.
using System;
using System.Collections.Generic;

namespace System.Windows.Browser
{
    public class ScriptObject
    {
        private readonly Dictionary<string, object> _properties = new Dictionary<string, object>(StringComparer.Ordinal);
        private readonly Delegate _function;

        public ScriptObject()
        {
        }

        /// <summary>A script function object: InvokeSelf calls the delegate.</summary>
        public ScriptObject(Delegate function)
        {
            _function = function;
        }

        public virtual object GetProperty(string name)
        {
            object value;
            return _properties.TryGetValue(name, out value) ? value : null;
        }

        public virtual void SetProperty(string name, object value)
        {
            _properties[name] = value;
        }

        public virtual object Invoke(string name, params object[] args)
        {
            object member = GetProperty(name);
            ScriptObject scriptFunction = member as ScriptObject;
            if (scriptFunction != null)
                return scriptFunction.InvokeSelf(args);
            Delegate function = member as Delegate;
            if (function == null)
                throw new InvalidOperationException("Failed to Invoke: " + name + ".");
            return Call(function, args);
        }

        public virtual object InvokeSelf(params object[] args)
        {
            if (_function == null)
                throw new InvalidOperationException("Failed to Invoke: the object is not a function.");
            return Call(_function, args);
        }

        private static object Call(Delegate function, object[] args)
        {
            args = args ?? new object[0];
            // A function written as Func<object[], object> takes the whole argument list, like a script function.
            if (function is Func<object[], object>)
                return ((Func<object[], object>)function)(args);
            return function.DynamicInvoke(args);
        }
    }
}
