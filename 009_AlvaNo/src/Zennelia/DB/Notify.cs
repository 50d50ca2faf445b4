/*
 * Static hub that turns project and position changes into two application-wide events,
 * OnPositionEvent and OnProjectEvent. PositionChanged and ProjectChanged take an action code, an
 * external flag and the affected items. They apply any in-memory change to the project model and
 * then raise the matching event through EventPosition or EventProject. Those two methods marshal
 * onto the thread of SyncControl when one is set, so subscribers run there and not on the calling
 * thread. Because everything is static, every subscriber in the process shares the same events and
 * the same SyncControl.
 */
using System;
using System.Collections.Generic;

namespace Zennelia.DB
{
    public class Notify
    {
        public static event PositionEvent OnPositionEvent;
        public delegate void PositionEvent (object sender, EventArgs e);

        public static event ProjectEvent OnProjectEvent;
        public delegate void ProjectEvent (object sender, EventArgs e);

        /// <summary>
        /// When set, events are raised on this control's thread. When null, they are raised on
        /// whatever thread calls EventPosition or EventProject.
        /// </summary>
        public static System.Windows.Forms.Control SyncControl = null;


        //#############################################################################################################
        #region "Event"

        public static void PositionChanged (bool external,
                                            Action action,
                                            Position dbPositionFrom,
                                            Project dbProjectTo,
                                            ushort positionTo)
        {
            // Holds the target position for the new, copy and move cases.
            Position dbPositionTo = null;

            // With no source position nothing happens. This covers every action, including those
            // that only raise an event.
            if (dbPositionFrom == null) return;

            // The target position is looked up and created with the source's program key, so
            // copies and moves keep the same program.
            ushort prgKey = (ushort)dbPositionFrom.PrgKey;

            switch (action)
            {
                case Action.PositionDelete:
                    // Locally caused deletes are ignored here. Only external ones remove the
                    // position from its project's list and raise a change event for that project.
                    if (external)
                    {
                        dbPositionFrom.Project.Remove(dbPositionFrom);
                        Notify.EventProject(dbPositionFrom.Project, Action.ProjectChanged);
                    }
                    break;
                case Action.PositionNew:
                    if (external)
                    {
                        // Reuses a target position with the same number and key if one exists, and
                        // otherwise creates it. The project event is raised in both cases.
                        dbPositionTo = dbProjectTo.Position(positionTo, prgKey);
                        if (dbPositionTo == null)
                        {
                            dbPositionTo = dbProjectTo.AddPosition(positionTo, prgKey);
                        }
                        Notify.EventProject(dbProjectTo, Action.ProjectChanged);
                    }
                    break;
                case Action.PositionCopy:
                    // Copies are handled whether or not the change is external. They happen only
                    // when the target slot is empty, so an existing position is never overwritten.
                    if (dbProjectTo == null) break;
                    dbPositionTo = dbProjectTo.Position(positionTo, prgKey);
                    if (dbPositionTo == null)
                    {
                        dbPositionTo = dbProjectTo.AddPosition(positionTo, prgKey);
                        dbPositionFrom.CopyFiles(dbPositionTo);
                        Notify.EventProject(dbProjectTo, Action.ProjectChanged);
                    }
                    break;
                case Action.PositionRename:
                    if (external)
                    {
                        dbPositionFrom.Update();
                        Notify.EventPosition(dbPositionFrom, Action.PositionRename);
                    }
                    break;
                // A move happens only for an external change with a target project and a free
                // target slot. Files are copied before the source is removed, then a delete event
                // is raised for the source and a new event for the target.
                case Action.PositionMove:
                    if (!external) break;
                    if (dbProjectTo == null) break;
                    dbPositionTo = dbProjectTo.Position(positionTo, prgKey);
                    if (dbPositionTo == null)
                    {
                        dbPositionTo = dbProjectTo.AddPosition(positionTo, prgKey);
                        dbPositionFrom.CopyFiles(dbPositionTo);
                        dbPositionFrom.Project.Remove(dbPositionFrom);
                        Notify.EventPosition(dbPositionFrom, Action.PositionDelete);
                        Notify.EventPosition(dbPositionTo, Action.PositionNew);
                    }
                    break;
                case Action.PositionSave:
                    if (external)
                    {
                        Notify.EventPosition(dbPositionFrom, Action.PositionSave);
                    }
                    break;
                case Action.PositionWriteXML:
                    Notify.EventPosition(dbPositionFrom, Action.PositionWriteXML);
                    break;
                // Archive, lock and visibility changes reload the position with Update before the
                // event, whatever the external flag is, so subscribers see the new state.
                case Action.PositionArchiv:
                    dbPositionFrom.Update();
                    Notify.EventPosition (dbPositionFrom, Action.PositionArchiv);
                    break;
                case Action.PositionLock:
                    dbPositionFrom.Update();
                    Notify.EventPosition (dbPositionFrom, Action.PositionLock);
                    break;
                case Action.PositionVisible:
                    dbPositionFrom.Update();
                    Notify.EventPosition (dbPositionFrom, Action.PositionVisible);
                    break;
            }
        }

