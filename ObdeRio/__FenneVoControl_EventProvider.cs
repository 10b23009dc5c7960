/*
 * Lets .NET code subscribe to a COM control's events through its connection point, with one sink
 * helper and one Advise call for each subscription. The constructor keeps only the connection
 * point container. The first add of any event calls Init, which looks up the connection point and
 * creates the shared helper list. Each add method creates a __FenneVoControl_SinkHelper, advises
 * it, stores its cookie, sets one delegate field and appends the helper to the list; each remove
 * method finds the first helper whose field for that event equals the handler, unadvises its
 * cookie and, if it was the last helper, releases the connection point and clears both fields.
 * Every add and remove runs under a Monitor lock on the provider instance, so the list and the
 * connection point always change together. Dispose calls Cleanup and then suppresses finalization.
 */
using System;
using System.Runtime.InteropServices;
using Microsoft.Win32;
using SHDocVw;
using mshtml;
using System.ComponentModel;
using System.Collections;


namespace ObdeRio
{
	//
	// Component Event Provider implementation
	//

	internal sealed partial class __FenneVoControl_EventProvider : __FenneVoControl_Event, IDisposable
	{
        /// <summary>
        /// Looks up the control's connection point for the event interface and starts an empty sink
        /// list. It is called only from the add methods, with the lock held and m_ConnectionPoint
        /// null. That is the state after construction and again after the last listener is removed.
        /// </summary>
        private void Init()
        {
            // FindConnectionPoint writes its result into this local. The field is assigned on a
            // later line, and only after the call has returned without throwing.
            UCOMIConnectionPoint tmp;
            // This is the interface ID whose connection point is requested from the container. The
            // bytes follow the Guid(byte[]) field layout, so reordering them gives a different ID.
            Guid __FenneVoControl_Guid = new Guid(new byte[] { 0x9e, 0x05, 0x6f, 0x6a, 0x5c, 0xd2, 0xa8, 0x4d, 0xab, 0x44, 0xd6, 0xfb, 0x95, 0xb8, 0x47, 0x5d });
            // If the container has no connection point for this ID, the call throws a COMException
            // before any field is assigned. The provider stays unconnected and the next add tries
            // again.
            m_ConnectionPointContainer.FindConnectionPoint(ref __FenneVoControl_Guid, out tmp);
            // From here on, m_ConnectionPoint and m_aEventSinkHelpers are both non-null until a
            // remove nulls them together. That is why every add only needs to test
            // m_ConnectionPoint.
            this.m_ConnectionPoint = tmp;
            // The list is created here rather than in the constructor, so it exists only while a
            // connection point is held.
            this.m_aEventSinkHelpers = new System.Collections.ArrayList();
        }

