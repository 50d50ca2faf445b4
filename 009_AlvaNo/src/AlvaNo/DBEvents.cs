/*
 * Receives change notifications from the native fldb900 database library and replays them on the
 * UI thread as project and position notifications. RegisterWindow registers a form's handle with
 * the library and starts a one-second timer. SaveEvent fetches the current message's data from the
 * library and enqueues it. On each timer tick at most one queued message is dequeued and
 * marshalled to the form's thread, where FireEvent maps it onto the project list and calls Notify.
 * The queue is shared between the thread calling SaveEvent and the timer thread, and the static
 * Enabled flag applies to every instance.
 */
namespace AlvaNo
{
	using System;
	using System.Runtime.InteropServices;
	using System.Windows.Forms;
	using System.Threading;
	using System.Text;
	using System.Collections;
	using System.Collections.Generic;
	using Zennelia.Controls.Win32.Structs;
	using Zennelia.DB;
	using Action = Zennelia.DB.Action;

	public class DBEvents
	{
		static char[] endLine = { '\n', '\r' };
		static bool _report = false;

		/// <summary>
		/// Sequential layout with 2-byte packing, filled in by FL_DBMessageInfo_NET; NetWork is
		/// marshalled as an inline 32-character buffer.
		/// </summary>
		[StructLayout(LayoutKind.Sequential, Pack=2)]
		public struct DBMessage
		{
			public UInt32	Ctrl;

			[MarshalAs(UnmanagedType.ByValTStr, SizeConst = 32)]
			public string	NetWork;
			public UInt32	Handle;
			public UInt32	Action;
			public UInt32	ProgramKey;

			public UInt32	PosIdFrom;
			public UInt32	PrjIdFrom;

			public UInt32	PosIdTo;
			public UInt32	PrjIdTo;

			public UInt32	Buffer;
		}
		public delegate void FireEventDelegate(DBEvents.DBMessage slotMsg);

		[DllImport("fldb900.dll", CharSet=CharSet.Auto)]
		public static extern long FL_RegisterEvent_NET(IntPtr windowHandle, int ctrl);

		[DllImport("User32.lib", SetLastError=true)]
		static extern int PeekMessage(ref MSG lpMsg, int hwnd, int wMsgFilterMin, int wMsgFilterMax, int wRemoveMsg);

		[DllImport("fldb900.dll", CharSet=CharSet.Auto)]
		public static extern void FL_DBMessageInfo_NET(ref DBMessage info);

		struct MSG
		{
			public int hwnd;
			public int message;
			public int wParam;
			public int lParam;
			public int time;
			public POINT pt;
		}

		public DBEvents()
		{
			// int.Parse throws if ClientNumber is not numeric; _report becomes true only for
			// client number 22.
			if (int.Parse(Zennelia.Environment.ClientNumber) == 22)
			{
				_report = true;
			}

			_execute = false;
			_registred = 0;
			_invokeCtrl = null;
			_messageList = new Queue(5);

			// This timer raises Elapsed on a thread-pool thread, which is why FireEvent is reached
			// through Control.Invoke.
			_messageTimer = new System.Timers.Timer(1000);
			_messageTimer.Elapsed += new System.Timers.ElapsedEventHandler(_messageTimer_Elapsed);
		}

		/// <summary>
		/// True while FireEvent runs; timer ticks that see it set leave the queue untouched.
		/// </summary>
		private bool _execute = false;
		public static bool Enabled
		{
			get { return _enabled; }
			set { _enabled = value; }
		}
		private static bool _enabled = true;
		private Int32 _registred = 0;

		private IntPtr _thisHandle;
		private Control _invokeCtrl = null;

		private System.Timers.Timer _messageTimer;
		public Queue _messageList;

		public void CheckMessage(object stateInfo)
		{
		}

		public Int32 RegisterWindow(Form form)
		{
			// The native long result is cast to int and returned as the registration value.
			_registred = (int) FL_RegisterEvent_NET(form.Handle, 0);

			_messageTimer.AutoReset = true;
			_messageTimer.Start();

			_thisHandle = form.Handle;

			_invokeCtrl = form;

			return _registred;
		}

		public void UnregisterWindow()
		{
			// Only stops dequeuing; messages already queued stay in _messageList.
			_messageTimer.Stop();
		}

