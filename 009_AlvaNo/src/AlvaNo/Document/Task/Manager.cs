/*
 * Runs queued work items one at a time on a background worker. Command wraps a delegate with its
 * arguments and a status message. AddComand, Render and Execute queue Commands and wake the worker
 * through an auto-reset event. The worker takes the head of the queue under a lock and runs it
 * while its message shows in the main frame. Once the queue is empty, it performs any pending
 * reflow and project save under a lock on the project, then signals idle and waits. No command
 * runs until BeginProcessing is called; EndProcessing or Dispose stops the worker.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Threading;

using Zennelia.Common;

using AlvaNo.Document.Sections;
using AlvaNo.Document.Task;
using AlvaNo.Common;
using Zennelia.DB;
using System.Windows.Forms;
using System.IO;

namespace AlvaNo.Document.Task
{
	public class Command
	{
		private object[] _arguments;
		private Delegate _caller;
		private string _message;
		
		public Command( Delegate caller, object[] arguments, string  message)
		{ _caller = caller; _arguments = arguments; _message = message; }

		public  object[] Arguments  { get { return _arguments;} }
		public string    Message    { get { return _message; } }

		public void Execute()
		{
			// Exceptions from the invoked delegate are caught and dropped, so a failing command
			// does not end the worker loop.
			try
			{ _caller.DynamicInvoke( _arguments ); }
			catch( System.Exception  )
			{  }
		}
	}

	public class Manager : IDisposable
	{
		delegate bool EvaluateNextCmdDelegate();
		delegate void PendingCommandDelegate();
		delegate void StopCommandsDelegate();

		private PendingCommandDelegate _commandDelegate;
		private IAsyncResult           _commandStatus;
		private bool _terminated;
		private bool _reflow;
		private bool _refreshPositions;
		private AutoResetEvent  _pendingCmdEvent = new AutoResetEvent( false );
		/// <summary>
		/// Starts signalled, so Stop returns at once when nothing has been queued.
		/// </summary>
		private ManualResetEvent _idleEvent = new ManualResetEvent( true );
		private Project  _project;
		private ArrayList _pendingCommands;
		private ProgramExecute	_programExecute;
		
		public Manager( Project project )
		{
			// True means no worker is running, so EndProcessing before BeginProcessing does
			// nothing.
			_terminated	= true;
			_reflow   = false;
			_refreshPositions = false;
			_project  = project;
			_pendingCommands = new ArrayList(4);
			_programExecute = new ProgramExecute( project.DBProject  );
			_pendingCmdEvent = new AutoResetEvent(false);
            _commandDelegate = null;
            _commandStatus   = null;
		}
		
		#region IDispose-Implementation
		public void Dispose()
		{	Dispose( true );
			System.GC.SuppressFinalize( this );
		}
		
		public virtual void Dispose( bool disposing )
		{
			if( disposing == true )
			{
				// Stops the worker before ProgramExecute is disposed.
				EndProcessing();
				_terminated = true;
				_programExecute.Dispose();
			}
		}
		#endregion

        #region Public-Methoden
        /// <summary>
        /// Starten von Command-Thread
        /// </summary>
        public void BeginProcessing()
        {
            _terminated = false;

            _commandDelegate = new PendingCommandDelegate(PendingCommandThread);
            // Runs PendingCommandThread asynchronously; the IAsyncResult is kept so EndProcessing
            // can wait on it.
            _commandStatus = _commandDelegate.BeginInvoke(null, null);
        }
        
        /// <summary>
        /// Beenden des Command-Threads
        /// </summary>
        public void EndProcessing()
        {
            if (_terminated == false)
            {
                // The section manager is flagged as terminated as well. The event then wakes the
                // worker so it sees _terminated and leaves its loop.
                _project.SectionManager.Terminated = true;
                _terminated = true;
                _pendingCmdEvent.Set();
                // Polls every 50 ms and pumps window messages in between. When this is called on
                // the UI thread, work that the worker marshals onto it, such as the Invoke in
                // Base.RenderRTF, can still finish.
                while (!_commandStatus.AsyncWaitHandle.WaitOne(50))
                    Application.DoEvents();
                // If commands are still queued, the wait handle is closed instead of calling
                // EndInvoke.
                if (_pendingCommands.Count > 0)
                    _commandStatus.AsyncWaitHandle.Close(); 
                else 
                    _commandDelegate.EndInvoke(_commandStatus); 
            }
        }
        
        /// <summary>
        /// Warten auf Beendigung der ProcessingCommands
        /// </summary>
        public void Stop()
        {
            _pendingCmdEvent.Set();
            // Blocks until the worker reports an empty queue; when no worker runs, it returns
            // right after waking the event.
            if (_terminated == false)
                _idleEvent.WaitOne();
        }

        /// <summary>
        /// Umbrechen des Inhalts
        /// </summary>
        public void ReflowPages()
        {
            // The reflow runs the next time the worker finds the queue empty, after all queued
            // commands.
            _reflow = true;
            _pendingCmdEvent.Set();	
        }

        /// <summary>
        /// PageHeader-Information wird neu druckaufbereitet
        /// </summary>
        public void RefreshPositions()
        {
            _refreshPositions = true;
            _pendingCmdEvent.Set();
        }
        
        /// <summary>
        /// Threadevent wird gesetzt
        /// </summary>
        public void Continue()
        {
            _pendingCmdEvent.Set();
        }

        /// <summary>
        /// Commands, die nacheinander auszuführen sind
        /// </summary>
        /// <param name="method"></param>
        /// <param name="arguments"></param>
        /// <param name="message"></param>
		public void AddComand( Delegate method, object[] arguments, string message, bool high )
		{
			Command cmd = new Command( method, arguments, message );
			lock( _pendingCommands )
			{
                // A high-priority command goes to the front of a non-empty queue; on an empty
                // queue both branches give the same result.
                if( _pendingCommands.Count > 0 && high == true )
                    _pendingCommands.Insert( 0, cmd );
                else
                    _pendingCommands.Add( cmd );
                // Reset inside the lock, so a Stop called after this returns waits for the new
                // command.
                _idleEvent.Reset();
			}
			
			_pendingCmdEvent.Set();
		}

		private delegate void ExecuteProcessDelegate( Command cmd);
        #endregion
        #region private-Methoden

		private void PendingCommandThread()
		{
			Thread th = Thread.CurrentThread;
			th.Priority = ThreadPriority.AboveNormal;
			

			while( _terminated == false )
			{
				// While commands remain, the loop skips waiting and runs one command per pass.
				if( _pendingCommands.Count == 0  )
				{
					// Jetzt komplette Aufbereitung der Seiten
					if( _reflow == true )
					{
						_reflow = false;
						// On failure the message is shown and the event is set, so the loop runs
						// again instead of waiting.
						try
						{ lock( _project )
							{
							_project.SectionManager.ReflowPages();
							_project.Controller.SaveProject();
							}
						} // lock
						catch( System.Exception e )
						{ ViewPage.MainFrame.ShowTaskStatus( e.GetBaseException().Message, false ); _pendingCmdEvent.Set(); }
					}
					if( _refreshPositions == true )
					{
						_refreshPositions = false;
					}
					System.GC.Collect();
					// Idle is signalled only if no command was added meanwhile. The check uses the
					// same lock that AddComand holds when it resets idle.
					lock( _pendingCommands )
					{
						if( _pendingCommands.Count == 0 )
							_idleEvent.Set();
					}
					_pendingCmdEvent.WaitOne();
				}
				if( _terminated	== false )
				{ EvaluateNextCmd();	}
			}
			// Set on exit so that a caller blocked in Stop is released.
			_idleEvent.Set();
		}

		private bool EvaluateNextCmd()
		{
			Command cmd = null;
			bool   more   = false;
            
			lock( _pendingCommands )
			{
				if( _pendingCommands.Count > 0 )
				{
					cmd = _pendingCommands[0] as Command ;
					// The command is removed under the lock but executed outside it, so AddComand
					// is not blocked while a long command runs.
					_pendingCommands.Remove(cmd);
					more = _pendingCommands.Count  > 0;
				}
			} // lock Commands

			if( cmd != null )
			{
				MainFrame mainFrame = ViewPage.MainFrame;
				mainFrame.ShowTaskStatus( cmd.Message,true );
				cmd.Execute();
				mainFrame.ShowTaskStatus( "",false );
			}
			return more;
		}
  
		#endregion
        #region Eigenschaften
 		public ProgramExecute  ProgramTask
		{ get { return _programExecute; }  }

        #endregion
		// Aufbereitung

		public void Render( Section section, bool high, bool reflow )
		{
			Section.RenderDelegate render= new Section.RenderDelegate( section.Render );
			AddComand( render, new object[]{}, "Abschnitt "+section.Name + " neu formatieren", high );
			// The reflow flag is set after the command is queued, so the reflow follows once the
			// queue drains.
			if(reflow == true )
				_reflow = true;
		}

		public void Execute( FLProgram program , bool silent)
		{
			FLProgram.ExecuteDelegate execute = new FLProgram.ExecuteDelegate( program.Execute );
			// Always queued at high priority and always followed by a reflow.
			this.AddComand( execute , new object[] { _project.Path, _project.Name, null, silent, true }," Position erstellen ", true );
			_reflow = true;
		}
	}
}