		/// <summary>
		/// Each subscription gets its own sink helper and its own Advise call, so the control holds
		/// one connection per handler rather than one shared sink. Adding the same handler twice
		/// makes two connections, and it then takes two removes to drop both.
		/// </summary>
		public void add_OnDocumentStop(__FenneVoControl_OnDocumentStopEventHandler handler)
		{
			// Every add and remove method takes this same lock, so the helper list and the
			// connection point are always changed together.
			System.Threading.Monitor.Enter(this);
			// Enter stays outside the try, so if Enter fails, the finally block never calls Exit
			// on a lock this thread does not hold.
			try
			{
                // Connects lazily: no connection point is held until the first listener of any
                // event is added, and none again after the last one is removed.
                if (this.m_ConnectionPoint == null)
                    this.Init();

				// Every call makes a new helper and none is ever reused, so each subscription has
				// its own COM identity and its own cookie.
				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				// The out argument of Advise replaces this 0 when the call returns. If Advise
				// throws, the local and the helper are simply dropped.
				int cookie = 0;
				// Advise runs before the helper is stored. If it throws, nothing is added to the
				// list and there is no cookie to undo.
				this.m_ConnectionPoint.Advise(helper, out cookie);
				// The cookie is the only key Unadvise accepts, so it must stay with the helper
				// until the remove path uses it.
				helper.m_dwCookie = cookie;
				// Only this one delegate field is set. The other event fields on this helper stay
				// null, which is how the remove methods for other events pass over it.
				helper.m_OnDocumentStopDelegate = handler;
				// The list holds helpers for all events together, so its count is the total number
				// of live connections.
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				// Runs on every exit path, so an exception from Init, Advise or the list Add still
				// releases the lock before it reaches whoever called the add.
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Drops the first helper whose OnDocumentStop delegate equals the handler, ends its
		/// connection, and releases the connection point once no helper of any event remains. A
		/// handler that matches nothing leaves everything as it was.
		/// </summary>
		public void remove_OnDocumentStop(__FenneVoControl_OnDocumentStopEventHandler handler)
		{
			// Shares the lock with the add methods, so a remove never sees a helper that has been
			// advised but not yet listed.
			System.Threading.Monitor.Enter(this);
			// The finally below pairs with the Enter above even when Unadvise or ReleaseComObject
			// throws.
			try
			{
				// len is the count before removal. The loop stops right after RemoveAt, so the
				// shifted indices are never read against this stale bound.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				// The loop reads at most len entries and ends at the first match. With no match it
				// runs to len and changes nothing.
				for (int i = 0; i < len; i++)
				{
					// The add methods store only __FenneVoControl_SinkHelper objects in this list,
					// so the cast holds for every element read here.
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					// Delegate Equals compares target and method, so a new delegate built for the
					// same method on the same object still matches the stored one.
					if (helper.m_OnDocumentStopDelegate != null && helper.m_OnDocumentStopDelegate.Equals(handler) == true)
					{
						// The helper leaves the list before Unadvise runs. If Unadvise throws, the
						// helper is already gone and the release below is not reached.
						this.m_aEventSinkHelpers.RemoveAt(i);
						// The connection point knows each connection by the cookie Advise
						// returned, not by the helper object, so the stored m_dwCookie is what
						// ends it.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						// len <= 1 means the helper just removed was the last one in the shared
						// list, counting every event. Example: with 3 helpers (2 click, 1 stop),
						// removing the stop handler leaves 2, so the connection point is kept.
						if (len <= 1)
						{
							// Drops this wrapper's reference on the connection point; no listener
							// of any event still uses it.
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							// Nulling both fields returns the provider to its unconnected state,
							// so the next add runs Init again.
							this.m_ConnectionPoint = null;
							// Clearing the list matches Init, which creates the list together with
							// the connection point. The next add therefore starts with a new,
							// empty list.
							this.m_aEventSinkHelpers = null;
						}
						// Only one match is removed per call, so a handler added twice stays
						// connected once.
						break;
					}
				}
			}
			finally
			{
				// Releases the lock whether a match was found or not, and also when Unadvise
				// threw.
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// One new helper and one Advise per call, keyed to m_OnDocumentselectstartDelegate;
		/// connects first if no connection point is held.
		/// </summary>
		public void add_OnDocumentselectstart(__FenneVoControl_OnDocumentselectstartEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Worked case: the first add of any event finds m_ConnectionPoint null and calls
				// Init. A later add for a different event finds it set and advises on the same
				// connection point.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// If the same method is passed to two different add methods, it lands in two
				// separate helpers, and each helper can be removed only by its own event's remove.
				helper.m_OnDocumentselectstartDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first helper whose m_OnDocumentselectstartDelegate equals the handler, and
		/// releases the connection point with the last helper of any event.
		/// </summary>
		public void remove_OnDocumentselectstart(__FenneVoControl_OnDocumentselectstartEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// While the provider is unconnected the list is null, so len is 0 and the loop
				// never runs. Removing a handler that was never added therefore returns quietly.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					// Helpers of other events hold null in this field. The null test skips them
					// before Equals is called.
					if (helper.m_OnDocumentselectstartDelegate != null && helper.m_OnDocumentselectstartDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same add pattern for m_OnDocumentselectionchangeDelegate: a separate connection per
		/// call.
		/// </summary>
		public void add_OnDocumentselectionchange(__FenneVoControl_OnDocumentselectionchangeEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				// If Advise throws, the helper is never listed and the count stays as it was. The
				// finally releases the lock before the exception reaches the caller.
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentselectionchangeDelegate = handler;
				// Helpers are appended at the end and removes scan from index 0, so among
				// duplicates the oldest subscription is removed first.
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Same remove pattern for m_OnDocumentselectionchangeDelegate: the first match only, with
		/// release when the shared list empties.
		/// </summary>
		public void remove_OnDocumentselectionchange(__FenneVoControl_OnDocumentselectionchangeEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					// Delegate Equals compares invocation lists. A combined delegate A+B stored by
					// one add does not match a later remove with A alone.
					if (helper.m_OnDocumentselectionchangeDelegate != null && helper.m_OnDocumentselectionchangeDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						// Example: with one helper in the list, len is 1, RemoveAt leaves 0
						// entries and the connection point is released. With len 2, the other
						// helper keeps it open.
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentrowsinsertedDelegate, running Init first when
		/// unconnected.
		/// </summary>
		public void add_OnDocumentrowsinserted(__FenneVoControl_OnDocumentrowsinsertedEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// If Init throws, the exception leaves before any helper is made and
				// m_ConnectionPoint stays null. The next add for any event then tries the lookup
				// again.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// The delegate is set after Advise has returned, on a helper the connection point
				// already holds.
				helper.m_OnDocumentrowsinsertedDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Ends the first connection whose m_OnDocumentrowsinsertedDelegate equals the handler; an
		/// unknown handler changes nothing.
		/// </summary>
		public void remove_OnDocumentrowsinserted(__FenneVoControl_OnDocumentrowsinsertedEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					// Elements are read by index in list order, which is the order in which the
					// adds succeeded.
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentrowsinsertedDelegate != null && helper.m_OnDocumentrowsinsertedDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// Unadvise runs while the lock is still held, so no add can insert a new
						// helper between the removal and the disconnect.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							// ReleaseComObject decrements the runtime callable wrapper's reference
							// count for the connection point. The field is nulled next, so this
							// provider does not touch that object again.
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentRowsDeleteDelegate; a repeated handler gets a second
		/// connection.
		/// </summary>
		public void add_OnDocumentRowsDelete(__FenneVoControl_OnDocumentRowsDeleteEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				// Example: adding handler H twice runs this line twice with two helpers and yields
				// two cookies, say 3 and 4. Both are kept in the list.
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentRowsDeleteDelegate = handler;
				// The list grows by exactly one entry for each add that gets this far.
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes one m_OnDocumentRowsDeleteDelegate match; the connection point goes only when no
		/// helper remains.
		/// </summary>
		public void remove_OnDocumentRowsDelete(__FenneVoControl_OnDocumentRowsDeleteEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The count is read under the lock, so no other add or remove can change it while
				// this loop runs.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentRowsDeleteDelegate != null && helper.m_OnDocumentRowsDeleteDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						// Continuing the example: the first remove of H matches index 0 and
						// unadvises cookie 3. H still receives events through cookie 4 until a
						// second remove.
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentRowExitDelegate under the shared lock.
		/// </summary>
		public void add_OnDocumentRowExit(__FenneVoControl_OnDocumentRowExitEventHandler handler)
		{
			// The lock object is the provider instance itself, so the adds and removes of every
			// event on this instance run one at a time.
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				// Advise receives the helper object itself, so that helper is the sink the
				// connection point holds for this connection.
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentRowExitDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentRowExitDelegate match and ends its cookie.
		/// </summary>
		public void remove_OnDocumentRowExit(__FenneVoControl_OnDocumentRowExitEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					// A null handler never matches, because Equals(null) on a delegate returns
					// false. Removing null leaves every connection in place.
					if (helper.m_OnDocumentRowExitDelegate != null && helper.m_OnDocumentRowExitDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							// Only the remove that empties the list reaches this release. Earlier
							// removes leave the connection point shared by the remaining helpers.
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentRowEnterDelegate; a failed Advise leaves the list
		/// unchanged.
		/// </summary>
		public void add_OnDocumentRowEnter(__FenneVoControl_OnDocumentRowEnterEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
					this.Init();

				// Only m_OnDocumentRowEnterDelegate is set below, so remove_OnDocumentRowEnter is
				// the only remove that can find this helper.
				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentRowEnterDelegate = handler;
				// Listing the helper keeps it, and its cookie, reachable for the matching remove.
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentRowEnterDelegate match; other events' helpers keep the
		/// connection point alive.
		/// </summary>
		public void remove_OnDocumentRowEnter(__FenneVoControl_OnDocumentRowEnterEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					// The scan covers helpers of every event. With ten helpers and the only match
					// last, all ten are read.
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentRowEnterDelegate != null && helper.m_OnDocumentRowEnterDelegate.Equals(handler) == true)
					{
						// RemoveAt shifts each later helper down one index. The break below
						// ensures the loop never reads past that shift.
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentReadyStateChangeDelegate.
		/// </summary>
		public void add_OnDocumentReadyStateChange(__FenneVoControl_OnDocumentReadyStateChangeEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The null test is made under the lock, so two threads adding at once cannot both
				// run Init and look up the connection point twice.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				// Cookies identify individual connections, so two helpers advised on the same
				// connection point receive different cookies.
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentReadyStateChangeDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentReadyStateChangeDelegate match, releasing the connection
		/// point if it was the last helper.
		/// </summary>
		public void remove_OnDocumentReadyStateChange(__FenneVoControl_OnDocumentReadyStateChangeEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// A null list means no connection point is held. That is the state before the
				// first add and after the last remove.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentReadyStateChangeDelegate != null && helper.m_OnDocumentReadyStateChangeDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// After a successful Unadvise, this provider holds no reference to the
						// helper, because it already left the list.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentPropertyChangeDelegate.
		/// </summary>
		public void add_OnDocumentPropertyChange(__FenneVoControl_OnDocumentPropertyChangeEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// No remove method calls Init, so a remove on an unconnected provider cannot
				// create a connection point.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentPropertyChangeDelegate = handler;
				// The helper is listed only after its cookie and delegate are both set, so any
				// remove that finds it can use both.
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentPropertyChangeDelegate match; delegate equality decides
		/// the match.
		/// </summary>
		public void remove_OnDocumentPropertyChange(__FenneVoControl_OnDocumentPropertyChangeEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					// Example: a new delegate for method M on object X matches a stored delegate
					// for M on X. One for M on another object Y does not.
					if (helper.m_OnDocumentPropertyChangeDelegate != null && helper.m_OnDocumentPropertyChangeDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						// len counts helpers of all events, not just this one. Removing the last
						// PropertyChange handler keeps the connection point while helpers of other
						// events remain.
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentMouseWheelDelegate.
		/// </summary>
		public void add_OnDocumentMouseWheel(__FenneVoControl_OnDocumentMouseWheelEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Once Init has run, later adds skip this call until the last remove clears
				// m_ConnectionPoint again.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				// A failure from Advise, such as a COMException, propagates out of the add after
				// the finally runs. No partial list entry is left.
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentMouseWheelDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentMouseWheelDelegate match.
		/// </summary>
		public void remove_OnDocumentMouseWheel(__FenneVoControl_OnDocumentMouseWheelEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// An empty but non-null list occurs while connected if the first Advise after Init
				// threw. len is then 0 and nothing is scanned.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentMouseWheelDelegate != null && helper.m_OnDocumentMouseWheelDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							// The release comes after Unadvise, so the cookie was used while the
							// wrapper was still valid.
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentMouseUpDelegate.
		/// </summary>
		public void add_OnDocumentMouseUp(__FenneVoControl_OnDocumentMouseUpEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Init uses m_ConnectionPointContainer from the constructor. If the constructor
				// was given null, the lookup inside Init throws NullReferenceException when this
				// line runs.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// Setting this field is what ties the new connection to the MouseUp event for
				// removal purposes. The other fields stay unset on this helper.
				helper.m_OnDocumentMouseUpDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentMouseUpDelegate match; an unmatched handler is ignored.
		/// </summary>
		public void remove_OnDocumentMouseUp(__FenneVoControl_OnDocumentMouseUpEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Whether or not a match exists, this method returns normally unless the cast,
				// Unadvise or ReleaseComObject throws.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentMouseUpDelegate != null && helper.m_OnDocumentMouseUpDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// The cookie read here was stored by add_OnDocumentMouseUp before the
						// helper was listed, so it is the value Advise returned.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentMouseOverDelegate.
		/// </summary>
		public void add_OnDocumentMouseOver(__FenneVoControl_OnDocumentMouseOverEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Every add has the same check-then-Init pair. Because all of them share this
				// lock, only the first add after a disconnect performs the lookup.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// The handler is attached only after the connection exists. No delegate is stored
				// on a helper whose Advise failed.
				helper.m_OnDocumentMouseOverDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentMouseOverDelegate match.
		/// </summary>
		public void remove_OnDocumentMouseOver(__FenneVoControl_OnDocumentMouseOverEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					// Casting by index reads the current list; the len value only bounds the loop.
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentMouseOverDelegate != null && helper.m_OnDocumentMouseOverDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						// Worked case: a Click helper and a MouseOver helper are listed (len 2).
						// Removing MouseOver keeps the point, and a later Click remove sees len 1
						// and releases it.
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentMouseOutDelegate.
		/// </summary>
		public void add_OnDocumentMouseOut(__FenneVoControl_OnDocumentMouseOutEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The Init call stays inside the try, so a failed lookup still releases the lock
				// through the finally.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// The helper is new, so no earlier MouseOut handler is overwritten. Each handler
				// lives in its own helper.
				helper.m_OnDocumentMouseOutDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentMouseOutDelegate match.
		/// </summary>
		public void remove_OnDocumentMouseOut(__FenneVoControl_OnDocumentMouseOutEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// For a handler added three times, each call removes one helper, so three calls
				// are needed to end all three connections.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentMouseOutDelegate != null && helper.m_OnDocumentMouseOutDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// The Unadvise goes to the same connection point that advised this helper,
						// since m_ConnectionPoint is replaced only after a full disconnect.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentKeyUpDelegate.
		/// </summary>
		public void add_OnDocumentKeyUp(__FenneVoControl_OnDocumentKeyUpEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// m_ConnectionPoint alone marks the connected state. The list is not checked
				// separately because both fields are set and cleared together.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentKeyUpDelegate = handler;
				// A failed Init or Advise adds nothing to the list, so each entry had a live
				// cookie when it was stored.
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentKeyUpDelegate match.
		/// </summary>
		public void remove_OnDocumentKeyUp(__FenneVoControl_OnDocumentKeyUpEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					// Each helper is tested only against this event's field. A method added both
					// as KeyUp and as KeyDown is found here only through its KeyUp helper.
					if (helper.m_OnDocumentKeyUpDelegate != null && helper.m_OnDocumentKeyUpDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						// len is the count before RemoveAt, so len <= 1 is the same test as the
						// list now being empty.
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentKeyDownDelegate.
		/// </summary>
		public void add_OnDocumentKeyDown(__FenneVoControl_OnDocumentKeyDownEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// A provider fully disconnected by an earlier remove reconnects here, with a new
				// lookup and a new empty list.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				// Advise runs with the lock held, so two add calls on this provider never advise
				// the connection point at the same time.
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentKeyDownDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentKeyDownDelegate match.
		/// </summary>
		public void remove_OnDocumentKeyDown(__FenneVoControl_OnDocumentKeyDownEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Reading Count under the lock gives the total number of live helpers for every
				// event at this moment.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentKeyDownDelegate != null && helper.m_OnDocumentKeyDownDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// The KeyDown disconnect uses the cookie recorded for this helper only,
						// leaving any other KeyDown connection untouched.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentHelpDelegate.
		/// </summary>
		public void add_OnDocumentHelp(__FenneVoControl_OnDocumentHelpEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				// Each successful Advise gives one connection on the control's side and, two lines
				// later, one entry in m_aEventSinkHelpers.
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentHelpDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentHelpDelegate match.
		/// </summary>
		public void remove_OnDocumentHelp(__FenneVoControl_OnDocumentHelpEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					// The left operand of && is evaluated first, so Equals is only called on a
					// non-null delegate.
					if (helper.m_OnDocumentHelpDelegate != null && helper.m_OnDocumentHelpDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							// The next remove sees this null list and gets len 0 until some add
							// runs Init again.
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentFocusoutDelegate.
		/// </summary>
		public void add_OnDocumentFocusout(__FenneVoControl_OnDocumentFocusoutEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
					this.Init();

				// The helper must exist before Advise, which takes the sink object as its first
				// argument.
				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentFocusoutDelegate = handler;
				// The Help and Focusout helpers share this list, so the count here includes every
				// event's subscriptions.
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentFocusoutDelegate match.
		/// </summary>
		public void remove_OnDocumentFocusout(__FenneVoControl_OnDocumentFocusoutEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				// i counts up from 0, so the first match in insertion order wins.
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentFocusoutDelegate != null && helper.m_OnDocumentFocusoutDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							// The release happens with the lock held, so no add can use
							// m_ConnectionPoint between this release and the null on the next
							// line.
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentFocusInDelegate.
		/// </summary>
		public void add_OnDocumentFocusIn(__FenneVoControl_OnDocumentFocusInEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// This field is the key that remove_OnDocumentFocusIn searches for.
				helper.m_OnDocumentFocusInDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentFocusInDelegate match.
		/// </summary>
		public void remove_OnDocumentFocusIn(__FenneVoControl_OnDocumentFocusInEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentFocusInDelegate != null && helper.m_OnDocumentFocusInDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// Example: FocusIn helpers with cookies 7 and 9 sit at indices 1 and 4.
						// Removing the second handler reads indices 0 to 4 and unadvises 9.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentErrorUpdateDelegate.
		/// </summary>
		public void add_OnDocumentErrorUpdate(__FenneVoControl_OnDocumentErrorUpdateEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// A thread that arrives while another add holds the lock waits in Enter, then sees
				// the connection point that add created.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentErrorUpdateDelegate = handler;
				// Until this Add, the helper is referenced only by the local and by the connection
				// point it was advised on.
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentErrorUpdateDelegate match.
		/// </summary>
		public void remove_OnDocumentErrorUpdate(__FenneVoControl_OnDocumentErrorUpdateEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					// Delegates for static methods compare by method alone, so two separately
					// created delegates for the same static method match.
					if (helper.m_OnDocumentErrorUpdateDelegate != null && helper.m_OnDocumentErrorUpdateDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						// If this helper was one of several, the list keeps the rest and the
						// connection point stays open for them.
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentDragStartDelegate.
		/// </summary>
		public void add_OnDocumentDragStart(__FenneVoControl_OnDocumentDragStartEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
					this.Init();

				// The new helper has no cookie recorded yet. Its m_dwCookie means something only
				// after the assignment below.
				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// Passing the same delegate instance again for DragStart makes a second,
				// independent connection.
				helper.m_OnDocumentDragStartDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentDragStartDelegate match.
		/// </summary>
		public void remove_OnDocumentDragStart(__FenneVoControl_OnDocumentDragStartEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Once a handler's helper has been removed, the handler no longer matches
				// anything, so a further remove is a no-op.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentDragStartDelegate != null && helper.m_OnDocumentDragStartDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							// The test uses len, not the current Count. Count is 0 here exactly
							// when len was 1.
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentDeactivateDelegate.
		/// </summary>
		public void add_OnDocumentDeactivate(__FenneVoControl_OnDocumentDeactivateEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// One connection point serves every event of this provider. Init does not run
				// again while it is held.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				// The helper is passed as object, and interop exposes it to COM through a callable
				// wrapper.
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentDeactivateDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentDeactivateDelegate match.
		/// </summary>
		public void remove_OnDocumentDeactivate(__FenneVoControl_OnDocumentDeactivateEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					// Handlers for different methods never match each other, so removing one
					// Deactivate handler leaves the other connected.
					if (helper.m_OnDocumentDeactivateDelegate != null && helper.m_OnDocumentDeactivateDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							// By this point the list is already empty, so nulling it drops no
							// remaining helper.
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentDoubleClickDelegate.
		/// </summary>
		public void add_OnDocumentDoubleClick(__FenneVoControl_OnDocumentDoubleClickEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				if (this.m_ConnectionPoint == null)
					this.Init();

				// The helper is built inside the lock, so the list order follows the order in
				// which threads entered.
				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentDoubleClickDelegate = handler;
				// Appending after Advise means the list order equals the order of successful
				// Advise calls.
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentDoubleClickDelegate match.
		/// </summary>
		public void remove_OnDocumentDoubleClick(__FenneVoControl_OnDocumentDoubleClickEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					// The element at index i is read before the test. An unmatched helper stays in
					// place and the loop moves on.
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentDoubleClickDelegate != null && helper.m_OnDocumentDoubleClickDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							// Example: five helpers, one per event. Removing the DoubleClick
							// handler reads len 5, so no release happens.
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentDatasetCompleteDelegate.
		/// </summary>
		public void add_OnDocumentDatasetComplete(__FenneVoControl_OnDocumentDatasetCompleteEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// No call is made on m_ConnectionPoint before this check, since the field is null
				// while unconnected.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// Assigning the delegate changes nothing on the COM side; the cookie and the
				// connection already exist.
				helper.m_OnDocumentDatasetCompleteDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentDatasetCompleteDelegate match.
		/// </summary>
		public void remove_OnDocumentDatasetComplete(__FenneVoControl_OnDocumentDatasetCompleteEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Since every remove takes the same lock, two concurrent removes of a handler
				// added once end with one match and one no-op.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentDatasetCompleteDelegate != null && helper.m_OnDocumentDatasetCompleteDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// Unadvise takes only the integer cookie, so the helper object is not
						// needed after this line.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentDatasetChangedDelegate.
		/// </summary>
		public void add_OnDocumentDatasetChanged(__FenneVoControl_OnDocumentDatasetChangedEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// After a full disconnect this check sees null and calls Init, which finds the
				// connection point again through the stored container.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// The cookie is stored on the helper, so the cookie and its handler travel
				// together through the list.
				helper.m_OnDocumentDatasetChangedDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentDatasetChangedDelegate match.
		/// </summary>
		public void remove_OnDocumentDatasetChanged(__FenneVoControl_OnDocumentDatasetChangedEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// A DatasetChanged handler is not found by any other event's remove, since each
				// remove reads only its own field.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentDatasetChangedDelegate != null && helper.m_OnDocumentDatasetChangedDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// Example: DatasetChanged helpers hold cookies 11 and 12. This line passes
						// 11 for the first match and leaves cookie 12 advised.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentDataAvailableDelegate.
		/// </summary>
		public void add_OnDocumentDataAvailable(__FenneVoControl_OnDocumentDataAvailableEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The test and the Init call happen within one lock hold, so m_ConnectionPoint
				// cannot become null between the test and the Advise below.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// Any delegate of the DataAvailable handler type is accepted, including a combined
				// one holding several methods.
				helper.m_OnDocumentDataAvailableDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentDataAvailableDelegate match.
		/// </summary>
		public void remove_OnDocumentDataAvailable(__FenneVoControl_OnDocumentDataAvailableEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Example with a combined delegate A+B added once: removing A+B built the same way
				// matches, but removing A or B alone does not.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentDataAvailableDelegate != null && helper.m_OnDocumentDataAvailableDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							// The release and the two nulls run only for the last helper. This
							// keeps both fields null together or non-null together.
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentCellChangeDelegate.
		/// </summary>
		public void add_OnDocumentCellChange(__FenneVoControl_OnDocumentCellChangeEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Past this point m_ConnectionPoint is non-null, whether Init ran or not, because
				// a throwing Init leaves the method.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// m_dwCookie was set first, so the helper is complete before the field
				// remove_OnDocumentCellChange searches for is written.
				helper.m_OnDocumentCellChangeDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentCellChangeDelegate match.
		/// </summary>
		public void remove_OnDocumentCellChange(__FenneVoControl_OnDocumentCellChangeEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The count is copied into a local once. RemoveAt later changes Count but not len.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentCellChangeDelegate != null && helper.m_OnDocumentCellChangeDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// The disconnect follows the list update, so once Unadvise returns, the
						// list and the connections agree.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentBeforeUpdateDelegate.
		/// </summary>
		public void add_OnDocumentBeforeUpdate(__FenneVoControl_OnDocumentBeforeUpdateEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Adding the first BeforeUpdate handler while other events are already subscribed
				// reuses the open connection point without another lookup.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// This is the only delegate field this method sets on the helper.
				helper.m_OnDocumentBeforeUpdateDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentBeforeUpdateDelegate match.
		/// </summary>
		public void remove_OnDocumentBeforeUpdate(__FenneVoControl_OnDocumentBeforeUpdateEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Example: list [BeforeUpdate H, Click K]. remove_OnDocumentBeforeUpdate(H) reads
				// len 2, matches index 0, and leaves [Click K] connected.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentBeforeUpdateDelegate != null && helper.m_OnDocumentBeforeUpdateDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							// Entering the loop needs len of at least 1, so this release is
							// reached only when len was exactly 1.
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentBeforeEditfocusDelegate.
		/// </summary>
		public void add_OnDocumentBeforeEditfocus(__FenneVoControl_OnDocumentBeforeEditfocusEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Init is private and is reached only through this kind of check, so it always
				// runs with this lock held.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// The helper carries one handler only; a second BeforeEditfocus handler needs a
				// second add and a second helper.
				helper.m_OnDocumentBeforeEditfocusDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentBeforeEditfocusDelegate match.
		/// </summary>
		public void remove_OnDocumentBeforeEditfocus(__FenneVoControl_OnDocumentBeforeEditfocusEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Any thread reading the list holds this lock, so the count cannot drift during
				// the scan.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentBeforeEditfocusDelegate != null && helper.m_OnDocumentBeforeEditfocusDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// Example: with helpers at cookies 20, 21 and 22 and the match at index 2,
						// only 22 is passed here.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentBeforeDeactivateDelegate.
		/// </summary>
		public void add_OnDocumentBeforeDeactivate(__FenneVoControl_OnDocumentBeforeDeactivateEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The connected state is checked fresh on every add, because a remove on another
				// thread may have released the point since the last add.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				// Advise may throw for a connection point that refuses new connections. The list
				// and the lock are then left as they were before this call.
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentBeforeDeactivateDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentBeforeDeactivateDelegate match.
		/// </summary>
		public void remove_OnDocumentBeforeDeactivate(__FenneVoControl_OnDocumentBeforeDeactivateEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Removing a handler that was added for a different event returns without change,
				// because this loop reads only the BeforeDeactivate field.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentBeforeDeactivateDelegate != null && helper.m_OnDocumentBeforeDeactivateDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// After this call, the cookie no longer names any connection.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentBeforeActivateDelegate.
		/// </summary>
		public void add_OnDocumentBeforeActivate(__FenneVoControl_OnDocumentBeforeActivateEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The lookup cost is paid once per connected period, not once per subscription.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// The handler reference is kept by the helper, and the helper by the list, until
				// the matching remove takes it out.
				helper.m_OnDocumentBeforeActivateDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentBeforeActivateDelegate match.
		/// </summary>
		public void remove_OnDocumentBeforeActivate(__FenneVoControl_OnDocumentBeforeActivateEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// len is 0 both when unconnected and when connected with an empty list. Either way
				// nothing is scanned.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentBeforeActivateDelegate != null && helper.m_OnDocumentBeforeActivateDelegate.Equals(handler) == true)
					{
						// Taking the helper out first means that, even if the next line throws, no
						// later scan finds it.
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentAfterUpdateDelegate.
		/// </summary>
		public void add_OnDocumentAfterUpdate(__FenneVoControl_OnDocumentAfterUpdateEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// When several events are subscribed in a row, only the first of these checks sees
				// null.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentAfterUpdateDelegate = handler;
				// Count rises by one here; the matching remove lowers it by one.
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentAfterUpdateDelegate match.
		/// </summary>
		public void remove_OnDocumentAfterUpdate(__FenneVoControl_OnDocumentAfterUpdateEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Worked case: after adds for AfterUpdate, Click and AfterUpdate again, the list
				// is [A1, C, A2]. Removing the AfterUpdate handler matches A1 at index 0.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentAfterUpdateDelegate != null && helper.m_OnDocumentAfterUpdateDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						// With len 3 in that case, the connection point stays open after the
						// removal.
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentMousemoveDelegate.
		/// </summary>
		public void add_OnDocumentMousemove(__FenneVoControl_OnDocumentMousemoveEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The lock taken above covers this check, the Advise and the list append as one
				// step.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				// Each Mousemove subscription costs one connection on the control's side, since
				// helpers are not shared.
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentMousemoveDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentMousemoveDelegate match.
		/// </summary>
		public void remove_OnDocumentMousemove(__FenneVoControl_OnDocumentMousemoveEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The copy is made while the lock is held, so it reflects every add and remove
				// that has already finished.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentMousemoveDelegate != null && helper.m_OnDocumentMousemoveDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							// The helper list is the only record of connections, so once it
							// empties nothing else needs this point.
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentActivateDelegate.
		/// </summary>
		public void add_OnDocumentActivate(__FenneVoControl_OnDocumentActivateEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Ordering across events does not matter: whichever event is added first runs
				// Init.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// The Activate field is written last on this helper before it is listed, so any
				// remove that sees it also sees the cookie.
				helper.m_OnDocumentActivateDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentActivateDelegate match.
		/// </summary>
		public void remove_OnDocumentActivate(__FenneVoControl_OnDocumentActivateEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Remove calls for different events on the same provider still serialize on this
				// lock.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentActivateDelegate != null && helper.m_OnDocumentActivateDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// The cookie passed is the one stored by add_OnDocumentActivate for this
						// helper.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentControlSelectDelegate.
		/// </summary>
		public void add_OnDocumentControlSelect(__FenneVoControl_OnDocumentControlSelectEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// No lookup happens for ControlSelect alone; the connection point, once found,
				// carries every event.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentControlSelectDelegate = handler;
				// After this line the helper is visible to every remove method, but only
				// remove_OnDocumentControlSelect matches it.
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentControlSelectDelegate match.
		/// </summary>
		public void remove_OnDocumentControlSelect(__FenneVoControl_OnDocumentControlSelectEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The scan is linear in the number of helpers across all events.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentControlSelectDelegate != null && helper.m_OnDocumentControlSelectDelegate.Equals(handler) == true)
					{
						// The index removed is the index just matched, so the list loses exactly
						// this helper.
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentMouseDownDelegate.
		/// </summary>
		public void add_OnDocumentMouseDown(__FenneVoControl_OnDocumentMouseDownEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The same lock guards Init and the list, so the list exists whenever this check
				// passes.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				// The cookie written back is the only handle later used for this connection.
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentMouseDownDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentMouseDownDelegate match.
		/// </summary>
		public void remove_OnDocumentMouseDown(__FenneVoControl_OnDocumentMouseDownEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// For a handler never added, the loop visits every helper and exits without a
				// match.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentMouseDownDelegate != null && helper.m_OnDocumentMouseDownDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						// Example: MouseDown helper alone in the list gives len 1, so this test
						// passes and the point is released.
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentKeyPressDelegate.
		/// </summary>
		public void add_OnDocumentKeyPress(__FenneVoControl_OnDocumentKeyPressEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// A KeyPress add right after a full disconnect reaches Init through this test.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// The KeyPress field identifies this helper's event during removal.
				helper.m_OnDocumentKeyPressDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentKeyPressDelegate match.
		/// </summary>
		public void remove_OnDocumentKeyPress(__FenneVoControl_OnDocumentKeyPressEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// len stays fixed for the loop. The break after the single RemoveAt keeps it
				// consistent with the indices read.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentKeyPressDelegate != null && helper.m_OnDocumentKeyPressDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// The stored cookie is passed unchanged to end this KeyPress connection.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentContextMenuDelegate.
		/// </summary>
		public void add_OnDocumentContextMenu(__FenneVoControl_OnDocumentContextMenuEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Init uses the container kept by the constructor to find the connection point.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentContextMenuDelegate = handler;
				// After this line the ContextMenu subscription counts toward keeping the
				// connection point open.
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentContextMenuDelegate match.
		/// </summary>
		public void remove_OnDocumentContextMenu(__FenneVoControl_OnDocumentContextMenuEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// A ContextMenu handler added twice needs two remove calls, one per helper.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentContextMenuDelegate != null && helper.m_OnDocumentContextMenuDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							// Release runs only when this was the last helper of any kind.
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentClickDelegate.
		/// </summary>
		public void add_OnDocumentClick(__FenneVoControl_OnDocumentClickEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Click subscriptions share the connection point with every other event here.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// The Click field set here is the one remove_OnDocumentClick compares.
				helper.m_OnDocumentClickDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentClickDelegate match.
		/// </summary>
		public void remove_OnDocumentClick(__FenneVoControl_OnDocumentClickEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Example: list [Click K, Click K]. One remove leaves [Click K], and len 2 keeps
				// the point.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentClickDelegate != null && helper.m_OnDocumentClickDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// Only this helper's connection ends; the other Click helper stays
						// advised.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnWebBrowserBeforeNavigateDelegate. It uses the same
		/// connection point and list as the document events.
		/// </summary>
		public void add_OnWebBrowserBeforeNavigate(__FenneVoControl_OnWebBrowserBeforeNavigateEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// WebBrowser events follow the same lazy connect as the document events, through
				// the same Init.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// This helper carries the BeforeNavigate delegate only.
				helper.m_OnWebBrowserBeforeNavigateDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnWebBrowserBeforeNavigateDelegate match; document-event helpers
		/// still count toward keeping the connection.
		/// </summary>
		public void remove_OnWebBrowserBeforeNavigate(__FenneVoControl_OnWebBrowserBeforeNavigateEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Helpers for document and WebBrowser events sit in the same list and are all
				// counted here.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnWebBrowserBeforeNavigateDelegate != null && helper.m_OnWebBrowserBeforeNavigateDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						// Example: one BeforeNavigate helper plus one Click helper gives len 2, so
						// removing BeforeNavigate keeps the connection point.
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnWebBrowserDownloadCompleteDelegate.
		/// </summary>
		public void add_OnWebBrowserDownloadComplete(__FenneVoControl_OnWebBrowserDownloadCompleteEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The connected state is shared, so this add reuses any connection point opened by
				// a document event.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// The DownloadComplete delegate is the only one this add stores.
				helper.m_OnWebBrowserDownloadCompleteDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnWebBrowserDownloadCompleteDelegate match.
		/// </summary>
		public void remove_OnWebBrowserDownloadComplete(__FenneVoControl_OnWebBrowserDownloadCompleteEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// A null list here gives len 0, so removal before any add is a no-op.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnWebBrowserDownloadCompleteDelegate != null && helper.m_OnWebBrowserDownloadCompleteDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// Unadvise uses the DownloadComplete helper's own cookie.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnWebBrowserDocumentCompleteDelegate.
		/// </summary>
		public void add_OnWebBrowserDocumentComplete(__FenneVoControl_OnWebBrowserDocumentCompleteEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// This test ensures a connection point exists before Advise is called on it.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				// Advise and cookie storage happen on the same helper, so each helper keeps its
				// own cookie.
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnWebBrowserDocumentCompleteDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnWebBrowserDocumentCompleteDelegate match.
		/// </summary>
		public void remove_OnWebBrowserDocumentComplete(__FenneVoControl_OnWebBrowserDocumentCompleteEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The bound comes from the list as it stands under the lock.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnWebBrowserDocumentCompleteDelegate != null && helper.m_OnWebBrowserDocumentCompleteDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							// Release is tied to the total helper count, not to the
							// DocumentComplete helpers alone.
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnWebBrowserNavigateCompleteDelegate.
		/// </summary>
		public void add_OnWebBrowserNavigateComplete(__FenneVoControl_OnWebBrowserNavigateCompleteEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// After Init, m_ConnectionPoint is reused until the list empties.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// Only the NavigateComplete field is set here.
				helper.m_OnWebBrowserNavigateCompleteDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnWebBrowserNavigateCompleteDelegate match.
		/// </summary>
		public void remove_OnWebBrowserNavigateComplete(__FenneVoControl_OnWebBrowserNavigateCompleteEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// An unmatched handler leaves the list and the connection point unchanged.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnWebBrowserNavigateCompleteDelegate != null && helper.m_OnWebBrowserNavigateCompleteDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// The stored cookie is handed back to end this connection only.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnNewWindowDelegate.
		/// </summary>
		public void add_OnNewWindow(__FenneVoControl_OnNewWindowEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Any earlier subscription has already connected, so this usually skips Init.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// The NewWindow field becomes the key for remove_OnNewWindow.
				helper.m_OnNewWindowDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnNewWindowDelegate match.
		/// </summary>
		public void remove_OnNewWindow(__FenneVoControl_OnNewWindowEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Example: no NewWindow helper in a list of 4, so four entries are read and
				// nothing changes.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnNewWindowDelegate != null && helper.m_OnNewWindowDelegate.Equals(handler) == true)
					{
						// The list shrinks by one before the disconnect runs.
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnWebBrowserGotFocusDelegate.
		/// </summary>
		public void add_OnWebBrowserGotFocus(__FenneVoControl_OnWebBrowserGotFocusEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The first add after construction or after a full disconnect calls Init here.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				// One Advise per GotFocus subscription, each with its own cookie.
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnWebBrowserGotFocusDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnWebBrowserGotFocusDelegate match.
		/// </summary>
		public void remove_OnWebBrowserGotFocus(__FenneVoControl_OnWebBrowserGotFocusEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Only helpers with a non-null GotFocus field can match.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnWebBrowserGotFocusDelegate != null && helper.m_OnWebBrowserGotFocusDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							// The connection point is released together with the last helper.
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnWebBrowserStatusTextChangeDelegate.
		/// </summary>
		public void add_OnWebBrowserStatusTextChange(__FenneVoControl_OnWebBrowserStatusTextChangeEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The lock keeps this test and Init from racing with a remove that is releasing
				// the point.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				// The StatusTextChange delegate alone is set on this helper.
				helper.m_OnWebBrowserStatusTextChangeDelegate = handler;
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnWebBrowserStatusTextChangeDelegate match.
		/// </summary>
		public void remove_OnWebBrowserStatusTextChange(__FenneVoControl_OnWebBrowserStatusTextChangeEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// The count covers every event, so the release decision is shared.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnWebBrowserStatusTextChangeDelegate != null && helper.m_OnWebBrowserStatusTextChangeDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						// The cookie ends just this StatusTextChange connection.
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Adds one connection for m_OnDocumentRegisterCompleteDelegate.
		/// </summary>
		public void add_OnDocumentRegisterComplete(__FenneVoControl_OnDocumentRegisterCompleteEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// Same lazy connect: Init runs only if no connection point is held.
				if (this.m_ConnectionPoint == null)
					this.Init();

				__FenneVoControl_SinkHelper helper = new __FenneVoControl_SinkHelper();
				int cookie = 0;
				this.m_ConnectionPoint.Advise(helper, out cookie);
				helper.m_dwCookie = cookie;
				helper.m_OnDocumentRegisterCompleteDelegate = handler;
				// The helper joins the shared list and counts toward keeping the connection.
				this.m_aEventSinkHelpers.Add(helper);
			}
			finally
			{
				System.Threading.Monitor.Exit(this);
			}
		}

		/// <summary>
		/// Removes the first m_OnDocumentRegisterCompleteDelegate match; the last removal of any
		/// event releases the connection point.
		/// </summary>
		public void remove_OnDocumentRegisterComplete(__FenneVoControl_OnDocumentRegisterCompleteEventHandler handler)
		{
			System.Threading.Monitor.Enter(this);
			try
			{
				// len 0 skips the loop when nothing is subscribed.
				int len = this.m_aEventSinkHelpers == null ? 0 : this.m_aEventSinkHelpers.Count;
				for (int i = 0; i < len; i++)
				{
					__FenneVoControl_SinkHelper helper = (__FenneVoControl_SinkHelper) this.m_aEventSinkHelpers[i];
					if (helper.m_OnDocumentRegisterCompleteDelegate != null && helper.m_OnDocumentRegisterCompleteDelegate.Equals(handler) == true)
					{
						this.m_aEventSinkHelpers.RemoveAt(i);
						this.m_ConnectionPoint.Unadvise(helper.m_dwCookie);
						// Example: len 1 here means this RegisterComplete helper was the last
						// subscription of any event.
						if (len <= 1)
						{
							Marshal.ReleaseComObject(this.m_ConnectionPoint);
							this.m_ConnectionPoint = null;
							this.m_aEventSinkHelpers = null;
						}
						break;
					}
				}
			}
			finally
			{
				// The lock is released on every path out of this remove.
				System.Threading.Monitor.Exit(this);
			}
		}


		/// <summary>
		/// Stores the container only; no connection point is looked up until the first add. An
		/// object that does not implement UCOMIConnectionPointContainer fails this cast with
		/// InvalidCastException.
		/// </summary>
		public __FenneVoControl_EventProvider(object container)
		{
			// A null container passes this cast, and the first add then throws
			// NullReferenceException inside Init.
			this.m_ConnectionPointContainer = (UCOMIConnectionPointContainer) container;
		}

		/// <summary>
		/// Dispose itself enters no Monitor lock before calling Cleanup.
		/// </summary>
		public void Dispose()
		{
            // Runs the finalizer's cleanup now; the next line then stops the GC from running it a
            // second time.
            this.Cleanup();
            // If Cleanup throws, the exception leaves Dispose before this call runs.
            GC.SuppressFinalize(this);
		}

		/// <summary>
		/// Source of the connection point; set once by the constructor and never cleared.
		/// </summary>
		private UCOMIConnectionPointContainer m_ConnectionPointContainer;
		/// <summary>
		/// One helper per live subscription across all events. It is null whenever
		/// m_ConnectionPoint is null.
		/// </summary>
		private System.Collections.ArrayList m_aEventSinkHelpers;
		/// <summary>
		/// Null before the first add and after the last remove; Init sets it.
		/// </summary>
		private UCOMIConnectionPoint m_ConnectionPoint;
	}


} // ObdeRio
