/*
 * Connects managed handlers to the connection-point events of a COM object. The constructor keeps
 * the object as a connection-point container, and the first add_ call runs Init, which looks up
 * one connection point by a fixed interface ID and starts an empty list of sink helpers. Each add_
 * call creates its own sink helper, advises it on that connection point, and records the returned
 * cookie and the one handler it carries. Each remove_ call finds the first helper holding an equal
 * handler, unadvises its cookie and drops it. When the last helper goes, the connection point is
 * released and both fields return to null, so a later add_ starts over through Init.
 */
namespace IMActX8
{
    
    
    internal sealed partial class _IImageControlEvents_EventProvider : _IImageControlEvents_Event, System.IDisposable
    {
        
        /// <summary>
        /// Set only by the constructor and never replaced. Init queries it again each time the
        /// connection point has been released and a new subscription arrives.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPointContainer m_ConnectionPointContainer;
        
        /// <summary>
        /// Holds one sink helper per live subscription across every event kind, in the order they
        /// were added. It is null before the first add_ and again after the last helper is removed,
        /// in step with m_ConnectionPoint.
        /// </summary>
        private System.Collections.ArrayList m_aEventSinkHelpers;
        
        /// <summary>
        /// Init assigns it together with the helper list, and the last removal clears it together
        /// with the list. The add_ methods test this field, not the list, to decide whether Init
        /// must run.
        /// </summary>
        private System.Runtime.InteropServices.ComTypes.IConnectionPoint m_ConnectionPoint;

        /// <summary>
        /// Called only from add_ methods, inside their lock, after they found no connection point.
        /// It always replaces the helper list with a new empty one. Nothing is lost because that
        /// state arises only before the first subscription or after the last helper was removed.
        /// </summary>
        private void Init()
        {
            System.Runtime.InteropServices.ComTypes.IConnectionPoint pCP = null;
            // The sixteen bytes form the interface ID passed to FindConnectionPoint, which takes
            // it by reference.
            System.Guid g = new System.Guid(new byte[] { 39, 100, 139, 235, 230, 5, 237, 65, 164, 128, 116, 68, 90, 212, 136, 6 });
            // If the container has no connection point for this ID, the COM error surfaces here as
            // an exception before either field is assigned. The provider then stays in its
            // unsubscribed state and the add_ call fails.
            m_ConnectionPointContainer.FindConnectionPoint(ref g, out pCP);
            m_ConnectionPoint = ((System.Runtime.InteropServices.ComTypes.IConnectionPoint)(pCP));
            m_aEventSinkHelpers = new System.Collections.ArrayList();
        }
        
