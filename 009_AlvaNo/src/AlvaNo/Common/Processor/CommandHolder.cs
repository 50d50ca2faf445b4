/*
 * Keeps C1Command objects in a SortedList under caller-chosen keys so callers can show, hide,
 * enable or fetch a command by key. UpdateUI asks an ICommand, entry by entry, whether each
 * command can run and copies the answer into its Enabled flag.
 */
using System.Collections;
using System.Windows.Forms;

using Zennelia.Common;
using C1.Win.C1Command;

namespace AlvaNo.Common.Processor
{
	public class CommandHolder
	{	
		protected SortedList _commands;

		public CommandHolder()
		{
			_commands = new SortedList();
		}

		/// <summary>
		/// A null list is replaced by an empty one, so the other members never have to check
		/// _commands for null.
		/// </summary>
		public CommandHolder(SortedList commands)
		{
			if ( commands == null )
			{
				_commands = new SortedList();
			}
			else
			{
				_commands = commands;
			}
		}

		public virtual bool MultiSelected
		{
			get
			{
				return false;
			}
			set{}
		}

		public virtual void UpdateUI(ICommand cmd)
		{
			for (int i = 0; i < _commands.Count; ++i) 
			{
				object		key		= _commands.GetKey(i);
				C1Command	command = (C1Command)_commands.GetByIndex(i);
				command.Enabled = cmd.CanCommand(command, key);
			}
		}

		public SortedList Commands { get { return _commands; } set { _commands=value; } }

		public void Add(object key,C1Command command)
		{
			// Assigning through the indexer replaces a command already stored under the same key,
			// where SortedList.Add would throw on the duplicate.
			_commands[key] = command;
		}
		
		public void Remove(object key)
		{
			_commands.Remove(key);
		}

		public void Visible(object key, bool visible)
		{
			// The SortedList indexer returns null for an unknown key, so Visible and
			// CommandEnabled do nothing and Command returns null in that case.
			C1Command command=(C1Command)_commands[key];
			if ( command!=null )
			{
				command.Visible=visible;
			}
		}

		public void CommandEnabled(object key, bool enabled)
		{
			C1Command command=(C1Command)_commands[key];
			if ( command!=null )
			{
				command.Enabled=enabled;
			}
		}

		public C1Command Command(object key)
		{
			return ((C1Command)_commands[key]);
		}
	}
}
