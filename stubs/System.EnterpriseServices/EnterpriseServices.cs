// Stand-in for COM+ (System.EnterpriseServices): COM+ is not on this machine and Mono's
// ContextUtil throws NotImplementedException. Only what 006 and 031 use is here. A transaction
// is one Guid; a vote ends it, the next read of TransactionId begins a new one.
using System;

namespace System.EnterpriseServices
{
    public enum TransactionOption { Disabled, NotSupported, Supported, Required, RequiresNew }

    [AttributeUsage(AttributeTargets.Class)]
    public sealed class TransactionAttribute : Attribute
    {
        public TransactionAttribute(TransactionOption val) => Value = val;
        public TransactionOption Value { get; }
    }

    [AttributeUsage(AttributeTargets.Method)]
    public sealed class AutoCompleteAttribute : Attribute
    {
    }

    public abstract class ServicedComponent : MarshalByRefObject, IDisposable
    {
        public void Dispose() { }
    }

    public static class ContextUtil
    {
        private static Guid? current;

        public static Guid TransactionId
        {
            get
            {
                lock (typeof(ContextUtil))
                    return (current ?? (current = Guid.NewGuid())).Value;
            }
        }

        public static void SetComplete() => Vote("committed");

        public static void SetAbort() => Vote("aborted");

        private static void Vote(string outcome)
        {
            Console.WriteLine("Transaction " + TransactionId + " " + outcome);
            lock (typeof(ContextUtil))
                current = null;
        }
    }
}