        /// <summary>
        /// Adds one subscription. Every call gets its own sink helper and its own Advise cookie,
        /// even when the same handler was already added, so a handler added twice is advised twice
        /// and needs two remove_Status calls.
        /// </summary>
        public void add_Status(_IImageControlEvents_StatusEventHandler h)
        {
            lock (this)
            {
                // A null connection point means either that nothing was subscribed yet or that the
                // last subscription was removed and released. In both cases Init rebuilds both
                // fields from the container.
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                _IImageControlEvents_SinkHelper helper = new _IImageControlEvents_SinkHelper();
                int cookie = 0;
                // Advise hands the helper to the COM object as its event sink and returns the
                // cookie that Unadvise needs later. If it throws, the helper is neither given a
                // handler nor listed, so nothing is left to remove.
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                // Only the Status field of this helper is assigned here. The remove_ methods rely
                // on that, matching a helper by the single field belonging to their own event.
                helper.m_StatusDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removes at most one subscription: the first helper, in add order, whose Status handler
        /// equals h. If nothing matches, or no subscription exists, the call changes nothing.
        /// </summary>
        public void remove_Status(_IImageControlEvents_StatusEventHandler h)
        {
            lock (this)
            {
                // The list is null before the first add_ and after the last removal, and in both
                // cases there is nothing to unadvise.
                if ((m_aEventSinkHelpers != null))
                {
                    // The count is read once before the loop. That is enough because the loop
                    // leaves with break right after its only RemoveAt, so it never indexes the
                    // shortened list.
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int helperIdx = 0; (helperIdx < helperCount); helperIdx = (helperIdx + 1))
                    {
                        _IImageControlEvents_SinkHelper helper = ((_IImageControlEvents_SinkHelper)(m_aEventSinkHelpers[helperIdx]));
                        // The null test passes over helpers created by other add_ methods, which
                        // never assign the Status field. Delegate equality compares target and
                        // method, so a new delegate built from the same method and object matches
                        // the one that was added.
                        if (((helper.m_StatusDelegate != null) 
                                    && ((h.Equals(helper.m_StatusDelegate) == true) && (helperIdx < helperCount))))
                        {
                            m_aEventSinkHelpers.RemoveAt(helperIdx);
                            // The cookie stored by add_Status identifies this helper's connection.
                            // Unadvise therefore detaches exactly this sink and leaves other
                            // subscriptions on the same connection point advised.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            // helperCount is the size before RemoveAt, so a value of 1 means the
                            // list is now empty. Example: one Status and one Click subscription
                            // give a count of 2, so removing Status keeps the connection point;
                            // removing Click afterwards sees a count of 1 and releases it.
                            if ((helperCount == 1))
                            {
                                // Releasing the runtime wrapper and nulling both fields returns
                                // the provider to its starting state. The next add_ of any event
                                // then calls Init and asks the container for a fresh connection
                                // point.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Uses the same sequence as add_Status, but the helper carries the handler in its Click
        /// field. Click subscriptions share the connection point and the helper list with every
        /// other event.
        /// </summary>
        public void add_Click(_IImageControlEvents_ClickEventHandler h)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                // A fresh helper per call keeps each cookie tied to one handler, so removing one
                // Click handler cannot detach another.
                _IImageControlEvents_SinkHelper helper = new _IImageControlEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ClickDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Searches all helpers, not only Click ones, because every event kind shares one list. For
        /// example, a Status helper at index 0 is passed over by the null test of its Click field.
        /// </summary>
        public void remove_Click(_IImageControlEvents_ClickEventHandler h)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int helperIdx = 0; (helperIdx < helperCount); helperIdx = (helperIdx + 1))
                    {
                        _IImageControlEvents_SinkHelper helper = ((_IImageControlEvents_SinkHelper)(m_aEventSinkHelpers[helperIdx]));
                        // Example: Click handlers A, A and B, added in that order, sit at indexes
                        // 0, 1 and 2. remove_Click(A) removes index 0 only, so A stays subscribed
                        // once, through the helper that is now at index 0.
                        if (((helper.m_ClickDelegate != null) 
                                    && ((h.Equals(helper.m_ClickDelegate) == true) && (helperIdx < helperCount))))
                        {
                            m_aEventSinkHelpers.RemoveAt(helperIdx);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((helperCount == 1))
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// The lock on the instance makes the null test, Init and the list update one step. Two
        /// threads subscribing at once therefore cannot both run Init, with the second replacing
        /// the list the first had just added to.
        /// </summary>
        public void add_DblClick(_IImageControlEvents_DblClickEventHandler h)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                _IImageControlEvents_SinkHelper helper = new _IImageControlEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_DblClickDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Runs under the same instance lock as every add_ method, so a removal cannot interleave
        /// with an add_ that is running Init or appending to the list.
        /// </summary>
        public void remove_DblClick(_IImageControlEvents_DblClickEventHandler h)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int helperIdx = 0; (helperIdx < helperCount); helperIdx = (helperIdx + 1))
                    {
                        _IImageControlEvents_SinkHelper helper = ((_IImageControlEvents_SinkHelper)(m_aEventSinkHelpers[helperIdx]));
                        // Only the DblClick field is compared, so helpers holding handlers for any
                        // other event never match here.
                        if (((helper.m_DblClickDelegate != null) 
                                    && ((h.Equals(helper.m_DblClickDelegate) == true) && (helperIdx < helperCount))))
                        {
                            m_aEventSinkHelpers.RemoveAt(helperIdx);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((helperCount == 1))
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Each subscription costs one Advise call on the COM object, because add_ never reuses an
        /// existing helper for a second handler.
        /// </summary>
        public void add_MouseMove(_IImageControlEvents_MouseMoveEventHandler h)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                _IImageControlEvents_SinkHelper helper = new _IImageControlEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_MouseMoveDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// A handler that was never added, or was already removed, leaves both the list and the
        /// connection point unchanged.
        /// </summary>
        public void remove_MouseMove(_IImageControlEvents_MouseMoveEventHandler h)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int helperIdx = 0; (helperIdx < helperCount); helperIdx = (helperIdx + 1))
                    {
                        _IImageControlEvents_SinkHelper helper = ((_IImageControlEvents_SinkHelper)(m_aEventSinkHelpers[helperIdx]));
                        // If h is null and some helper has a MouseMove handler, h.Equals throws a
                        // NullReferenceException. If no such helper exists, the loop ends without
                        // a match.
                        if (((helper.m_MouseMoveDelegate != null) 
                                    && ((h.Equals(helper.m_MouseMoveDelegate) == true) && (helperIdx < helperCount))))
                        {
                            m_aEventSinkHelpers.RemoveAt(helperIdx);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((helperCount == 1))
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// The new helper is appended at the end of the list. remove_ scans from the start, so
        /// among equal subscriptions the oldest is removed first.
        /// </summary>
        public void add_MouseDown(_IImageControlEvents_MouseDownEventHandler h)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                _IImageControlEvents_SinkHelper helper = new _IImageControlEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_MouseDownDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removing the last MouseDown subscription does not release the connection point while
        /// helpers for other events remain, because only the overall count is checked.
        /// </summary>
        public void remove_MouseDown(_IImageControlEvents_MouseDownEventHandler h)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int helperIdx = 0; (helperIdx < helperCount); helperIdx = (helperIdx + 1))
                    {
                        _IImageControlEvents_SinkHelper helper = ((_IImageControlEvents_SinkHelper)(m_aEventSinkHelpers[helperIdx]));
                        if (((helper.m_MouseDownDelegate != null) 
                                    && ((h.Equals(helper.m_MouseDownDelegate) == true) && (helperIdx < helperCount))))
                        {
                            m_aEventSinkHelpers.RemoveAt(helperIdx);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((helperCount == 1))
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Init runs here only if no subscription of any event kind is live. Otherwise the
        /// connection point obtained for an earlier event is reused.
        /// </summary>
        public void add_MouseUp(_IImageControlEvents_MouseUpEventHandler h)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                _IImageControlEvents_SinkHelper helper = new _IImageControlEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_MouseUpDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        public void remove_MouseUp(_IImageControlEvents_MouseUpEventHandler h)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int helperIdx = 0; (helperIdx < helperCount); helperIdx = (helperIdx + 1))
                    {
                        _IImageControlEvents_SinkHelper helper = ((_IImageControlEvents_SinkHelper)(m_aEventSinkHelpers[helperIdx]));
                        if (((helper.m_MouseUpDelegate != null) 
                                    && ((h.Equals(helper.m_MouseUpDelegate) == true) && (helperIdx < helperCount))))
                        {
                            m_aEventSinkHelpers.RemoveAt(helperIdx);
                            // The connection point held now is the one this cookie came from,
                            // because the field is replaced only after the list has emptied and
                            // been set to null.
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((helperCount == 1))
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// If Advise fails right after Init ran, the connection point stays set with an empty list.
        /// The next add_ then skips Init and reuses that connection point.
        /// </summary>
        public void add_Paint(_IImageControlEvents_PaintEventHandler h)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                _IImageControlEvents_SinkHelper helper = new _IImageControlEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_PaintDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Follows the same steps as remove_Status, applied to the Paint field of each helper.
        /// </summary>
        public void remove_Paint(_IImageControlEvents_PaintEventHandler h)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int helperIdx = 0; (helperIdx < helperCount); helperIdx = (helperIdx + 1))
                    {
                        _IImageControlEvents_SinkHelper helper = ((_IImageControlEvents_SinkHelper)(m_aEventSinkHelpers[helperIdx]));
                        if (((helper.m_PaintDelegate != null) 
                                    && ((h.Equals(helper.m_PaintDelegate) == true) && (helperIdx < helperCount))))
                        {
                            m_aEventSinkHelpers.RemoveAt(helperIdx);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((helperCount == 1))
                            {
                                // ReleaseComObject runs only on the final removal. Otherwise the
                                // runtime wrapper is kept for later Advise and Unadvise calls.
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Scroll subscriptions follow the same pattern: one helper, one cookie and one handler
        /// field set, all while the lock is held.
        /// </summary>
        public void add_Scroll(_IImageControlEvents_ScrollEventHandler h)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                _IImageControlEvents_SinkHelper helper = new _IImageControlEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ScrollDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Removal order need not mirror add order. Any listed Scroll helper can be unadvised by
        /// its own cookie at any time.
        /// </summary>
        public void remove_Scroll(_IImageControlEvents_ScrollEventHandler h)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int helperIdx = 0; (helperIdx < helperCount); helperIdx = (helperIdx + 1))
                    {
                        _IImageControlEvents_SinkHelper helper = ((_IImageControlEvents_SinkHelper)(m_aEventSinkHelpers[helperIdx]));
                        if (((helper.m_ScrollDelegate != null) 
                                    && ((h.Equals(helper.m_ScrollDelegate) == true) && (helperIdx < helperCount))))
                        {
                            m_aEventSinkHelpers.RemoveAt(helperIdx);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((helperCount == 1))
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Handler kinds are kept apart only by which field of the helper is set. All kinds are
        /// advised on the single connection point and listed together.
        /// </summary>
        public void add_Select(_IImageControlEvents_SelectEventHandler h)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                _IImageControlEvents_SinkHelper helper = new _IImageControlEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_SelectDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Returns after the first match because each subscription maps to exactly one helper.
        /// </summary>
        public void remove_Select(_IImageControlEvents_SelectEventHandler h)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int helperIdx = 0; (helperIdx < helperCount); helperIdx = (helperIdx + 1))
                    {
                        _IImageControlEvents_SinkHelper helper = ((_IImageControlEvents_SinkHelper)(m_aEventSinkHelpers[helperIdx]));
                        if (((helper.m_SelectDelegate != null) 
                                    && ((h.Equals(helper.m_SelectDelegate) == true) && (helperIdx < helperCount))))
                        {
                            m_aEventSinkHelpers.RemoveAt(helperIdx);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((helperCount == 1))
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// The handler is stored only after Advise succeeded and the cookie was saved, so every
        /// listed helper holds a cookie for a later Unadvise.
        /// </summary>
        public void add_KeyDown(_IImageControlEvents_KeyDownEventHandler h)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                _IImageControlEvents_SinkHelper helper = new _IImageControlEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_KeyDownDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// Example: with a single KeyDown subscription and nothing else, the count read is 1. The
        /// match at index 0 is removed and unadvised, then the connection point is released and
        /// both fields are cleared.
        /// </summary>
        public void remove_KeyDown(_IImageControlEvents_KeyDownEventHandler h)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int helperIdx = 0; (helperIdx < helperCount); helperIdx = (helperIdx + 1))
                    {
                        _IImageControlEvents_SinkHelper helper = ((_IImageControlEvents_SinkHelper)(m_aEventSinkHelpers[helperIdx]));
                        if (((helper.m_KeyDownDelegate != null) 
                                    && ((h.Equals(helper.m_KeyDownDelegate) == true) && (helperIdx < helperCount))))
                        {
                            m_aEventSinkHelpers.RemoveAt(helperIdx);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((helperCount == 1))
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// The lock is taken on the provider object itself, so it is shared with any outside code
        /// that also locks on this instance.
        /// </summary>
        public void add_KeyPress(_IImageControlEvents_KeyPressEventHandler h)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                _IImageControlEvents_SinkHelper helper = new _IImageControlEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_KeyPressDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// After a final release the provider still holds its container, so later subscriptions can
        /// reconnect without creating a new provider.
        /// </summary>
        public void remove_KeyPress(_IImageControlEvents_KeyPressEventHandler h)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int helperIdx = 0; (helperIdx < helperCount); helperIdx = (helperIdx + 1))
                    {
                        _IImageControlEvents_SinkHelper helper = ((_IImageControlEvents_SinkHelper)(m_aEventSinkHelpers[helperIdx]));
                        if (((helper.m_KeyPressDelegate != null) 
                                    && ((h.Equals(helper.m_KeyPressDelegate) == true) && (helperIdx < helperCount))))
                        {
                            m_aEventSinkHelpers.RemoveAt(helperIdx);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((helperCount == 1))
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// The cookie is kept inside the helper rather than in a separate table, so each cookie
        /// stays with its helper when earlier entries are removed and indexes shift.
        /// </summary>
        public void add_KeyUp(_IImageControlEvents_KeyUpEventHandler h)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                _IImageControlEvents_SinkHelper helper = new _IImageControlEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_KeyUpDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        public void remove_KeyUp(_IImageControlEvents_KeyUpEventHandler h)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int helperIdx = 0; (helperIdx < helperCount); helperIdx = (helperIdx + 1))
                    {
                        _IImageControlEvents_SinkHelper helper = ((_IImageControlEvents_SinkHelper)(m_aEventSinkHelpers[helperIdx]));
                        if (((helper.m_KeyUpDelegate != null) 
                                    && ((h.Equals(helper.m_KeyUpDelegate) == true) && (helperIdx < helperCount))))
                        {
                            // Unadvise receives the cookie stored by add_KeyUp, which identifies
                            // only this helper's connection.
                            m_aEventSinkHelpers.RemoveAt(helperIdx);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((helperCount == 1))
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Like every add_ method, this may be the call that runs Init, depending on which event is
        /// subscribed first.
        /// </summary>
        public void add_ReadyStateChange(_IImageControlEvents_ReadyStateChangeEventHandler h)
        {
            lock (this)
            {
                if ((m_ConnectionPoint == null))
                {
                    this.Init();
                }
                _IImageControlEvents_SinkHelper helper = new _IImageControlEvents_SinkHelper();
                int cookie = 0;
                m_ConnectionPoint.Advise(helper, out cookie);
                helper.m_dwCookie = cookie;
                helper.m_ReadyStateChangeDelegate = h;
                m_aEventSinkHelpers.Add(helper);
            }
        }
        
        /// <summary>
        /// When this removes the final helper of any kind, the connection point is released while
        /// the container itself is still held for later use.
        /// </summary>
        public void remove_ReadyStateChange(_IImageControlEvents_ReadyStateChangeEventHandler h)
        {
            lock (this)
            {
                if ((m_aEventSinkHelpers != null))
                {
                    int helperCount = m_aEventSinkHelpers.Count;
                    for (int helperIdx = 0; (helperIdx < helperCount); helperIdx = (helperIdx + 1))
                    {
                        _IImageControlEvents_SinkHelper helper = ((_IImageControlEvents_SinkHelper)(m_aEventSinkHelpers[helperIdx]));
                        if (((helper.m_ReadyStateChangeDelegate != null) 
                                    && ((h.Equals(helper.m_ReadyStateChangeDelegate) == true) && (helperIdx < helperCount))))
                        {
                            m_aEventSinkHelpers.RemoveAt(helperIdx);
                            m_ConnectionPoint.Unadvise(helper.m_dwCookie);
                            if ((helperCount == 1))
                            {
                                System.Runtime.InteropServices.Marshal.ReleaseComObject(m_ConnectionPoint);
                                m_ConnectionPoint = null;
                                m_aEventSinkHelpers = null;
                            }
                            break;
                        }
                    }
                }
            }
        }
        
        /// <summary>
        /// Only stores the container, and no COM call is made until the first add_. The cast throws
        /// InvalidCastException if the object does not expose IConnectionPointContainer, so a wrong
        /// argument fails at construction.
        /// </summary>
        public _IImageControlEvents_EventProvider(object container)
        {
            m_ConnectionPointContainer = ((System.Runtime.InteropServices.ComTypes.IConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Calls Finalize directly to run its cleanup now. SuppressFinalize then tells the garbage
        /// collector not to finalize this object, so that cleanup does not run a second time.
        /// </summary>
        public void Dispose()
        {
            this.Finalize();
            System.GC.SuppressFinalize(this);
        }
    }
}
