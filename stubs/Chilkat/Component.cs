// Stand-in for the mail/SFTP/zip/crypto component (namespace Chilkat) that 026 ChilkatWrapper
// loads by file path: what every class of it has. UnlockComponent refuses every code, as no
// unlock code is made for this stand-in; the work of the other members is real.
using System;

namespace Chilkat
{
    public abstract class ComponentBase : IDisposable
    {
        public string LastErrorText { get; protected set; } = "";

        public bool LastMethodSuccess { get; protected set; }

        public string Version { get { return "0.0.0 (stand-in)"; } }

        public bool UnlockComponent(string unlockCode)
        {
            LastMethodSuccess = false;
            LastErrorText = "UnlockComponent: unlock code refused; this component has no valid code and stays locked.";
            return false;
        }

        /// <summary>Runs a member's work, keeping its error text and outcome as the component does.</summary>
        protected T Run<T>(string member, Func<T> work, T failed)
        {
            try
            {
                T result = work();
                LastErrorText = "";
                LastMethodSuccess = true;
                return result;
            }
            catch (Exception ex)
            {
                LastErrorText = member + ": " + ex.Message;
                LastMethodSuccess = false;
                return failed;
            }
        }

        protected bool Run(string member, Action work)
        {
            return Run(member, () => { work(); return true; }, false);
        }

        public virtual void Dispose()
        {
        }
    }
}
