/*
 * Keeps a tree grid in step with the project's chapters, sections and contents, and drives section
 * rendering, the table of contents and the page preview from that tree. Each row stores in its
 * UserData a processor that wraps the chapter, branch, section or content it stands for. Lookups
 * scan rows from row 1 upward, since row 0 survives every clearing. Check boxes in COL_CHECK
 * mirror visibility: SetState pushes a change down with CheckChilds and recomputes parent boxes
 * with ReflowCheckState, and a two-second timer then re-renders the last changed section. Grid
 * calls that may come from worker threads re-post themselves to the grid's thread through Invoke,
 * and Save writes the rows as flat level-tagged XML that Load rebuilds recursively through
 * LoadNextBranch.
 */
using System;
using System.Collections;
using System.Drawing;
using System.Windows.Forms;
using System.Xml;

using C1.C1Zip;
using C1.C1PrintDocument;
using C1.Win.C1PrintPreview;
using C1.Win.C1FlexGrid;

using Zennelia.Common;

namespace AlvaNo.Document.Sections
{
	/// <summary>
	/// Sections and contents live in the Project, and tree rows only point at them through
	/// processors, so both must change together: Append and Insert(Section) add to the project
	/// before creating the row, and Delete removes the tree node only after the project reports
	/// success.
	/// </summary>
	public class Manager
	{
		/// <summary>
		/// Each delegate matches the signature of the method it re-posts to the grid's thread
		/// through Control.Invoke, so a method's parameters cannot change without changing its
		/// delegate too.
		/// </summary>
		private delegate void EmptyDelegate();
		private delegate void ShowPageDelegate(Section section, int row);
		private delegate void SetStateDelegate(int row, bool visible);
		private delegate void SetSelectedRowDelegate(int row);
		private delegate void SetTreeItemDelegate(int row, int col, object value);
		private delegate void SetTreeCheckDelegate(int row, int col, CheckEnum check);
		private delegate int AppendSectionDelegate(Section section);
		private delegate C1.Win.C1FlexGrid.Node AddTreeNodeDelegate(C1.Win.C1FlexGrid.Node node, NodeTypeEnum type, object data, object key, Image image);
		private delegate void RemoveTreeRowDelegate(int row);
		private delegate void RemoveTreeNodeDelegate(int row);
		private delegate void MoveTreeRangeDelegate(int srcRow, int srcCount, int destRow);
		/// <summary>
		/// ReflowPages passes this delegate to Invoke and unboxes the returned object back to int.
		/// </summary>
		public delegate int ReflowPagesDelegate();
		#region Elements
		/// <summary>
		/// LEVEL, TYPE, NAME, IDENT, PAGE and LOCATION are the XML attribute and child names shared
		/// by Save and Load; SECTION and CHAPTER are grid style names applied in CreateRow.
		/// </summary>
		private const string LEVEL = "Level";
		private const string SECTION = "Position";
		private const string CHAPTER = "Chapter";
		private const string CONTENT = "Content";
		/// <summary>
		/// Separators GetPage uses to split the page label held in COL_SHEET.
		/// </summary>
		private static Char[] divider = new char[] {'.', '-'};
		/// <summary>
		/// Column 0 holds the row label, COL_SHEET the page label string and COL_CHECK the
		/// tri-state check box.
		/// </summary>
		public const int COL_CHECK = 2;
		public const int COL_SHEET = 1;
		private const string TYPE = "Type";
		private const string NAME = "Name";
		private const string IDENT = "ID";
		private const string PAGE = "Page";
		private const string LOCATION = "Location";

		private C1PrintPreview _printPreview;
		private C1FlexGrid _treeProject;
		private Project _project;
		private Controller _controller;
		private ViewPage _page;

		/// <summary>
		/// Control used for Invoke; the constructor sets it to the tree grid, so marshalling
		/// through either one targets the same thread.
		/// </summary>
		private Control _syncControl;
		/// <summary>
		/// Once set through Terminated, SetSelectedRow, MoveTreeRange, RemoveTreeRow and
		/// RemoveTreeNode return without touching the grid.
		/// </summary>
		private bool _terminated;
		private int _pageNext;
		private int _pageLocked;
		private int _nextChapter;
		private int _nextSection;
		/// <summary>
		/// Section last touched by SetState, re-rendered when the delay timer fires; it is null
		/// after a chapter toggle.
		/// </summary>
		private Section _changedSection;
		/// <summary>
		/// A System.Timers.Timer raises Elapsed on a thread-pool thread, not on the grid's thread.
		/// </summary>
		private System.Timers.Timer _delayTimer;