        public static void ProjectChanged (   bool external,
                                              Action action,
                                              Project projectFrom,
                                              Project projectTo)
        {
            // Action codes not listed here are ignored. Copy and move report the target project,
            // and the others report the source project.
            switch (action)
            {
                case Action.ProjectCopy:
                case Action.ProjectMove:
                    if (projectTo != null)
                    {
                        Notify.EventProject(projectTo, action);
                    }
                    break;
                case Action.ProjectRename:
                    if (projectFrom != null)
                    {
                        Notify.EventProject(projectFrom, Action.ProjectRename);
                    }
                    break;
                case Action.ProjectNew:
                    if (projectFrom != null)
                    {
                        Notify.EventProject(projectFrom, Action.ProjectNew);
                    }
                    break;
                case Action.ProjectChanged:
                    // A plain change is forwarded only when it came from outside.
                    if ((projectFrom != null) && (external))
                    {
                        Notify.EventProject(projectFrom, Action.ProjectChanged);
                    }
                    break;
                case Action.ProjectDelete:
                case Action.ProjectRemove:
                    if (projectFrom != null)
                    {
                        Notify.EventProject(projectFrom, action);
                    }
                    break;
            }
        }

        /// <summary>
        /// Sends an event invoke from thread to main
        /// </summary>
        public static void EventPosition (Position position, Action action)
        {
            if (OnPositionEvent != null)
            {
                if (SyncControl != null)
                {
                    // On a worker thread this calls itself again on the control's thread with the
                    // same arguments. That second call sees InvokeRequired false and raises the
                    // event. Invoke blocks until the handlers have finished.
                    if (SyncControl.InvokeRequired)
                    {
                        SyncControl.Invoke(new EventPositionDelegate(Notify.EventPosition), new object[] { position, action });
                        return;
                    }
                }
                // The position is passed both as the sender and inside the event arguments,
                // together with the action.
                OnPositionEvent(position, new EventArgs(action, position));
            }
        }

        /// <summary>
        /// Sends an project invoke from thread to main
        /// </summary>
        public static void EventProject (Project project, Action action)
        {
            if (OnProjectEvent != null)
            {
                if (SyncControl != null)
                {
                    if (SyncControl.InvokeRequired)
                    {
                        // Same marshalling as EventPosition, applied to project events.
                        SyncControl.Invoke(new EventProjectDelegate(Notify.EventProject), new object[] { project, action });
                        return;
                    }
                }
                // A null project is allowed here. ProjectList.Refresh raises Action.ProjectList
                // this way for the whole list.
                OnProjectEvent(project, new EventArgs(action, project));
            }
        }

        /// <summary> Delegate definition  </summary>
        public delegate void EventPositionDelegate(Position position, Action action);

        /// <summary> Delegate definition  </summary>
        public delegate void EventProjectDelegate(Project project, Action action);

        #endregion

        public static int ErrorCode = 0;
    }
}