		public int RegistredMessage
		{
			get
			{
				return _registred;
			}
		}

		public void SaveEvent(IntPtr thisHandle, IntPtr callerHandle)
		{
			// While disabled, incoming messages are neither read from the library nor queued.
			if (!_enabled)
				return;

			// get message info data
			DBMessage msg = new DBMessage();
			FL_DBMessageInfo_NET(ref msg);

			// Locked because the timer thread dequeues from the same queue.
			lock (_messageList.SyncRoot)
			{
				_messageList.Enqueue(msg);
			}
		}       




		public void FireEvent(DBMessage slotMsg)
		{
			if (!_enabled)
				return;

			_execute = true;

			try
			{
				Action action = (Action) slotMsg.Action;
				// Action values above 20 take the position path; 20 and below are handled as
				// project actions.
				bool isPositionAction = ((int)slotMsg.Action > 20);
				// The message counts as coming from elsewhere when its handle differs from the
				// handle of the form passed to RegisterWindow.
				bool isFromScript = (int)slotMsg.Handle != (int)_thisHandle;

				if (isPositionAction)
				{
					Project project = MainFrame.ProjectList.Project(slotMsg.PrjIdFrom.ToString());
                    // Messages for a project not in MainFrame.ProjectList are dropped without
                    // notification.
                    if (project == null) return;

					Position position = project.Position((ushort)slotMsg.PosIdFrom,(ushort)slotMsg.ProgramKey);
					

					switch (action)
					{
						case Action.PositionSave:
							// A saved position not yet known locally triggers a project refresh
							// and a second lookup.
							if (position == null)
							{
								project.Refresh(false);
								position = project.Position((ushort)slotMsg.PosIdFrom, (ushort)slotMsg.ProgramKey);
							}
							break;
						case Action.PositionNew:
							break;
						case Action.PositionDelete:
							break;
						case Action.PositionRename:
							break;
						case Action.PositionCopy:
							break;
						case Action.PositionMove:
							break;
						case Action.PositionChanged:
							break;
						case Action.PositionLock:
							break;
						case Action.PositionArchiv:
							break;
						case Action.PositionVisible:
							break;
						case Action.PositionPreview:
							break;
						case Action.PositionWriteXML:
							break;
					} // switch
					// Notify is only called when the position could be resolved; toProject may be
					// null.
					if (position != null)
					{
						Project toProject = MainFrame.ProjectList.Project(slotMsg.PrjIdTo.ToString());
						Notify.PositionChanged(isFromScript,
                                    action,
                                    position,
									toProject,
                                    (ushort)slotMsg.PosIdTo);
					}
				}
				else
				{
					switch (action)
					{
						case Action.ProjectNew:
							// ProjectNew for a project already in the list returns early, so no
							// ProjectChanged notification is sent.
							if (MainFrame.ProjectList.Contains(slotMsg.PrjIdFrom.ToString()))
								return;
							MainFrame.ProjectList.Create(slotMsg.PrjIdFrom.ToString());
							break;
						case Action.ProjectChanged:
							break;
					} //switch action

					Project fromProject = MainFrame.ProjectList.Project(slotMsg.PrjIdFrom.ToString());
					Project toProject = MainFrame.ProjectList.Project(slotMsg.PrjIdTo.ToString());
					Notify.ProjectChanged(isFromScript, action, fromProject, toProject);
				}
			}

			catch (Exception)
			{
			}
			finally
			{
				// Runs even if an exception or early return ended processing, so later ticks can
				// continue dequeuing.
				_execute = false;
			}
		}

		void _messageTimer_Elapsed(object sender, System.Timers.ElapsedEventArgs e)
		{
			// The count is checked again under the lock, since SaveEvent may change the queue
			// between the checks.
			if (!_execute && _messageList.Count > 0)
			{
				DBMessage msg;
				lock (_messageList.SyncRoot)
				{
					if (_messageList.Count == 0)
						return;
					msg = (DBMessage)_messageList.Dequeue();
				}
				// Invoke blocks this timer thread until FireEvent finishes on the form's thread;
				// with AutoReset, a later tick that arrives meanwhile sees _execute set and skips.
				_invokeCtrl.Invoke(new FireEventDelegate(FireEvent), new object[] { msg });
			}
		}
	}
}