		#endregion
		#region Constructor
		/// <summary>
		/// Gathers the controller, view page, tree grid and preview from the project, then resets
		/// the preview and the tree so nothing from an earlier project stays visible.
		/// </summary>
		public Manager(Project project)
		{
			_nextChapter = 1;
			_nextSection = 1;
			_controller = project.Controller;
			_page = (ViewPage)_controller.ViewPage;
			_treeProject = _page.NavigateCtrl.Tree;
			_printPreview= _page.PrintPreview;
			// Detaching the print document empties the preview before the tree is rebuilt.
			if (_printPreview.C1PrintDocument != null)
			{
				_printPreview.C1PrintDocument = null;
			}

			_treeProject.BeginInit();
			// RemoveRange(1, Count - 1) drops every row but row 0; with only row 0 present the
			// count is zero and nothing is removed.
			_treeProject.Rows.RemoveRange(1, _treeProject.Rows.Count - 1);
			_treeProject.EndInit();

			_project = project;
			_syncControl = _treeProject;
			_terminated = false;
			_changedSection = null;
			// The timer is not started here; SetState restarts it on each change and the Elapsed
			// handler stops it, so it acts as a one-shot two-second delay.
			_delayTimer = new System.Timers.Timer();
			_delayTimer.Interval = 2000;
			_delayTimer.Elapsed += new System.Timers.ElapsedEventHandler(_delayTimer_Elapsed);
		}
		//------------------------------------------------------------------------------
		#endregion
		#region Properties
		public Project Project
		{
			get { return _project; }
		}
		//------------------------------------------------------------------------------
		public bool Terminated
		{
			// Write-only switch read by the marshalling helpers further down.
			set {_terminated = value; }
		}
		//------------------------------------------------------------------------------
		public C1FlexGrid TreeControl
		{
			get {return _treeProject; }
		}
		//------------------------------------------------------------------------------
		#endregion
		#region add objects
		public int AppendChapter(string name)
		{
			// Chapters exist only as tree rows: this adds a level-0 row with no check state
			// (CheckEnum.None) at the bottom and registers nothing with the project.
			Processor.Base pi = new Processor.Chapter(_controller, name);
			_treeProject.BeginInit();
			int row = CreateRow(_treeProject.Rows.Add(), name, CheckEnum.None, 0, pi);
			_treeProject.EndInit();
			return row;
		}
		//------------------------------------------------------------------------------
		public int Append(Section section)
		{
			// The section is registered with the project before its row is built, so a row never
			// points at a section the project does not hold.
			_project.Add(section);

			int row = AppendSection(section);
			if (row >= 0)
			{
				_treeProject.Rows[row].Visible = true;
			}
			return row;
		}
		//------------------------------------------------------------------------------
		public void SetState(int row, bool visible)
		{
			// Handles a check-box change for any row kind. Chapters cascade to their children,
			// sections also set their own Visible flag, and content or branch rows cascade and
			// then consult their owning section. Afterwards the preview may switch, the root's
			// check states are recomputed, the section is flagged modified and dirty, and the
			// delay timer is restarted.
			Row treeRow = _treeProject.Rows[row];
			Processor.Base pi = (Processor.Base)treeRow.UserData;
			Section section = null;
			Node node = null;
			// Chapters change only while the project is not frozen; section stays null here, so no
			// preview switch and no section flags follow.
			if (pi.IsChapter())
			{
				if (!_project.Freeze)
				{
					node = treeRow.Node;
					_project.SetModified();
					CheckChilds(treeRow.Node, visible);
				}
				else
				{
					return;
				}
			}
			else if (pi.IsSection())
			{
				section = (Section)pi.Data;
				// Because && binds tighter than ||, this reads (visible and not Valid) or
				// unchanged or frozen: an invalid section cannot be switched on, and a repeated
				// state or a frozen section is ignored.
				if (visible && !section.Valid
					|| section.Visible == visible
					|| section.Freeze)
				{
					return;
				}
				CheckChilds(treeRow.Node, visible);
				section.Visible = visible;
				node = treeRow.Node;
			}
			else
			{
				// Content that is neither active nor visible cannot be switched on; its box is
				// forced back to unchecked and nothing else changes.
				if (pi.IsContent())
				{
					Content.Base content = (Content.Base)pi.Data;
					if (content.Active || content.Visible)
					{
						content.Visible = visible;
					}
					else
					{
						SetTreeCheck(row, COL_CHECK, CheckEnum.TSUnchecked);
						return;
					}
				}

				// The owning section is found by walking upward from the row, and its node becomes
				// the start of the recompute below.
				section = SectionFromRow(row);
				int secRow = RowFromSection(section);
				node = _treeProject.Rows[secRow].Node;
				CheckChilds(treeRow.Node, visible);
				// Reads the section row's box as it stands before ReflowCheckState recomputes it
				// further down.
				if (_treeProject.GetCellCheck(secRow, COL_CHECK) == CheckEnum.TSUnchecked)
				{
					section.Visible = false;
				}
			}
			// Switching a section other than the active one also moves the preview to it.
			if (section != null && _project.ActiveSection != section)
			{
				ShowPreviewPage(section, row);
			}
			// Recomputing from the level-0 ancestor keeps every box on the branch consistent, not
			// only the changed node's parent.
			if(node.Level > 0)
			{
				node = node.GetNode(NodeTypeEnum.Root);
			}
			ReflowCheckState(node);
			if (section != null)
			{
				section.Modified = true;
				section.Dirty = true;
			}
			// Stop followed by Start resets the countdown, so a burst of toggles results in one
			// render two seconds after the last of them.
			_delayTimer.Stop();
			_delayTimer.Start();
			_project.Reformat(false);
			_changedSection = section;
		}
		//------------------------------------------------------------------------------
		public void ReflowState(Section section)
		{
			// Recomputes boxes below the section's own node; row 0 and the -1 returned for an
			// unknown section are both skipped.
			int row = RowFromSection(section);
			if (row > 0)
			{
				Node node = _treeProject.Rows[row].Node;
				if (node != null)
				{
					ReflowCheckState(node);
				}
			}
		}
		//------------------------------------------------------------------------------
		private CheckEnum ReflowCheckState(Node root)
		{
			// Derives root's box from its direct children, recursing into chapters, sections with
			// children and branch rows with children. Content rows count by content.Visible rather
			// than by their box; other leaves use their own box. The first child sets the state; a
			// mix of checked and unchecked, or any grayed child, gives grayed. Example: checked,
			// unchecked, checked turns into checked, then grayed, then stays grayed. With no
			// children the state stays None and root's box is left untouched.
			CheckEnum state = CheckEnum.None;
			Processor.Base pi = (Processor.Base)root.Row.UserData;
			CheckEnum cs;
			// NodeTypeEnum.FirstChild followed by NextSibling visits only direct children; deeper
			// levels are reached by the recursive calls.
			for(Node node=root.GetNode(NodeTypeEnum.FirstChild); node != null; node=node.GetNode(NodeTypeEnum.NextSibling))
			{
				cs = _treeProject.GetCellCheck(node.Row.Index, COL_CHECK);
				pi = (Processor.Base)node.Row.UserData;
				if (pi.IsChapter())
				{
					cs = ReflowCheckState(node);
				}
				else if (pi.IsSection())
				{
					if (node.Children == 0)
					{
						cs = _treeProject.GetCellCheck(node.Row.Index, COL_CHECK);
					}
					else
					{
						cs = ReflowCheckState(node);
					}
				}
				else if (pi.IsContent())
				{
					Content.Base content = (Content.Base)pi.Data;
					if (content!= null && content.Visible)
					{
						cs = CheckEnum.TSChecked;
					}
					else
					{
						cs = CheckEnum.TSUnchecked;
					}
				}
				else if (node.Children != 0)
				{
					cs = ReflowCheckState(node);
				}

				if (state == CheckEnum.None)
				{
					state = cs;
				}
				else
				{
					// The default branch also receives None returned by a childless chapter, which
					// therefore counts like unchecked against a checked state.
					switch (cs)
					{
						case CheckEnum.TSChecked:
							if (state == CheckEnum.TSUnchecked)
							{
								state = CheckEnum.TSGrayed;
							}
							break;
						case CheckEnum.TSGrayed:
							if (state != CheckEnum.TSGrayed)
							{
								state = CheckEnum.TSGrayed;
							}
							break;
						default:
							if (state == CheckEnum.TSChecked)
							{
								state = CheckEnum.TSGrayed;
							}
							break;
					}
				}
			}
			// Only a definite result is written, so a node without children keeps whatever box it
			// had.
			if (state != CheckEnum.None)
				_treeProject.SetCellCheck(root.Row.Index, COL_CHECK, state);
			return state;
		}
		//------------------------------------------------------------------------------
		public void ChangeState(int row)
		{
			// Toggles the row's visibility through SetState; row 0, negative rows and locked
			// processors are ignored.
			if (row > 0)
			{
				Processor.Base processor = GetProcessor(row);
				if (!processor.IsLocked())
				{
					bool visible = !processor.IsVisible();
					SetState(row, visible);
				}
			}
		}
		//------------------------------------------------------------------------------
		public void MoveGroup(int sourceRow, int destRow)
		{
			// Moves a chapter or a section together with all rows of its subtree by dragging it
			// onto another row. A chapter may only land on a chapter. A section dropped on a
			// chapter takes the level of the section above the chapter when moving up, or level 1
			// when moving down; dropped on any other row it takes that row's level. Any other
			// source kind is left where it is.
			bool ok = false;
			Node srcNode = _treeProject.Rows[sourceRow].Node;
			Node dstNode = _treeProject.Rows[destRow].Node;
			int lvl = 0;
			Processor.Base srcProc = GetProcessor(sourceRow);
			Processor.Base dstProc = GetProcessor(destRow);
			if (srcProc.ObjectType == Processor.EnumObject.Chapter)
			{
				if (dstProc.ObjectType == Processor.EnumObject.Chapter)
				{
					ok = true;
				}
			}
			else if (srcProc.IsSection())
			{
				if (dstProc.ObjectType == Processor.EnumObject.Chapter)
				{
					if (sourceRow > destRow)
					{
						// Moving upward, SectionFromRow walks up from the row above the target
						// chapter, so the section adopts the level of the nearest section before
						// that chapter.
						Section section = SectionFromRow(destRow-1);
						int row = RowFromSection(section);
						lvl = _treeProject.Rows[row].Node.Level;
					}
					else
					{
						lvl = 1;
					}
					ok = true;
				}
				else
				{
					lvl = dstNode.Level;
					ok = true;
				}
			}
			if (ok)
			{
				CellRange r = srcNode.GetCellRange();
				int count = r.BottomRow-r.TopRow+1;
				// The same difference is added to every row in the source range so children keep
				// their depth relative to the head; a head moving from level 1 to 0 takes its
				// level-2 children to level 1.
				if (lvl != srcNode.Level)
				{
					int diff = lvl - srcNode.Level;
					for (int row=r.TopRow; row <=r.BottomRow; row++)
					{
						_treeProject.Rows[row].Node.Level += diff;
					}
				}
				if (sourceRow > destRow)
				{
					MoveTreeRange(sourceRow, count, destRow);
				}
				else
				{
					// Moving down, the target index is shifted by the destination block size minus
					// the moved block size: a 3-row block at 5..7 dropped on a node spanning
					// 10..13 (4 rows) gives 10 + 4 - 3 = 11.
					CellRange r2 = dstNode.GetCellRange();
					int dstCount = r2.BottomRow-r2.TopRow+1;
					destRow += dstCount-count;
					MoveTreeRange(sourceRow, count, destRow);
				}
			}
		}
		//------------------------------------------------------------------------------
		public void MoveContent(int sourceRow, int destRow, bool reformat)
		{
			// Reorders a single content row; both rows are read as ContentFL processors and the
			// move happens only when both wrap content objects. RTF content records the
			// destination content as its sibling and whether it now comes after it. A move into
			// another section goes through content.Move first and the tree follows only on
			// success; within the same section only the rows are reordered. With reformat true the
			// affected section is rendered again.
			Node srcNode = _treeProject.Rows[sourceRow].Node;
			Node dstNode = _treeProject.Rows[destRow].Node;
			int lvl = 0;
			Processor.ContentFL srcProc = GetProcessor(sourceRow) as Processor.ContentFL;
			Processor.ContentFL dstProc = GetProcessor(destRow)  as Processor.ContentFL;
			Content.Base srcContent = srcProc.Data as Content.Base;
			Content.Base dstContent = dstProc.Data as Content.Base;
			if (srcContent != null && dstContent != null)
			{
				Content.RTF srcRtf = srcContent as Content.RTF;
				if (srcRtf != null)
				{
					srcRtf.Sibling = dstContent.Ident;
					// NextSibling is true when moving downward, meaning the content is placed
					// after the destination content.
					srcRtf.NextSibling = destRow > sourceRow;
				}
				lvl = dstNode.Level;
				CellRange r2 = srcNode.GetCellRange();
				int first = r2.TopRow;
				int last = r2.BottomRow;
				if (lvl != srcNode.Level)
				{
					int diff = lvl - srcNode.Level;
					// Only the source row's level changes, since content moves alone with a row
					// count of 1.
					_treeProject.Rows[sourceRow].Node.Level += diff;
				}
				if (srcContent.Section != dstContent.Section)
				{
					// The model is moved first; when Move returns false the tree row stays where
					// it was.
					bool moved = srcContent.Move(dstContent.Section);
					if (moved)
					{
						MoveTreeRange(sourceRow, 1, destRow);
						_treeProject.Invalidate();

						if (reformat)
						{
							_project.Reformat(false);
							_project.TaskManager.Render(dstContent.Section, true, false);
						}
					}
				}
				else
				{
					MoveTreeRange(sourceRow, 1, destRow);
					if (reformat)
					{
						srcContent.Section.Dirty = true;
						_project.TaskManager.Render(srcContent.Section, true, true);
					}
				}
			}
		}
		#endregion
		#region Delete objects
		/// <summary>
		/// Drops the content's single tree row, then removes the content from its section by ident
		/// and marks the section modified; the model is updated even when the content has no row.
		/// </summary>
		public void Remove(Content.Base content)
		{
			if (content != null)
			{
				// Inhalt im Baum
				int row = RowFromContent(content);
				if (row > 0)
				{
					RemoveTreeRow(row);
				}
				Section section = content.Section;
				section.Contents.Remove(content.Ident);
				section.Modified = true;
			}
		}
		//------------------------------------------------------------------------------
		public void Delete(Content.Base content)
		{
			// Removes the content from its section first and deletes the tree node, including any
			// child rows, only when that succeeded; a content without a row is left in its
			// section.
			if (content == null)
			{
				return;
			}
			int row = RowFromContent(content);
			if (row > 0
				&& content.Section.Contents.Remove(content.Ident))
			{
				_treeProject.BeginInit();
				RemoveTreeNode(row);
				_treeProject.EndInit();
				_treeProject.Invalidate();
			}
		}
		//------------------------------------------------------------------------------
		public void Delete(Section section)
		{
			// Deletes the section from the project, as opposed to Remove below; both go through
			// the private overload.
			Delete(section, false);
		}
		//------------------------------------------------------------------------------
		public void Remove(Section section)
		{
			// Calls the same private overload with removeOnly set, which uses _project.Remove
			// instead of _project.Delete.
			Delete(section, true);
		}
		//------------------------------------------------------------------------------
		private void Delete(Section section, bool removeOnly)
		{
			// Removes the section from the project and, only on success, its tree node with all
			// its child rows, then reselects a row near the old selection and renumbers pages.
			if (section != null)
			{
				bool success = false;
				// The selection is captured before the tree shrinks so a neighbouring row can be
				// reselected afterwards.
				int row = _treeProject.Row;
				_treeProject.BeginInit();
				// Section im Baum
				int otherRow = RowFromSection(section);
				if (otherRow > 0)
				{
					success = removeOnly?
						_project.Remove(section):
						_project.Delete(section);
					if (success)
					{
						RemoveTreeNode(otherRow);
					}
				}
				_treeProject.EndInit();
				if (success)
				{
					// The old index is clamped to the last row, then moved up to the nearest
					// section row; if none is found above, row becomes -1 and nothing is selected.
					if (row >= _treeProject.Rows.Count)
					{
						row = _treeProject.Rows.Count-1;
					}
					section = SectionFromRow(row);
					row = RowFromSection(section);
					_project.SectionManager.ReflowPages();
					// Setting -1 first makes the following assignment a real change even when the
					// index equals the previous selection.
					_treeProject.Row = -1;
					_treeProject.Row = row;
					_treeProject.Invalidate();
				}
				// The table of contents is marked dirty whether or not the removal succeeded.
				_project.Index.Dirty = true;
			}
		}
		//------------------------------------------------------------------------------
		#endregion
		#region Misc
		public int AssureNodeInLevel(int parentRow, string bevor, string name, int page, Content.Base content)
		{
			// Returns the row of a child under parentRow, creating it if none matches. Without
			// content a child matches by its node text equal to name; with content it matches by
			// the content held in its processor. A new child goes after the last sibling whose
			// text equals bevor, first when bevor is null, or last when bevor is given but not
			// found. The new row is checked unless it holds invisible content.
			Node parent = _treeProject.Rows[parentRow].Node;
			Node node = parent.GetNode(NodeTypeEnum.FirstChild);
			Node last = null;
			if (node != null)
			{
				// nach Dokument suchen
				while (node != null)
				{
					if (content == null)
					{
						if (node.Row.UserData != null && name == node.Data.ToString())
						{
							return node.Row.Index;
						}
					}
					else if (node.Row.UserData != null && content == ((Processor.Base)node.Row.UserData).Data)
					{
						return node.Row.Index;
					}
					// Every sibling whose text matches bevor replaces the previous one, so the
					// last match wins.
					if (bevor != null && bevor == node.Data.ToString())
					{
						last = node;
					}
					node = node.GetNode(NodeTypeEnum.NextSibling);
				}
			}
			// nicht gefunden, sofort anfügen
			Processor.Base processor = (content == null?
								  new Processor.Branch(_controller, name) as Processor.Base:
								  ProcessorNew(content) as Processor.Base);
			if (last == null)
			{
				if (bevor == null)
				{
					node = AddTreeNode(parent, NodeTypeEnum.FirstChild, name, processor, null);
				}
				else
				{
					node = AddTreeNode(parent, NodeTypeEnum.LastChild, name, processor, null);
				}
			}
			else
			{
				node = AddTreeNode(last, NodeTypeEnum.NextSibling, name, processor, null);
			}
			// Only content that is currently invisible starts unchecked; branches and visible
			// content start checked.
			CheckEnum cs = content != null && !content.Visible?
				CheckEnum.TSUnchecked: CheckEnum.TSChecked;
			SetTreeCheck(node.Row.Index, COL_CHECK, cs);
			return node.Row.Index;
		}
		//------------------------------------------------------------------------------
		public void Empty()
		{
			// Clears every row but row 0 and the selection; called off the grid's thread it
			// re-posts itself through Invoke and returns.
			if (_treeProject.InvokeRequired)
			{
				EmptyDelegate method = new EmptyDelegate(Empty);
				_syncControl.Invoke(method);
				return;
			}

			_treeProject.BeginInit();
			_treeProject.Rows.RemoveRange(1, _treeProject.Rows.Count - 1); 
			_treeProject.Row = -1;
			_treeProject.EndInit();
		}
		//------------------------------------------------------------------------------
		#endregion
		#region Selection
		public int SelectedRow
		{
			get 
			{
				return _treeProject.Row; 
			}
			// Values past the end are clamped to the last row (with 5 rows, 9 becomes 4); 0 and
			// below are ignored, so row 0 is never selected this way.
			set
			{
				lock(_treeProject)
				{
					if (value >= _treeProject.Rows.Count)
					{
						value = _treeProject.Rows.Count-1;
					}
				}
				if (value > 0)
				{
					SetSelectedRow(value);
				}
			}
		}
		//------------------------------------------------------------------------------
		public Section SelectedSection
		{
			// The section owning the selected row, found by walking upward, so a selected content
			// row yields its section.
			get { return SectionFromRow(_treeProject.Row); }
		}
		//------------------------------------------------------------------------------
		public int LevelFromRow(int row)
		{
			// Level of the row's node; the row must be in range and be a node.
			return _treeProject.Rows[row].Node.Level;
		}
		//------------------------------------------------------------------------------
		public ArrayList Sections(Section exclude, bool movable)
		{
			// Collects section objects in tree order: with movable true all of them, otherwise
			// only sections whose Movable is set.
			ArrayList positions = new ArrayList();
			for (int row = 1; row < _treeProject.Rows.Count; row++)
			{
				Processor.Base processor = GetProcessor(row);
				if (processor.IsSection())
				{
					if (movable || ((Section)processor.Data).Movable)
					{
						positions.Add(processor.Data);
					}
				}
			}
			return positions;
		}
		//------------------------------------------------------------------------------
		public int RowFromSection(Section searchPos)
		{
			// Linear scan from row 1 comparing with Equals; returns -1 when the section has no
			// row.
			RowColCollection rowCol = _treeProject.Rows;
			int row;
			Processor.Base processor;
			lock(_treeProject)
			{
				for (row = 1; row < rowCol.Count; row++)
				{
					processor = GetProcessor(row);
					if(processor.IsSection())
					{
						if (processor.Data.Equals(searchPos))
						{
							return row;
						}
					}
				}
			}
			return -1;
		}
		//------------------------------------------------------------------------------
		public Section SectionFromRow(ref int row)
		{
			// Walks upward from row to the nearest section row and returns its section; row then
			// holds that section's row index, which AppendSection relies on. An out-of-range row
			// returns null with row unchanged; reaching row 0 returns null with row 0. Example: a
			// content at row 7 under a section at row 5 returns that section and sets row to 5.
			Row treeRow;
			Processor.Base processor;
			Section section;
			lock(_treeProject)
			{
				if (row < 1 || row >= _treeProject.Rows.Count)
				{
					return null;
				}
				treeRow = _treeProject.Rows[row];
				while (row > 0)
				{
					processor = (Processor.Base)treeRow.UserData;
					if (processor != null)
					{
						if (processor.IsSection())
						{
							section = (Section)processor.Data;
							return section;
						}
					}
					treeRow = _treeProject.Rows[--row];
				}
			}
			return null;
		}
		//------------------------------------------------------------------------------
		public Section SectionFromRow(int row)
		{
			// Works on a copy so the caller's row index is not moved.
			int r = row;
			return SectionFromRow(ref r);
		}
		//------------------------------------------------------------------------------
		public int RowFromContent(Content.Base searchContent)
		{
			// Unlike the other scans, this one also visits row 0 and skips rows without a
			// processor; -1 means no row holds the content.
			Processor.Base pi;

			lock(_treeProject)
			{
				foreach (Row treeRow in _treeProject.Rows)
				{
					pi = (Processor.Base)treeRow.UserData;
					if (pi != null && pi.IsContent())
					{
						if (pi.Data.Equals(searchContent))
						{
							return treeRow.Index;
						}
					}
				}
			}
			return -1;
		}
		//------------------------------------------------------------------------------
		public int RowFromProcessor(Processor.Base processor)
		{
			// Compares by reference, since UserData is typed as object; -1 when no row holds this
			// processor.
			RowColCollection rowCol = _treeProject.Rows;
			for (int row = 1; row < rowCol.Count; row++)
			{
				if(_treeProject.Rows[row].UserData == processor)
				{
					return row;
				}
			}
			return -1;
		}
		//------------------------------------------------------------------------------
		public void Render(Section section)
		{
			// Writes the section into its builder in order: an optional chapter heading, an
			// optional numbered subtitle with blank lines, the version line, and then its
			// contents. A childless section renders only its Default content. Otherwise every
			// visible content row in the section's subtree is rendered and its page recorded.
			Render.Base builder = section.Builder;
			Options opt = section.Project.Layout.Options;
			int row = RowFromSection(section);
			int level = _treeProject.Rows[row].Node.Level;
			int pageNo = 0;

			if (section.Movable)
			{
				// Kapitel
				if (row > 1 && level > 0 && opt.Print != OptionsEnum.None &&
					_treeProject.Rows[row-1].Node.Level == 0 &&
					(opt.Print & OptionsEnum.Chapter) != 0)
				{
					Processor.Chapter chapter = GetProcessor(row-1) as Processor.Chapter;
					if (chapter != null)
					{
						builder.ChapterIndex = chapter.Location;
						RenderChapter(builder, opt, chapter.Location, chapter.Name);
					}
				}
				// Überschrift
				if ((opt.Print & OptionsEnum.Sections) != 0)
				{
					Processor.Section pos = GetProcessor(row) as Processor.Section;
					int indexChap = 1;
					int br;
					Processor.Branch branch;
					// For a nested section the chapter number is the Location of the parent row's
					// processor, read as a Branch.
					if (level > 0)
					{
						br = ParentRow(row);
						branch = GetProcessor(br) as Processor.Branch;
						indexChap = branch.Location;
					}
					string subTitle = FormatPosition(pos, opt, level, indexChap);
					builder.RenderSubTitle(subTitle);
					for (int ii = 0; ii < opt.SectionRows; ii++)
					{
						builder.RenderEmptyLine();
					}
				}
			}
			else
			{
				// Among non-movable sections only the notes sheet gets a heading, always numbered
				// 1, and only when Print includes Notes.
				if (section.Ident == Project.SheetIdents[(int)EnumSheet.NotesSheet]
					&& (opt.Print & OptionsEnum.Notes) != 0)
				{
					RenderChapter(builder, opt, 1, section.Name);
				}
			}

			builder.RenderVersion();

			if (section.Childless)
			{
				if (section.Contents.Default != null)
				{
					Content.Base content= section.Contents.Default;
					content.Render();
				}
			}
			else // Inhalt
			{
				// The loop starts on the row after the section and stops at the first row at the
				// section's level or shallower: a section at level 1 on row 4 with level-2 rows 5
				// and 6 and a level-1 row 7 renders rows 5 and 6.
				row++;
				section.Builder.BeginSection();
				while (row < _treeProject.Rows.Count
					   && _treeProject.Rows[row].Node.Level > level)
				{

					Processor.Base processor = GetProcessor(row);
					if (processor.IsContent())
					{
						Content.Base content = (Content.Base)processor.Data;
						if (content.Visible)
						{
							try
							{
								// A negative page means the content could not be rendered: it is
								// hidden, deactivated and unchecked. A content that fails this way
								// still gets the page of the last content that rendered, or 0.
								int pg = content.Render();
								if (pg < 0)
								{
									content.Visible = false;
									content.Active = false;
									SetTreeCheck(row, COL_CHECK, CheckEnum.TSUnchecked);
								}
								else
								{
									pageNo = pg;
									content.Active = true;
								}
								content.PageIndex = pageNo;
							}
							catch (Exception)
							{
							}
						}
					}
					row++;
				}
			}
			
		}
		//------------------------------------------------------------------------------
		private void RenderChapter(Render.Base builder, Options options,
			int index, string name)
		{
			// With IndexChapter set in Print the heading reads like "3.  Name", with two spaces;
			// ChapterRows empty lines follow the title.
			string chapter;
			if ((options.Print & OptionsEnum.IndexChapter) != 0)
			{
				chapter = String.Format("{0}.  {1}", index, name);
			}
			else
			{
				chapter = name;
			}
			builder.RenderTitle(chapter);
			for (int ii=0; ii < options.ChapterRows; ++ii)
			{
				builder.RenderEmptyLine();
			}
		}
		//------------------------------------------------------------------------------
		public int ReflowPages()
		{			
			// Nothing is renumbered while only row 0 exists. When the next free page number
			// changes, the table of contents is marked dirty because its page references are out
			// of date.
			if (_treeProject.Rows.Count <= 1)
				return 0;
			if (_treeProject.InvokeRequired)
			{
				ReflowPagesDelegate method = new ReflowPagesDelegate(ReflowPages);
				return (int)_treeProject.Invoke(method);
			}

			int nextPage = _page.NavigateCtrl.FormatPageNumbers();
			bool pageChanged = nextPage != _project.PageNext;
			if (pageChanged && _project.Index != null)
			{
				_project.Index.Dirty = true;
			}
			_project.PageNext = nextPage;
			return nextPage;
		}
		//------------------------------------------------------------------------------
		public int ChapterIndex(Section section)
		{
			// Same chapter number Render uses: 1 for a top-level section, otherwise the Location
			// of the parent row's processor.
			int indexChap = 1;
			int row = RowFromSection(section);
			int level = _treeProject.Rows[row].Node.Level;
			if (level > 0)
			{
				int br = ParentRow(row);
				Processor.Branch branch = GetProcessor(br) as Processor.Branch;
				indexChap = branch.Location;
			}
			return indexChap;
		}
		#endregion
		#region PageView
		/// <summary>
		/// Brings a section and its row into the preview; row -1 means the selected row, and rows
		/// below 1 or a null section are ignored. A dirty non-empty section is rendered again, with
		/// pages reflowed when it is visible. When the section changed or needed redisplay it
		/// becomes the active section and its document, or nothing, is shown. Then the row is
		/// scrolled into view and the preview jumps to the page named by the row's page label.
		/// </summary>
		public void ShowPreviewPage(Section section, int row)
		{
			if (row == -1)
			{
				row = _treeProject.Row;
			}
			if (row < 1 || section == null)
			{
				return;
			}
			if (_treeProject.InvokeRequired)
			{
				ShowPageDelegate method = new ShowPageDelegate(ShowPreviewPage);
				_treeProject.Invoke(method, new object[] { section, row});
				return;
			}
			CheckEnum cs = _treeProject.GetCellCheck(row, COL_CHECK);
			bool changed = _project.ActiveSection != section;
			bool dirtied = section.Redisplay;
			// A dirty section is treated as needing redisplay even when it is not visible, so the
			// block below runs for it.
			if (section.Dirty && !section.Empty)
			{
				if (section.Visible)
				{
					_project.TaskManager.Render(section, true, false);
					_project.TaskManager.ReflowPages();
				}
				dirtied = true;
			}
			if (changed || dirtied)
			{
				_project.ActiveSection = section;
				if (section.Active && _project.Sections.Count > 0)
				{
					if (!section.Empty && section.Visible)
					{
						// Without a print document yet, rendering is requested instead of showing
						// pages.
						if(section.PrintDocument == null)
						{
							_project.TaskManager.Render(section, true, false);
						}
						else
						{
							_project.ViewPage.ShowDocumentPages(section.PrintDocument);
						}
					}
					else
					{
						_project.ViewPage.ShowDocumentPages(null);
					}
				}
				else
				{
					_project.ViewPage.ShowDocumentPages(null);
				}
				// Redisplay is cleared only after the section has been shown.
				if (dirtied)
					section.Redisplay = false;
			}
			_treeProject.Rows[row].Node.EnsureVisible();
			ViewPage page = (ViewPage)_controller.ViewPage;
			if (_treeProject[row, COL_SHEET] != null && section.Visible)
			{
				int index = GetPage(row);
				// GetPage returns a page relative to the active section, and only 1 through
				// Pages.Count are accepted.
				if (index > 0 && index < _printPreview.Pages.Count+1)
				{
					page.ShowPreviewPage(index);
				}
			}
			else if (_printPreview.Pages.Count == 0)
			{
				_project.ViewPage.ShowDocumentPages(section.PrintDocument);
			}
			page.ShowArrow(section);
		}
		#endregion
		#region Documents
		/// <summary>
		/// Writes each row from 1 as a flat Node element carrying its processor class name, level,
		/// optional page label and Location when positive. Sections and contents store their own
		/// name and ident; other rows store the column-0 label as both. Load turns Type back into a
		/// processor through CreateObject, so class names of processors must stay stable.
		/// </summary>
		public void Save(XmlSection root)
		{
			root.AppendAttribute("Version", "1.0.0.1");
			XmlSection node = null;
			for (int row = 1; row < _treeProject.Rows.Count; row++)
			{
				Row treeRow = _treeProject.Rows[row];
				Processor.Base pi = (Processor.Base)treeRow.UserData;
				string page = (string)_treeProject[row, COL_SHEET];
				
				node = root.AppendChildSection("Node");
				node.AppendAttribute(TYPE, pi.GetType().Name);
				node.AppendAttribute(LEVEL, treeRow.Node.Level);
				if(page != null)
				{
					node.AppendAttribute(PAGE, page);
				}
				if (pi.Location > 0)
				{
					node.AppendAttribute(LOCATION, pi.Location);
				}
				string name = null;
				string ident = null;
				if (pi.IsSection())
				{
					Section section = (Section)pi.Data;
					name = section.Name;
					ident = section.Ident;
				}
				else if(pi.IsContent())
				{
					Content.Base content= pi.Data as Content.Base;
					if (content != null)
					{
						name = content.Name;
						ident = content.Ident;
					}
				}
				else
				{
					name = (string)_treeProject[treeRow.Index, 0];
					ident = name;
				}
				if (ident != null)
				{
					node.AppendChild(IDENT, ident);
				}
				if (name != null)
				{
					node.AppendChild(NAME, name);
				}

			}
		}
		//------------------------------------------------------------------------------
		public bool Load(XmlSection directorySection)
		{
			// Returns false without a Version attribute and true without touching the tree when
			// there are no nodes. Otherwise it clears every row but row 0, empties the preview,
			// inserts the index sheet and rebuilds the tree from level 0. It then recomputes boxes
			// from each level-0 row other than a childless section, expands chapters and collapses
			// every other row.
			string version = directorySection.Attribute("Version");
			if (version == null)
			{
				return false;
			}
			int index = 0;
			XmlSection childSection = directorySection.ChildSection(index);
			if (childSection == null)
			{
				return true;
			}

			// BeginInit here also covers the Append calls made by LoadNextBranch, which do not
			// bracket themselves.
			_treeProject.BeginInit();
			_treeProject.Rows.RemoveRange(1, _treeProject.Rows.Count - 1); 

			_printPreview.Pages.Clear();
			_controller.CmdInsertSheet(EnumSheet.IndexSheet);

			if (childSection != null)
			{
				LoadNextBranch(childSection.XmlNode, null, 0, true);
			}
			// alle Knoten auf Sichtbarkeit anpassen
			for (int row = 1; row < _treeProject.Rows.Count; row++)
			{
				Row treeRow = _treeProject.Rows[row];
				Processor.Base pi = (Processor.Base)treeRow.UserData;
				if (treeRow.Node.Level == 0)
				{
					if (pi.IsSection())
					{
						Section section = (Section)pi.Data;
						if (!section.Childless)
						{
							ReflowCheckState(treeRow.Node);
						}
					}
					else
					{
						ReflowCheckState(treeRow.Node);
					}
				}
				if (pi.IsChapter())
				{
					treeRow.Node.Expanded = true;
				}
				else
				{
					treeRow.Node.Collapsed = true;
				}
			}
			_treeProject.EndInit();
			_treeProject.Invalidate();
			return true;
		}
		//------------------------------------------------------------------------------
		private XmlNode LoadNextBranch(XmlNode node, Section section, int level,
			bool insert)
		{
			// Rebuilds rows from the flat node list by level: a node at the current level is
			// created, a deeper node starts a recursive call whose returned node the loop
			// continues with, and a shallower node is handed back to the caller. Example: levels
			// 0, 1, 1, 0 handle the first node here, the two level-1 nodes in one recursive call,
			// and the last node back here.
			bool insertChild = insert;
			int row = 0;
			while (node != null)
			{
				XmlSection objNode = new XmlSection(node);
				// Missing Level and Location attributes default to 0; a non-numeric value makes
				// int.Parse throw.
				int level2 = int.Parse(objNode.Attribute(LEVEL, "0"));
				int loc = int.Parse(objNode.Attribute(LOCATION, "0"));
				if (level2 == level)
				{
					string type = objNode.Attribute(TYPE);
					string label = objNode.ChildString(NAME, "");
					string ident = objNode.ChildString(IDENT);
					string page = objNode.ChildString(PAGE);
					// Nodes lacking a label or an ident are skipped without creating anything.
					if (label != null && ident != null)
					{
						Processor.Base processor = CreateObject(section, type, label, ident);
						processor.Location = loc;
						bool visible = processor.IsVisible();
						if (processor.Data != null)
						{
							if (processor.IsSection())
							{
								section = (Section)processor.Data;
								label = section.Name;
								visible = section.Visible;
								section.Active = true;
								// After a section node, rows are appended only if the project
								// knows that section's ident; the flag is also handed to deeper
								// levels, so contents of an unknown section are skipped.
								insertChild = this.Project[section.Ident] != null;
							}
							if (insertChild)
							{
								row = Append(processor, visible, label, level);
								if (page != null)
								{
									_treeProject[row, COL_SHEET] = page;
								}
							}
						}
					}
					node = node.NextSibling;
				}
				else if (level2 > level)
				{
					node = LoadNextBranch(node, section, level2, insertChild);
				}
				else
				{
					// Ende des Unterzweigs, wieder auftauchen
					return node;
				}
			}
			return node;
		}
		//------------------------------------------------------------------------------
		public Processor.Base CreateObject(Section parent, string typeName, string label, string ident)
		{
			// Resolves the saved class name within the AlvaNo.Document.Processor namespace and
			// calls its constructor with controller, parent section and ident; an unknown name
			// returns null. A name without an assembly is looked up by Type.GetType only in the
			// calling assembly and mscorlib.
			object[] parameters= new object[] 
			{
				_controller,
				parent,
				ident
			};
			Type type = Type.GetType("AlvaNo.Document.Processor." + typeName);
			if (type != null)
			{
				return (AlvaNo.Document.Processor.Base)Activator.CreateInstance(type, parameters);
			}
			return null;
		
		}
		#endregion
		#region Indexes

