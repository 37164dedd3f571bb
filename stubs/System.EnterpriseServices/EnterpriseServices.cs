// Stand-in for COM+ (System.EnterpriseServices): COM+ is not on this machine and Mono's
// ContextUtil throws NotImplementedException. Only what 006 and 031 use is here. A transaction
// is one Guid; a vote ends it, the next read of TransactionId begins a new one. A class marked
// [Transaction] gets its own context, whose sink makes the vote of an [AutoComplete] method:
// SetComplete when it returns, SetAbort when it throws.
using System;
using System.Runtime.Remoting.Contexts;
using System.Runtime.Remoting.Messaging;

namespace System.EnterpriseServices
{
    public enum TransactionOption { Disabled, NotSupported, Supported, Required, RequiresNew }

    [AttributeUsage(AttributeTargets.Class)]
    public sealed class TransactionAttribute : ContextAttribute, IContributeObjectSink
    {
        public TransactionAttribute(TransactionOption val) : base("Transaction") => Value = val;
        public TransactionOption Value { get; }

        public override bool IsContextOK(Context ctx, System.Runtime.Remoting.Activation.IConstructionCallMessage msg) => false;

        public IMessageSink GetObjectSink(MarshalByRefObject obj, IMessageSink nextSink) => new AutoCompleteSink(nextSink);

        private sealed class AutoCompleteSink : IMessageSink
        {
            public AutoCompleteSink(IMessageSink next) => NextSink = next;
            public IMessageSink NextSink { get; }

            public IMessage SyncProcessMessage(IMessage msg)
            {
                var ret = NextSink.SyncProcessMessage(msg);
                if (msg is IMethodMessage call && call.MethodBase.IsDefined(typeof(AutoCompleteAttribute), true))
                {
                    if (((IMethodReturnMessage)ret).Exception == null)
                        ContextUtil.SetComplete();
                    else
                        ContextUtil.SetAbort();
                }
                return ret;
            }

            public IMessageCtrl AsyncProcessMessage(IMessage msg, IMessageSink replySink) => NextSink.AsyncProcessMessage(msg, replySink);
        }
    }

    [AttributeUsage(AttributeTargets.Method)]
    public sealed class AutoCompleteAttribute : Attribute
    {
    }

    public abstract class ServicedComponent : ContextBoundObject, IDisposable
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
