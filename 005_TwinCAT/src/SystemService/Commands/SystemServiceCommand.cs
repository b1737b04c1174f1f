/*
 * Gives system service commands a shared frame for running and disposing. Both Execute overloads
 * reject a disposed command and return whatever OnExecute returns. Derived commands report their
 * outcome through SetSucceeded, which the base OnExecute returns. They reach the shared
 * communication service and its sessions through the plug-in singleton.
 */
using System;
using TwinCAT.Core;
using TwinCAT.PlugInFramework;
using TwinCAT.SystemService.Services;

namespace TwinCAT.SystemService.Commands
{
    /// <summary>
    /// Base of the system service commands: Execute runs OnExecute once and records whether it
    /// succeeded; Dispose releases what the command owns.
    /// </summary>
    public abstract class SystemServiceCommand : IDisposable
    {
        private string _name;
        private SystemServiceContext _context;
        private bool _succeeded;
        private bool _disposed;

        protected SystemServiceCommand(string name, SystemServiceContext context)
        {
            _name = name;
            _context = context;
        }

        public string Name
        {
            get { return _name; }
        }

        public bool Succeeded
        {
            get { return _succeeded; }
        }

        protected SystemServiceContext Context
        {
            get { return _context; }
        }

        protected CommunicationService CommunicationService
        {
            get { return SingletonPlugIn<CommunicationService>.Instance; }
        }

        protected SessionCollection Sessions
        {
            get { return CommunicationService.Sessions; }
        }

        protected bool Disposed
        {
            get { return _disposed; }
        }

        protected void SetSucceeded(bool succeeded)
        {
            _succeeded = succeeded;
        }

        public bool Execute()
        {
            // A NullProgress is passed so that OnExecute gets a provider when the caller has none.
            return Execute(new NullProgress());
        }

        public bool Execute(IProgressProvider progress)
        {
            // This check runs before every run, so calling Execute after Dispose throws
            // ObjectDisposedException with the command name.
            if (_disposed)
            {
                throw new ObjectDisposedException(_name);
            }
            return OnExecute(progress);
        }

        protected virtual bool OnExecute(IProgressProvider progress)
        {
            // Without an override this returns false unless SetSucceeded(true) was called earlier.
            return _succeeded;
        }

        protected virtual void Dispose(bool disposing)
        {
            _disposed = true;
        }

        public void Dispose()
        {
            // The guard depends on the base Dispose(bool) setting _disposed. Overrides must call
            // it, or their cleanup repeats on every Dispose call.
            if (!_disposed)
            {
                Dispose(true);
            }
            GC.SuppressFinalize(this);
        }
    }
}