		/// <summary>
		/// Writes the table of contents from the tree; returns false when the project has no
		/// section under the key "!INDEX!". Chapters, when enabled, add a blank line and an entry
		/// and set the chapter number used in composite page references. Visible folder-format
		/// sections add an entry: movable ones with the optional macro header, description and
		/// Location number, and non-movable page-format ones as a chapter or a level-0 section.
		/// </summary>
		public bool RenderIndex(Render.Index builder)
		{
			Project project = _controller.Project;
			string positionHeader = project.HeaderStandard.Macros[Page.EnumMacro.Position];

			Options opt = _project.Layout.Options;
			bool showChapters = (opt.Index & OptionsEnum.Chapter) != 0;
			bool showChapterIndexes = (opt.Index & OptionsEnum.IndexChapter) != 0;
			bool showSectionIndexChapter = (opt.Index & OptionsEnum.IndexSection) != 0;
			bool showLabels = (opt.Index & OptionsEnum.Label) != 0;
			bool composite = (opt.Print & OptionsEnum.Composite) != 0;
			int indexChap = 1;

			Section section = (Section)_project.Sections["!INDEX!"];
			string chapterIndex = null;
			string sectionIndex = null;
			if (section == null)
			{
				return false;
			}
			builder.RenderTitle("Inhaltsverzeichnis");
			builder.RenderEmptyLine();
			int row = RowFromSection(section);
			for (int ii = 1; ii < _treeProject.Rows.Count; ii++)
			{
				Row treeRow = _treeProject.Rows[ii];
				Processor.Base processor = (Processor.Base)treeRow.UserData;
				// Rows that are not nodes count as level 0.
				int level = treeRow.IsNode? treeRow.Node.Level: 0;
				if (processor.IsSection())
				{
					section = (Section)processor.Data;
					if (section.Visible && (section.Format & EnumFormat.Folder) == EnumFormat.Folder)
					{
						if (section.Movable)
						{
							// With the Macro format the position header from the standard header
							// is used, with # replaced by the section name.
							string label = (section.Format & EnumFormat.Macro) != 0?
								positionHeader.Replace("#", section.Name):
								section.Name;
							if (showLabels)
							{
								label = label + " " + section.Description;
							}
							if (showSectionIndexChapter)
							{
								sectionIndex = processor.Location.ToString();
							}

							// Composite printing prefixes the chapter number and pads the page to
							// three digits: chapter 2 with PageStart 7 gives "2-007"; otherwise
							// just "7".
							string targetRow = composite?
								String.Format("{0}-{1:000}", indexChap, section.PageStart):
								(section.PageStart).ToString();

							builder.RenderSection(sectionIndex, label, level, targetRow, section.Revision);
						}
						else if ((section.Format & EnumFormat.Page) != 0)
						{
							if ((section.Format & EnumFormat.Chapter) != 0)
							{
								if (showChapterIndexes)
								{
									chapterIndex = String.Format("{0}.", processor.Location);
								}
								builder.RenderChapter(chapterIndex, section.Name, level);
							}
							else
							{
								if ((section.Format & EnumFormat.Chapter) == 0)
								{
									sectionIndex = " ";
								}
								string targetRow = composite?
									String.Format("{0}-{1:000}", indexChap, section.PageStart):
									(section.PageStart).ToString();
								builder.RenderSection(sectionIndex, section.Name, 0, targetRow, section.Revision);
							}
						}
					}
				}
				else if (processor.IsChapter())
				{
					if (showChapters)
					{
						Processor.Chapter chapter = processor as Processor.Chapter;
						if (chapter != null)
						{
							builder.RenderEmptyLine();

							indexChap = processor.Location;
							if (showChapterIndexes)
							{
								chapterIndex = String.Format("{0}.", processor.Location);
							}
							builder.RenderChapter(chapterIndex, chapter.Name, level);
						}
					}
				}
			}
			return true;
		}

