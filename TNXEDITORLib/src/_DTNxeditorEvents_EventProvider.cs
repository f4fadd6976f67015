namespace TNXEDITORLib
{
    using System;
    using System.Runtime.InteropServices;
    using System.Runtime.InteropServices.ComTypes;
    using System.Collections;
    using System.Threading;

    /// <summary>
    /// Helper class used to provide strongly-typed events in C# for the event interface <see cref="_DTNxeditorEvents_Event"/>.
    /// </summary>
    internal sealed partial class _DTNxeditorEvents_EventProvider : _DTNxeditorEvents_Event, IDisposable
    {
        /// <summary>
        /// Set by the constructor and kept for the object's lifetime; Init asks it for the
        /// connection point each time the number of handlers rises from zero.
        /// </summary>
        private IConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// One sink helper per added handler, for all events in a single list. Each entry carries
        /// the cookie that remove passes to Unadvise. Null before the first add and again after the
        /// last remove.
        /// </summary>
        private ArrayList m_aEventSinkHelpers;

        /// <summary>
        /// Null until the first add and again after the last handler is removed. Every add tests it
        /// to decide whether Init must run.
        /// </summary>
        private IConnectionPoint m_ConnectionPoint;
        /// <summary>
        /// Runs under the caller's lock, and only while no connection point is held: on the first
        /// add, or on the first add after the last remove. It replaces the helper list with an
        /// empty one. If FindConnectionPoint throws, neither field changes, and the next add tries
        /// again.
        /// </summary>
        private void Init()
        {
            IConnectionPoint pCP = null;
            // IID of the outgoing event interface requested from the container. Advise on the
            // returned point expects sink helpers that implement this interface.
            Guid tmp_guid = new Guid(0x110CCA64, 0xDD35, 0x11D3, 0xAA, 0xFF, 0x00, 0xA0, 0x24, 0x51, 0xAB, 0x7C);

            // With the ComTypes signature, a failing result comes back as an exception from the
            // interop layer, not as a null out value.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmp_guid, out pCP);
            this.m_ConnectionPoint = pCP;
            // A fresh list per subscription cycle, so helpers from an earlier cycle never carry
            // over.
            m_aEventSinkHelpers = new ArrayList();
        }

        /// <summary>
        /// Adds one handler for CoordinateChange. Each call makes its own sink helper and its own
        /// Advise, so adding the same delegate twice registers two connections, and each needs its
        /// own remove.
        /// </summary>
        public void add_CoordinateChange(_DTNxeditorEvents_CoordinateChangeEventHandler NewDelegate)
        {
            // Locks on the provider itself. Add and remove for every event take this same lock, so
            // the shared list and connection point are changed by one caller at a time.
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                // Only a starting value for the out parameter; Advise overwrites it.
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                // If Advise throws, these steps are skipped, nothing is added to the list, and the
                // connection point found by Init stays held with an empty list. The cookie stored
                // here is the only way remove can later unadvise this helper.
                tmpSinkHelper.m_dwCookie = cookie;
                // Only this one delegate field is set; the remove methods recognise the helper by
                // which field is non-null.
                tmpSinkHelper.m_CoordinateChangeDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                // Released even when Init or Advise throws.
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one registration of the handler from CoordinateChange. Only the first matching
        /// helper is removed, so a delegate added twice needs two calls. A delegate that was never
        /// added, or a call before any add, changes nothing. RemoveAt runs before Unadvise, so if
        /// Unadvise throws, the helper is already gone from the list and the connection point is
        /// kept.
        /// </summary>
        public void remove_CoordinateChange(_DTNxeditorEvents_CoordinateChangeEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Null before the first add and after the last remove. In both cases there is
                // nothing to unadvise.
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    // Count taken before removal. Caching it is valid only because the loop breaks
                    // right after RemoveAt, so the shorter list is never indexed again. The same
                    // value drives the last-sink test below: 1 here means the list is now empty.
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        // The list holds helpers for every event of this class, so every entry is
                        // checked, not only those added for CoordinateChange.
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Helpers added for other events leave this field null, and the null test
                        // skips them. Delegate equality compares target and method, so a new
                        // delegate built from the same method and object matches the one that was
                        // added.
                        if (tmpSinkHelper.m_CoordinateChangeDelegate != null && tmpSinkHelper.m_CoordinateChangeDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Reached when the count was 1 before RemoveAt. For example, with
                                // two handlers added, the first remove leaves one helper and keeps
                                // the connection; the second sees a count of 1 and releases it.
                                // The count covers all events, so the connection stays while any
                                // event still has a handler. Only the connection point is
                                // released; the container from the constructor is kept for a later
                                // Init.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                // Null here makes the next add call Init again, which finds a new
                                // connection point and builds a new list.
                                this.m_ConnectionPoint = null;
                                // Drops the now empty list so both fields return to null together;
                                // Init creates the next one.
                                this.m_aEventSinkHelpers = null;
                            }
                            // Stops after one match; continuing would index past the shortened
                            // list with the old count.
                            break;
                        }
                        // Advanced only on a mismatch, because a match leaves the loop instead.
                        index++;
                    }
                }
            }
            finally
            {
                // Released even when Unadvise or ReleaseComObject throws.
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for MessageChange through its own sink helper and cookie; a delegate
        /// added twice is advised twice.
        /// </summary>
        public void add_MessageChange(_DTNxeditorEvents_MessageChangeEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // The only delegate field set on this helper, which is how remove_MessageChange
                // tells it apart from helpers of other events.
                tmpSinkHelper.m_MessageChangeDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first helper whose MessageChange delegate equals the argument; an unknown
        /// delegate changes nothing.
        /// </summary>
        public void remove_MessageChange(_DTNxeditorEvents_MessageChangeEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Helpers of other events have this field null and are skipped.
                        if (tmpSinkHelper.m_MessageChangeDelegate != null && tmpSinkHelper.m_MessageChangeDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // The count covers helpers of all events, so removing the last
                                // MessageChange handler keeps the connection while other events
                                // still have handlers.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for StatusBarChange; the first add after a full release goes through
        /// Init again.
        /// </summary>
        public void add_StatusBarChange(_DTNxeditorEvents_StatusBarChangeEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Marks the helper as a StatusBarChange sink for the matching in remove.
                tmpSinkHelper.m_StatusBarChangeDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one StatusBarChange registration; calling it with no handlers added does
        /// nothing.
        /// </summary>
        public void remove_StatusBarChange(_DTNxeditorEvents_StatusBarChangeEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Matches by delegate equality, so an equal but separately created
                        // delegate is removed too.
                        if (tmpSinkHelper.m_StatusBarChangeDelegate != null && tmpSinkHelper.m_StatusBarChangeDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Only when this was the last helper of any event; the next add
                                // then needs Init.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for ExtentChange with its own Advise and cookie.
        /// </summary>
        public void add_ExtentChange(_DTNxeditorEvents_ExtentChangeEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Only this field is set; the null checks in remove rely on that.
                tmpSinkHelper.m_ExtentChangeDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one ExtentChange registration; a delegate added twice stays registered once
        /// after one call.
        /// </summary>
        public void remove_ExtentChange(_DTNxeditorEvents_ExtentChangeEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // The null test skips helpers that belong to other events.
                        if (tmpSinkHelper.m_ExtentChangeDelegate != null && tmpSinkHelper.m_ExtentChangeDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Releases the connection point only after the last helper of any
                                // kind has been unadvised.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for IdentifiedPoint; it is not deduplicated against earlier adds.
        /// </summary>
        public void add_IdentifiedPoint(_DTNxeditorEvents_IdentifiedPointEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Identifies the helper as an IdentifiedPoint sink.
                tmpSinkHelper.m_IdentifiedPointDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first matching IdentifiedPoint helper and unadvises its cookie.
        /// </summary>
        public void remove_IdentifiedPoint(_DTNxeditorEvents_IdentifiedPointEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Helpers of other events leave this null and are not touched.
                        if (tmpSinkHelper.m_IdentifiedPointDelegate != null && tmpSinkHelper.m_IdentifiedPointDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Last helper overall: release the point and reset both fields so
                                // a later add starts over.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for IdentifiedRect with its own sink helper.
        /// </summary>
        public void add_IdentifiedRect(_DTNxeditorEvents_IdentifiedRectEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Only field set on this helper; remove matches on it.
                tmpSinkHelper.m_IdentifiedRectDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one IdentifiedRect registration; no effect when none matches.
        /// </summary>
        public void remove_IdentifiedRect(_DTNxeditorEvents_IdentifiedRectEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Delegate equality compares target and method, not instance identity.
                        if (tmpSinkHelper.m_IdentifiedRectDelegate != null && tmpSinkHelper.m_IdentifiedRectDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Reached only when no helpers of any event remain.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for DrawingFinished; each call is a separate connection.
        /// </summary>
        public void add_DrawingFinished(_DTNxeditorEvents_DrawingFinishedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Marks the helper as a DrawingFinished sink.
                tmpSinkHelper.m_DrawingFinishedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one DrawingFinished registration; handlers of other events keep the connection
        /// alive.
        /// </summary>
        public void remove_DrawingFinished(_DTNxeditorEvents_DrawingFinishedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Non-null only on helpers added through add_DrawingFinished.
                        if (tmpSinkHelper.m_DrawingFinishedDelegate != null && tmpSinkHelper.m_DrawingFinishedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // The count covers all events, so other handlers keep the
                                // connection open.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for DrawingStarted with its own cookie.
        /// </summary>
        public void add_DrawingStarted(_DTNxeditorEvents_DrawingStartedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Only this field is set, so remove_DrawingStarted recognises the helper.
                tmpSinkHelper.m_DrawingStartedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first DrawingStarted helper equal to the argument.
        /// </summary>
        public void remove_DrawingStarted(_DTNxeditorEvents_DrawingStartedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Skips helpers whose DrawingStarted field is null, which is all helpers
                        // of other events.
                        if (tmpSinkHelper.m_DrawingStartedDelegate != null && tmpSinkHelper.m_DrawingStartedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Runs only when this removal emptied the whole list.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for CoordinateAdding; duplicates are advised separately.
        /// </summary>
        public void add_CoordinateAdding(_DTNxeditorEvents_CoordinateAddingEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Marks the helper as a CoordinateAdding sink.
                tmpSinkHelper.m_CoordinateAddingDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one CoordinateAdding registration; nothing happens if none matches.
        /// </summary>
        public void remove_CoordinateAdding(_DTNxeditorEvents_CoordinateAddingEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // An equal delegate created separately from the added one still matches.
                        if (tmpSinkHelper.m_CoordinateAddingDelegate != null && tmpSinkHelper.m_CoordinateAddingDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Last helper of any event: release the point; the next add runs
                                // Init.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for ArcAdded with its own sink helper and cookie.
        /// </summary>
        public void add_ArcAdded(_DTNxeditorEvents_ArcAddedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Only field set; used by remove_ArcAdded to find the helper.
                tmpSinkHelper.m_ArcAddedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one ArcAdded registration, first match only.
        /// </summary>
        public void remove_ArcAdded(_DTNxeditorEvents_ArcAddedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Helpers of other events have this null and are skipped.
                        if (tmpSinkHelper.m_ArcAddedDelegate != null && tmpSinkHelper.m_ArcAddedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Releases only when no helpers remain for any event.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for PointAdded; each call advises a new helper.
        /// </summary>
        public void add_PointAdded(_DTNxeditorEvents_PointAddedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Marks the helper as a PointAdded sink.
                tmpSinkHelper.m_PointAddedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one PointAdded registration; no effect before any add.
        /// </summary>
        public void remove_PointAdded(_DTNxeditorEvents_PointAddedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Matched by delegate equality, not by reference.
                        if (tmpSinkHelper.m_PointAddedDelegate != null && tmpSinkHelper.m_PointAddedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Count covers all events; other handlers keep the connection.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for PolygonAdded with its own Advise.
        /// </summary>
        public void add_PolygonAdded(_DTNxeditorEvents_PolygonAddedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Only this field is set on the helper.
                tmpSinkHelper.m_PolygonAddedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first PolygonAdded helper that matches.
        /// </summary>
        public void remove_PolygonAdded(_DTNxeditorEvents_PolygonAddedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Null on helpers of other events, which are skipped.
                        if (tmpSinkHelper.m_PolygonAddedDelegate != null && tmpSinkHelper.m_PolygonAddedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Last helper overall: release and reset both fields.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for InteractStateChanged; duplicates are not merged.
        /// </summary>
        public void add_InteractStateChanged(_DTNxeditorEvents_InteractStateChangedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Marks the helper as an InteractStateChanged sink.
                tmpSinkHelper.m_InteractStateChangedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one InteractStateChanged registration; unknown delegates are ignored.
        /// </summary>
        public void remove_InteractStateChanged(_DTNxeditorEvents_InteractStateChangedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // An equal delegate matches even if it is a different instance.
                        if (tmpSinkHelper.m_InteractStateChangedDelegate != null && tmpSinkHelper.m_InteractStateChangedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Reached only when this removal left no helpers of any event.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for MeasuredLine with its own cookie.
        /// </summary>
        public void add_MeasuredLine(_DTNxeditorEvents_MeasuredLineEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Only field set; remove_MeasuredLine matches on it.
                tmpSinkHelper.m_MeasuredLineDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one MeasuredLine registration, first match only.
        /// </summary>
        public void remove_MeasuredLine(_DTNxeditorEvents_MeasuredLineEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Helpers of other events leave this null.
                        if (tmpSinkHelper.m_MeasuredLineDelegate != null && tmpSinkHelper.m_MeasuredLineDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // The connection point is released only after the last helper of
                                // any kind.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for MeasuredRect; each add is a separate connection.
        /// </summary>
        public void add_MeasuredRect(_DTNxeditorEvents_MeasuredRectEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Marks the helper as a MeasuredRect sink.
                tmpSinkHelper.m_MeasuredRectDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one MeasuredRect registration; nothing happens when none matches.
        /// </summary>
        public void remove_MeasuredRect(_DTNxeditorEvents_MeasuredRectEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Compared by delegate equality.
                        if (tmpSinkHelper.m_MeasuredRectDelegate != null && tmpSinkHelper.m_MeasuredRectDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Count covers all events; other handlers keep the point.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for Paint with its own sink helper.
        /// </summary>
        public void add_Paint(_DTNxeditorEvents_PaintEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Only this field is set on the helper.
                tmpSinkHelper.m_PaintDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first Paint helper equal to the argument.
        /// </summary>
        public void remove_Paint(_DTNxeditorEvents_PaintEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Skips helpers of other events, whose Paint field is null.
                        if (tmpSinkHelper.m_PaintDelegate != null && tmpSinkHelper.m_PaintDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Last helper overall: release; the next add calls Init.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for ZoomRectStarted; duplicates are advised twice.
        /// </summary>
        public void add_ZoomRectStarted(_DTNxeditorEvents_ZoomRectStartedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Marks the helper as a ZoomRectStarted sink.
                tmpSinkHelper.m_ZoomRectStartedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one ZoomRectStarted registration; no effect before any add.
        /// </summary>
        public void remove_ZoomRectStarted(_DTNxeditorEvents_ZoomRectStartedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Matches an equal delegate, not only the same instance.
                        if (tmpSinkHelper.m_ZoomRectStartedDelegate != null && tmpSinkHelper.m_ZoomRectStartedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Reached only when the list is now empty for every event.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for ThemeWindowOpened with its own cookie.
        /// </summary>
        public void add_ThemeWindowOpened(_DTNxeditorEvents_ThemeWindowOpenedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Only field set; remove matches on it.
                tmpSinkHelper.m_ThemeWindowOpenedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one ThemeWindowOpened registration, first match only.
        /// </summary>
        public void remove_ThemeWindowOpened(_DTNxeditorEvents_ThemeWindowOpenedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Null on helpers of other events.
                        if (tmpSinkHelper.m_ThemeWindowOpenedDelegate != null && tmpSinkHelper.m_ThemeWindowOpenedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Releases only when no helpers remain at all.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for ThemeWindowClosed; each call advises a new helper.
        /// </summary>
        public void add_ThemeWindowClosed(_DTNxeditorEvents_ThemeWindowClosedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Marks the helper as a ThemeWindowClosed sink.
                tmpSinkHelper.m_ThemeWindowClosedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one ThemeWindowClosed registration; unknown delegates are ignored.
        /// </summary>
        public void remove_ThemeWindowClosed(_DTNxeditorEvents_ThemeWindowClosedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Compared by delegate equality.
                        if (tmpSinkHelper.m_ThemeWindowClosedDelegate != null && tmpSinkHelper.m_ThemeWindowClosedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Count covers all events; other handlers keep the connection
                                // open.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for SelectWindowOpened with its own Advise.
        /// </summary>
        public void add_SelectWindowOpened(_DTNxeditorEvents_SelectWindowOpenedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Only this field is set on the helper.
                tmpSinkHelper.m_SelectWindowOpenedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first SelectWindowOpened helper that matches.
        /// </summary>
        public void remove_SelectWindowOpened(_DTNxeditorEvents_SelectWindowOpenedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Helpers of other events have this null.
                        if (tmpSinkHelper.m_SelectWindowOpenedDelegate != null && tmpSinkHelper.m_SelectWindowOpenedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Last helper overall: release the point and reset both fields.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for SelectWindowClosed; duplicates are not merged.
        /// </summary>
        public void add_SelectWindowClosed(_DTNxeditorEvents_SelectWindowClosedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Marks the helper as a SelectWindowClosed sink.
                tmpSinkHelper.m_SelectWindowClosedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one SelectWindowClosed registration; nothing happens if none matches.
        /// </summary>
        public void remove_SelectWindowClosed(_DTNxeditorEvents_SelectWindowClosedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // An equal delegate created separately still matches.
                        if (tmpSinkHelper.m_SelectWindowClosedDelegate != null && tmpSinkHelper.m_SelectWindowClosedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Reached only when this removal emptied the list.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for GraphWindowOpened with its own cookie.
        /// </summary>
        public void add_GraphWindowOpened(_DTNxeditorEvents_GraphWindowOpenedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Only field set; used to find the helper on removal.
                tmpSinkHelper.m_GraphWindowOpenedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one GraphWindowOpened registration, first match only.
        /// </summary>
        public void remove_GraphWindowOpened(_DTNxeditorEvents_GraphWindowOpenedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Skips helpers of other events.
                        if (tmpSinkHelper.m_GraphWindowOpenedDelegate != null && tmpSinkHelper.m_GraphWindowOpenedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Releases only after the last helper of any event.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for GraphWindowClosed; each add is a separate connection.
        /// </summary>
        public void add_GraphWindowClosed(_DTNxeditorEvents_GraphWindowClosedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Marks the helper as a GraphWindowClosed sink.
                tmpSinkHelper.m_GraphWindowClosedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one GraphWindowClosed registration; no effect before any add.
        /// </summary>
        public void remove_GraphWindowClosed(_DTNxeditorEvents_GraphWindowClosedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Matched by delegate equality.
                        if (tmpSinkHelper.m_GraphWindowClosedDelegate != null && tmpSinkHelper.m_GraphWindowClosedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Count covers all events; other handlers keep the point.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for ActiveThemeChanged with its own sink helper.
        /// </summary>
        public void add_ActiveThemeChanged(_DTNxeditorEvents_ActiveThemeChangedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Only this field is set on the helper.
                tmpSinkHelper.m_ActiveThemeChangedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first ActiveThemeChanged helper equal to the argument.
        /// </summary>
        public void remove_ActiveThemeChanged(_DTNxeditorEvents_ActiveThemeChangedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Null on helpers of other events, which are skipped.
                        if (tmpSinkHelper.m_ActiveThemeChangedDelegate != null && tmpSinkHelper.m_ActiveThemeChangedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Last helper overall: release; the next add runs Init.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for PolygonSplitting; duplicates are advised separately.
        /// </summary>
        public void add_PolygonSplitting(_DTNxeditorEvents_PolygonSplittingEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Marks the helper as a PolygonSplitting sink.
                tmpSinkHelper.m_PolygonSplittingDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one PolygonSplitting registration; unknown delegates are ignored.
        /// </summary>
        public void remove_PolygonSplitting(_DTNxeditorEvents_PolygonSplittingEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // An equal delegate matches even as a different instance.
                        if (tmpSinkHelper.m_PolygonSplittingDelegate != null && tmpSinkHelper.m_PolygonSplittingDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Reached only when no helpers remain for any event.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for PolygonSplitted with its own cookie.
        /// </summary>
        public void add_PolygonSplitted(_DTNxeditorEvents_PolygonSplittedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Only field set; remove_PolygonSplitted matches on it.
                tmpSinkHelper.m_PolygonSplittedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one PolygonSplitted registration, first match only.
        /// </summary>
        public void remove_PolygonSplitted(_DTNxeditorEvents_PolygonSplittedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Helpers of other events leave this null.
                        if (tmpSinkHelper.m_PolygonSplittedDelegate != null && tmpSinkHelper.m_PolygonSplittedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Releases only after the last helper of any kind.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for PolygonsMerging; each call advises a new helper.
        /// </summary>
        public void add_PolygonsMerging(_DTNxeditorEvents_PolygonsMergingEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Marks the helper as a PolygonsMerging sink.
                tmpSinkHelper.m_PolygonsMergingDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one PolygonsMerging registration; nothing happens when none matches.
        /// </summary>
        public void remove_PolygonsMerging(_DTNxeditorEvents_PolygonsMergingEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Compared by delegate equality.
                        if (tmpSinkHelper.m_PolygonsMergingDelegate != null && tmpSinkHelper.m_PolygonsMergingDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Count covers all events; other handlers keep the connection
                                // open.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for PolygonsMerged with its own Advise.
        /// </summary>
        public void add_PolygonsMerged(_DTNxeditorEvents_PolygonsMergedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Only this field is set on the helper.
                tmpSinkHelper.m_PolygonsMergedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes the first PolygonsMerged helper that matches.
        /// </summary>
        public void remove_PolygonsMerged(_DTNxeditorEvents_PolygonsMergedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Skips helpers whose PolygonsMerged field is null.
                        if (tmpSinkHelper.m_PolygonsMergedDelegate != null && tmpSinkHelper.m_PolygonsMergedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Last helper overall: release the point and reset both fields.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for FeatureAttributeEditing; duplicates are not merged.
        /// </summary>
        public void add_FeatureAttributeEditing(_DTNxeditorEvents_FeatureAttributeEditingEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Marks the helper as a FeatureAttributeEditing sink.
                tmpSinkHelper.m_FeatureAttributeEditingDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one FeatureAttributeEditing registration; no effect before any add.
        /// </summary>
        public void remove_FeatureAttributeEditing(_DTNxeditorEvents_FeatureAttributeEditingEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // An equal delegate created separately still matches.
                        if (tmpSinkHelper.m_FeatureAttributeEditingDelegate != null && tmpSinkHelper.m_FeatureAttributeEditingDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Reached only when this removal emptied the list for every event.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for GpsFix with its own sink helper and cookie.
        /// </summary>
        public void add_GpsFix(_DTNxeditorEvents_GpsFixEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Only field set; remove_GpsFix matches on it.
                tmpSinkHelper.m_GpsFixDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one GpsFix registration, first match only.
        /// </summary>
        public void remove_GpsFix(_DTNxeditorEvents_GpsFixEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Null on helpers of other events.
                        if (tmpSinkHelper.m_GpsFixDelegate != null && tmpSinkHelper.m_GpsFixDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Releases only when no helpers remain at all.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }
        /// <summary>
        /// Adds one handler for GpsPointCaptured; each add is a separate connection.
        /// </summary>
        public void add_GpsPointCaptured(_DTNxeditorEvents_GpsPointCapturedEventHandler NewDelegate)
        {
            Monitor.Enter(this);
            try
            {
                // Initialize if needed.
                if (this.m_ConnectionPoint == null) { Init(); }

                // Create a new sink helper and stuff the info
                _DTNxeditorEvents_SinkHelper tmpSinkHelper = new _DTNxeditorEvents_SinkHelper();
                int cookie = 0;

                // Advise the connection point
                this.m_ConnectionPoint.Advise(tmpSinkHelper, out cookie);
                tmpSinkHelper.m_dwCookie = cookie;
                // Marks the helper as a GpsPointCaptured sink.
                tmpSinkHelper.m_GpsPointCapturedDelegate = NewDelegate;

                // Hold on to the sink helpers to keep them alive. THIS IS A MUST.
                m_aEventSinkHelpers.Add(tmpSinkHelper);
            }
            finally
            {
                Monitor.Exit(this);
            }
        }

        /// <summary>
        /// Removes one GpsPointCaptured registration; unknown delegates are ignored.
        /// </summary>
        public void remove_GpsPointCaptured(_DTNxeditorEvents_GpsPointCapturedEventHandler OldDelegate)
        {
            Monitor.Enter(this);
            try
            {
                if (m_aEventSinkHelpers != null)
                {
                    _DTNxeditorEvents_SinkHelper tmpSinkHelper = null;
                    int numEventSinkHelpers = m_aEventSinkHelpers.Count;
                    int index = 0;
                    while (index < numEventSinkHelpers)
                    {
                        tmpSinkHelper = (_DTNxeditorEvents_SinkHelper)m_aEventSinkHelpers[index];
                        // Matched by delegate equality, not by reference.
                        if (tmpSinkHelper.m_GpsPointCapturedDelegate != null && tmpSinkHelper.m_GpsPointCapturedDelegate.Equals(OldDelegate))
                        {
                            // Remove the sink helper from the map
                            m_aEventSinkHelpers.RemoveAt(index);

                            // Unadvise the connection point
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // If this is the last sink...do the cleanup.
                            if (numEventSinkHelpers == 1)
                            {
                                // Count covers all events; the connection is released only when
                                // this was the last helper of any kind.
                                Marshal.ReleaseComObject(this.m_ConnectionPoint);
                                this.m_ConnectionPoint = null;
                                this.m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                        index++;
                    }
                }
            }
            finally
            {
                Monitor.Exit(this);
            }
        }


        /// <summary>
        /// Only stores the container; no connection point is requested until the first add. The
        /// cast throws InvalidCastException when the object does not provide
        /// IConnectionPointContainer.
        /// </summary>
        public _DTNxeditorEvents_EventProvider(object ContainerObject)
        {
            this.m_ConnectionPointContainer = (IConnectionPointContainer)ContainerObject;
        }

        /// <summary>
        /// Releases the connections now, then GC.SuppressFinalize, so the runtime does not run the
        /// finalizer for this object again later.
        /// </summary>
        public void Dispose()
        {
            this.ReleaseConnections();
            GC.SuppressFinalize(this);
        }
    }
}