		private string FormatChapter(int index, string chapter)
		{
			// A positive index gives "index.  chapter"; 0 or below returns the name unchanged.
			if (index > 0)
			{
				chapter = String.Format("{0}.  {1}", index, chapter);
			}
			return chapter;
		}
		//------------------------------------------------------------------------------
		private string FormatPosition(Processor.Section processor, 
			Options options, int level, int indexChap)
		{
			// Builds a section subtitle: a number prefix when Print has IndexSection, then the
			// name or macro header, then the description when Print has Label. Example: a nested
			// section with Location 3 in chapter 2, Index having IndexChapter, name "Walls" and
			// description "North" gives "2.3  Walls  North"; at top level the prefix is "3.  ".
			Section pos = processor.Data as Section;
			string position = "";
			if ((options.Print & OptionsEnum.IndexSection) != 0)
			{
				if (level > 0 && (options.Index & OptionsEnum.IndexChapter) != 0)
				{
					position = String.Format("{0}.{1}  ", indexChap, processor.Location);
				}
				else
				{
					position = String.Format("{0}.  ", processor.Location);
				}
			}
			string label = ((options.Print & OptionsEnum.Label)) != 0 ? 
				"  " + pos.Description: "";
			if ((pos.Format & EnumFormat.Macro) != 0)
			{
				string positionHeader = pos.Project.HeaderStandard.Macros[Page.EnumMacro.Position];
				position = position + positionHeader.Replace("#", pos.Name) + label;
			}
			else
			{
				position = position + pos.Name + label;
			}
			return position;
		}
		#endregion
		#region Treeview
		private int AppendSection(Section section)
		{
			// New sections are appended at the bottom at the level of the last section in the
			// tree; called off the grid's thread this re-posts itself and unboxes the row.
			if (_treeProject.InvokeRequired)
			{
				AppendSectionDelegate method = new AppendSectionDelegate(AppendSection);
				return (int)_treeProject.Invoke(method, new object[] {section});
			}
			int level = 0;
			int row = _treeProject.Rows.Count-1;
			// With fewer than three rows the new section goes to level 0.
			if (row > 1)
			{
				Processor.Base pi = GetProcessor(row);
				// After this call row holds the last section's row; with a chapter on row 1 (level
				// 0), a section on row 2 (level 1) and a content on row 3, row becomes 2 and level
				// 1.
				SectionFromRow(ref row);
				level = _treeProject.Rows[row].Node.Level;
				if (level != 0)
				{
					while (_treeProject.Rows[--row].Node.Level != 0);
					_treeProject.Rows[row].Node.Expanded = true;
				}
			}
			return Append(section, level);
		}
		//------------------------------------------------------------------------------
		private int Append(Section section, int level)
		{
			// The check box follows the section's Visible flag.
			Processor.Base pi = ProcessorNew(section);
			_treeProject.BeginInit();
			CheckEnum cs = section.Visible? CheckEnum.TSChecked: CheckEnum.TSUnchecked;
			int row = CreateRow(_treeProject.Rows.Add(), section.Name, cs, level, pi);
			_treeProject.EndInit();
			return row;
		}
		//------------------------------------------------------------------------------
		private int Append(Content.Base content)
		{
			// A content appended after a branch or section row goes one level deeper; after
			// another content it takes the same level.
			int row = _treeProject.Rows.Count - 1;
			int level = _treeProject.Rows[row].Node.Level;
			Processor.Base pi = GetProcessor(row);
			if (pi.ObjectType == Processor.EnumObject.Branch || pi.IsSection())
			{
				level++;
			}
			return Append(content, level);
		}
		//------------------------------------------------------------------------------
		private int Append(Content.Base content, int level)
		{
			Processor.Base pi = ProcessorNew(content);
			_treeProject.BeginInit();
			CheckEnum cs = content.Visible? CheckEnum.TSChecked: CheckEnum.TSUnchecked;
			int row = CreateRow(_treeProject.Rows.Add(), content.Name, cs, level, pi);
			_treeProject.EndInit();
			return row;
		}
		//------------------------------------------------------------------------------
		private int Append(Processor.Base processor, bool visible, string label, int level)
		{
			// Does not call BeginInit or EndInit itself; Load wraps the whole rebuild in them.
			CheckEnum cs = visible? CheckEnum.TSChecked: CheckEnum.TSUnchecked;
			int row = CreateRow(_treeProject.Rows.Add(), label, cs, level, processor);
			return row;
		}
		//------------------------------------------------------------------------------
		private Processor.Base ProcessorNew(Section section)
		{
			// Types are matched exactly with GetType, so a subclass of Position, Index or Folder
			// falls through to Vacant.
			Processor.Base processor;
			if (section.GetType() == typeof(Position))
			{
				processor = new Processor.Position(_controller, (Position)section);
			}
			else if (section.GetType() == typeof(Index))
			{
				processor = new Processor.Index(_controller, section);
			}
			else if (section.GetType() == typeof(Folder))
			{
				processor = new Processor.Folder(_controller, section);
			}
			else
			{
				processor = new Processor.Vacant(_controller, section);
			}
			return processor;
		}
		//------------------------------------------------------------------------------
		private Processor.Base ProcessorNew(Content.Base content)
		{
			// One content type gets a ContentFL processor; every other type, matched exactly, gets
			// ContentRTF.
			Processor.Base processor;
			if (content.GetType() == typeof(Content.Zennelia))
			{
				processor = new Processor.ContentFL(_controller, content);
			}
			else
			{
				processor = new Processor.ContentRTF(_controller, content);
			}
			return processor;
		}
		//------------------------------------------------------------------------------
		private Processor.Base GetProcessor(int row)
		{
			// The row must be in range; rows without a processor return null.
			return (Processor.Base)_treeProject.Rows[row].UserData;
		}
		//------------------------------------------------------------------------------
		private int AppendBranch(string name, int level)
		{
			// A branch row starts unchecked and carries a Branch built without name or parent.
			_treeProject.BeginInit();
			Processor.Base pi = new Processor.Branch(_controller, null, null);
			int row = CreateRow(_treeProject.Rows.Add(), name, CheckEnum.TSUnchecked,
										level, pi);
			_treeProject.EndInit();
			return row;
		}
		//------------------------------------------------------------------------------
		private int CreateRow(Row treeRow, string label, CheckEnum state,
							  int level, Processor.Base processor)
		{
			// Turns a grid row into a tree node: stores the processor in UserData, sets box, label
			// and level, and clears the page label. Section rows become draggable and 22 px high
			// with the SECTION style, chapter rows get the CHAPTER style and 22 px with dragging
			// left as is, and all others are not draggable. The processor's icon, if any, goes
			// into column 0.
			int index = treeRow.Index;
			treeRow.UserData = processor;
			_treeProject.SetCellCheck(index, COL_CHECK, state);
			_treeProject[index, COL_SHEET] = null;
			_treeProject[index, 0] = label;
			treeRow.IsNode = true;
			treeRow.Node.Level = level;
			if (processor.IsSection())
			{
				treeRow.AllowDragging = true;
				treeRow.Height = 22;
				treeRow.Style = _treeProject.Styles[SECTION];
			}
			else if (processor.ObjectType == Processor.EnumObject.Chapter)
			{
				treeRow.Style = _treeProject.Styles[CHAPTER];
				treeRow.Height = 22;
			}
			else
			{
				treeRow.AllowDragging = false;
			}
			Image image = processor.Icon;
			if (image != null)
			{
				_treeProject.SetCellImage(index, 0, (Image)image);
			}
			return index;
		}
		//------------------------------------------------------------------------------
		public bool Insert(Content.Base content, string label, int row)
		{
			// Inserts a checked content row before row, or at the bottom when row is negative, at
			// the reference row's level. The level is raised by one when the reference row holds a
			// section or branch. The reference row is the given row, or the last row when
			// appending, while the bottom-case level is read from the grid's BottomRow. Always
			// returns true.
			Row treeRow = null;
			int level = 0;
			Processor.Base processor = GetProcessor(row < 0? _treeProject.Rows.Count-1: row);
			if (row < 0)
			{
				// letzte Zeile
				level = _treeProject.Rows[_treeProject.BottomRow].Node.Level;
				treeRow = _treeProject.Rows.Add();
				row = treeRow.Index-1;
			}
			else
			{
				level = _treeProject.Rows[row].Node.Level;
				treeRow = _treeProject.Rows.Insert(row);
			}
			row = treeRow.Index;
			if (processor.IsSection()
				|| processor.ObjectType == Processor.EnumObject.Branch)
			{
				level++;
				row++;
			}
			processor = ProcessorNew(content);
			_treeProject.BeginInit();
			CreateRow(treeRow, label, CheckEnum.TSChecked, level, processor);
			_treeProject.EndInit();
			return true;
		}
		//------------------------------------------------------------------------------
		public bool Insert(Section section, string label, int row)
		{
			// Refuses rows below 1; otherwise registers the section with the project and inserts a
			// checked row before row. The level is taken from the displaced row when row is above
			// 1 and inside the grid, or 0 otherwise.
			if (row < 1) // Überschreiben der Deckblatt-Section Zeile 0
			{
				return false;
			}
			_project.Add(section);
			Processor.Base processor = null;
			int level = row > 1 && row < _treeProject.Rows.Count?_treeProject.Rows[row].Node.Level: 0;
			if (row < _treeProject.Rows.Count)
			{
				bool foundChap = false;
				// Kapitel?
				processor = (Processor.Base)_treeProject.Rows[row].UserData;
				// When a chapter is displaced, the section goes to level 1 if another chapter
				// exists between row 2 and the row above, otherwise to level 0: inserting at
				// chapter row 6 with a chapter on row 2 gives level 1.
				if (processor.GetType() == typeof(Processor.Chapter))
				{
					for (int ii = row-1; ii > 1; --ii)
					{
						processor = (Processor.Base)_treeProject.Rows[ii].UserData;
						if (processor.GetType() == typeof(Processor.Chapter))
						{
							foundChap = true;
							break;
						}
					}
					level = foundChap? 1: 0;
				}
			}
			processor = ProcessorNew(section);
			_treeProject.BeginInit();
			CreateRow(_treeProject.Rows.Insert(row), label, CheckEnum.TSChecked, level, processor);
			_treeProject.EndInit();
			return true;
		}
		//------------------------------------------------------------------------------
		private CheckEnum CheckChilds(Node node, bool visible)
		{
			// Applies visible to every child, forcing inactive children off, and recurses into
			// non-content children; sections become dirty. The node's box becomes checked or
			// unchecked, or grayed when switching on while some child was forced off. Example:
			// switching on a section whose three contents include one inactive one gives two
			// checked, one unchecked and a grayed section. A null node returns None.
			if (node == null)
			{
				return CheckEnum.None;
			}
			CheckEnum newState = visible?
									 CheckEnum.TSChecked:
									 CheckEnum.TSUnchecked;
			for (Node child = node.GetNode(NodeTypeEnum.FirstChild);
				 child != null;
				 child = child.GetNode(NodeTypeEnum.NextSibling))
			{
				Processor.Base processor = (Processor.Base)child.Row.UserData;
				bool visib2 = processor.IsActive()?visible:false;
				if (visible != visib2)
				{
					newState = CheckEnum.TSGrayed;
				}
				if (processor.IsContent())
				{
					Content.Base content = processor.Data as Content.Base;
					content.Visible = visib2;
				}
				else
				{
					if (processor.IsSection())
					{
						// jetzt noch Section sichtbar schalten!
						Section section =(Section) processor.Data;
						section.Visible = visib2;
						section.Dirty = true;
					}
					CheckChilds(child, visib2);
				}
				SetTreeCheck(child.Row.Index, COL_CHECK, visib2?
					CheckEnum.TSChecked: CheckEnum.TSUnchecked);
			}
			SetTreeCheck(node.Row.Index, COL_CHECK, newState);
			return newState;
		}
		//------------------------------------------------------------------------------
		private int ParentRow(int childRow)
		{
			// Steps up to the first row with a lower level: row 9 at level 2, row 8 at level 2 and
			// row 7 at level 1 give 7. A level-0 row returns itself, and the walk stops at row 0.
			int row = childRow;
			int level = _treeProject.Rows[row].Node.Level;
			if (level > 0)
			{
				while (_treeProject.Rows[row].Node.Level >= level && row > 0)
				{
					row--;
				}
			}
			return row;
		}
		//------------------------------------------------------------------------------
		private int CountRowsToNextSection(int fromRow, int level)
		{
			// Counts the rows after fromRow up to the next row at level or the end of the grid:
			// from row 4 at level 1, with deeper rows 5 and 6 and a level-1 row 7, the result is
			// 2.
			int max = _treeProject.Rows.Count;
			int to = ++fromRow;
			while (to <max)
			{
				if (_treeProject.Rows[to].Node.Level == level)
				{
					break;
				}
				to++;
			}
			return Math.Min(max, to-fromRow);
		}
		//------------------------------------------------------------------------------
		public int CountChildNodes(int row)
		{
			// Counts direct children only, not all descendants.
			Node node = _treeProject.Rows[row].Node;
			return node.Children;
		}
		//------------------------------------------------------------------------------
		#endregion
		#region Threaded
		//------------------------------------------------------------------------------
		public void SetSelectedRow(int row)
		{
			// After termination nothing is selected; off the grid's thread Invoke blocks until the
			// selection is set.
			if (_terminated)
			{
				return;
			}
			if (_treeProject.InvokeRequired)
			{
				SetSelectedRowDelegate method = new SetSelectedRowDelegate(SetSelectedRow);
				_syncControl.Invoke(method, new object[] {row});
			}
			else
			{
				_treeProject.Row = row;
			}
		}
		//------------------------------------------------------------------------------
		public void SetTreeItem(int row, int col, object value)
		{
			// Writes the cell directly without marshalling, so it belongs on the grid's thread
			// like any Windows Forms control access.
			_treeProject[row, col] = value;
		}
		//------------------------------------------------------------------------------
		public void SetState(Content.Base content, bool visible)
		{
			// The row is looked up on the calling thread; the delegate binds to the SetState
			// overload taking a row and a flag.
			int row = RowFromContent(content);
			if (_treeProject.InvokeRequired)
			{
				SetStateDelegate method = new SetStateDelegate(SetState);
				_treeProject.Invoke(method, new object[] {row, visible});
			}
			else
			{
				SetState(row, visible);
			}
		}
		//------------------------------------------------------------------------------
		public void SetState(Section section, bool visible)
		{
			// Like the content overload, this resolves the row first and then runs SetState(int,
			// bool) on the grid's thread.
			int row = RowFromSection(section);
			if (_treeProject.InvokeRequired)
			{
				SetStateDelegate method = new SetStateDelegate(SetState);
				_treeProject.Invoke(method, new object[] {row, visible});
			}
			else
			{
				SetState(row, visible);
			}
		}
		//------------------------------------------------------------------------------
		public void UpdateTitle(Section section)
		{
			// Relabels the section's row, marks the table of contents dirty and requests new
			// renders of both the section and the index.
			int treeRow = RowFromSection(section);
			_treeProject[treeRow, 0] = section.Name;
			_project.Index.Dirty = true;
			_project.TaskManager.Render(section, false, true);
			_project.TaskManager.Render(_project.Index, false, false);
		}
		/// <summary>
		/// A renamed content changes only the table of contents, so only the index is rendered
		/// again.
		/// </summary>
		public void UpdateTitle(Content.Base content)
		{
			int treeRow = RowFromContent(content);
			_treeProject[treeRow, 0] = content.Name;
			_project.Index.Dirty = true;
			_project.TaskManager.Render(_project.Index, false, false);
		}

		//------------------------------------------------------------------------------
		public void SetTreeCheck(int row, int col, CheckEnum check)
		{
			// Sets the box directly on the grid's thread, or re-posts itself there and waits.
			if (_treeProject.InvokeRequired)
			{
				SetTreeCheckDelegate method = new SetTreeCheckDelegate(SetTreeCheck);
				_syncControl.Invoke(method, new object[] {row, col, check});
			}
			else
			{
				_treeProject.SetCellCheck(row, col, check);
			}
		}
		//------------------------------------------------------------------------------
		public void MoveTreeRange(int srcRow, int srcCount, int destRow)
		{
			// Moves srcCount consecutive rows starting at srcRow to destRow; skipped entirely
			// after termination.
			if (_terminated)
			{
				return;
			}
			if (_treeProject.InvokeRequired)
			{
				MoveTreeRangeDelegate method = new MoveTreeRangeDelegate(MoveTreeRange);
				_syncControl.Invoke(method, new object[] {srcRow, srcCount, destRow});
			}
			else
			{
				_treeProject.Rows.MoveRange(srcRow, srcCount, destRow);
			}
		}
		//------------------------------------------------------------------------------
		public void RemoveTreeRow(int row)
		{
			// Removes only this row; rows below it, including its children, stay in the grid.
			if (_terminated)
			{
				return;
			}
			if (_treeProject.InvokeRequired)
			{
				RemoveTreeRowDelegate method = new RemoveTreeRowDelegate(RemoveTreeRow);
				_syncControl.Invoke(method, new object[] {row});
			}
			else
			{
				_treeProject.Rows.Remove(row);
			}
		}
		//------------------------------------------------------------------------------
		public void RemoveTreeNode(int row)
		{
			// RemoveNode deletes the node together with its child rows, unlike RemoveTreeRow.
			if (_terminated)
			{
				return;
			}
			if (_treeProject.InvokeRequired)
			{
				RemoveTreeNodeDelegate method = new RemoveTreeNodeDelegate(RemoveTreeNode);
				_syncControl.Invoke(method, new object[] {row});
			}
			else
			{
				Node node = _treeProject.Rows[row].Node;
				node.RemoveNode();
			}
		}
		//------------------------------------------------------------------------------
		public int ActiveRow {
			// Same value as the SelectedRow getter.
			get { return _treeProject.Row; }
		}
		//------------------------------------------------------------------------------
		public Node AddTreeNode(Node node, NodeTypeEnum type, object data, object key, Image image)
		{
			// When marshalled, the node created on the grid's thread is returned through Invoke's
			// result.
			if (_treeProject.InvokeRequired)
			{
				AddTreeNodeDelegate method = new AddTreeNodeDelegate(AddTreeNode);
				Node nd = (Node)_syncControl.Invoke(method, 
					new object[] {node, type, data, key, image});
				return nd;
			}
			else
			{
				return node.AddNode(type, data, key, image);
			}
		}
		#endregion
		//------------------------------------------------------------------------------
		private int GetPage(int row)
		{
			// Turns the row's page label into a page number relative to the active section. One
			// part is the page itself; two parts with a dot are added; two parts with a dash give
			// the second part; three parts add the last two. Any other count leaves 0 before the
			// offset. Callers check the label is non-null first, and non-numeric parts make
			// int.Parse throw.
			int page = 0;
			string s = ((string)_treeProject[row, COL_SHEET]).ToString();
			string[] tn = s.Split(divider);
			int count = tn.Length;
			switch (count)
			{
				case 1:
					// normale Seite bzw kompaktgehaltene Chapter und Section
					page = int.Parse(tn[0]);
					break;
				case 2:
					if (s.IndexOf('.') > 0)
					{
						// Beispiel: „2.14“ ==> Kapitel 2 steht auf Seite 2 und die Section beginnt auf Seite 14
						page = (int.Parse(tn[0]))+(int.Parse(tn[1]));
					}
					else
					{
						// Beispiel: „7-023“ ==> Section beginnt auf Seite 23
						page = int.Parse(tn[1]);
					}
					break;
				case 3:
					// Beispiel „7-2-015“ ==> Kapitel 7, Chapter 2. Start der Section auf Seite 15 
					page = int.Parse(tn[1]) + int.Parse(tn[2]);
					break;
			}
			// Subtracting PageStart - 1 makes the section's first page 1: "7-2-015" gives 17, and
			// with PageStart 12 the result is 17 - 11 = 6.
			page -= (_project.ActiveSection.PageStart -1);
			return page;
		}

		private void _delayTimer_Elapsed(object sender, System.Timers.ElapsedEventArgs e)
		{
			// Runs on a thread-pool thread; stopping first keeps each burst of toggles to one
			// render of the last changed section.
			_delayTimer.Stop();
			if (_changedSection != null)
			{
				_project.TaskManager.Render(_changedSection, true, true);
			}
		}
	}
}
