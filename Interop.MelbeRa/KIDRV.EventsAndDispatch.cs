/*
 * Wraps a COM component for .NET. There are three pieces: a sink object that receives COM event
 * callbacks, an event provider that turns .NET event add and remove into Advise and Unadvise on a
 * COM connection point, and COM-imported classes and interfaces whose extern members the runtime
 * forwards to the COM object. Adding a handler runs Init once if no connection point is held, then
 * creates one sink, advises it and records its cookie, delegate and list entry. A later COM
 * callback reaches that sink, which calls its one non-null delegate. Removing a handler finds the
 * first matching sink, unadvises it, and releases the connection point once no sinks are left. The
 * connection point and helper list are shared by all three events and are only touched under a
 * Monitor lock on the provider.
 */
namespace Interop.MelbeRa {
    /// <summary>
    /// ClassInterfaceType.None stops the runtime from generating a class interface for the sink, so
    /// COM sees the helper only through the _KIMeterEvents interface it implements, which is the
    /// interface the connection point calls.
    /// </summary>
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    public sealed class _KIMeterEvents_SinkHelper : _KIMeterEvents {
        
        /// <summary>
        /// Set only by the provider's NewATData add accessor, right after Advise. The NewATData
        /// remove accessor compares handlers against it, so it must keep the exact delegate the
        /// caller passed.
        /// </summary>
        public _KIMeterEvents_NewATDataEventHandler m_NewATDataDelegate;
        /// <summary>
        /// Non-null only on sinks created by the Timer add accessor. The Timer remove accessor
        /// matches on this field and skips sinks where it is null.
        /// </summary>
        public _KIMeterEvents_TimerEventHandler m_TimerDelegate;
        /// <summary>
        /// Non-null only on sinks created by the NewData add accessor. The NewData callback and the
        /// NewData remove accessor both test it for null first.
        /// </summary>
        public _KIMeterEvents_NewDataEventHandler m_NewDataDelegate;
        
        /// <summary>
        /// This holds the Advise cookie for this sink. It is zero until an add stores the value
        /// returned by Advise.
        /// </summary>
        public int m_dwCookie;
        /// <summary>
        /// With no NewATData handler on this sink, the callback returns without doing anything.
        /// That is the normal case for sinks created for Timer or NewData.
        /// </summary>
        public void NewATData(object data, int code) {
            if ((this.m_NewATDataDelegate != null)) {
                // The stored delegate may itself be a multicast delegate if the caller combined
                // handlers before adding. In that case every target runs in order, with the same
                // data and code.
                this.m_NewATDataDelegate(data, code);
                return;
            }
        }
        
        /// <summary>
        /// A null Timer delegate means this sink belongs to a different event, so the callback is
        /// ignored.
        /// </summary>
        public void Timer(int tick) {
            if ((this.m_TimerDelegate != null)) {
                // The tick value reaches the handler unchanged. The sink does no filtering or
                // conversion of its own.
                this.m_TimerDelegate(tick);
                return;
            }
        }
        
        /// <summary>
        /// A null NewData delegate means this sink belongs to a different event. The reading is
        /// then dropped for this sink, while other sinks get their own call.
        /// </summary>
        public void NewData(double reading, int code) {
            if ((this.m_NewDataDelegate != null)) {
                // The reading and code pass straight through. Each sink that holds a NewData
                // delegate makes its own call, so two added handlers get two calls for one COM
                // event.
                this.m_NewDataDelegate(reading, code);
                return;
            }
        }
        
        /// <summary>
        /// Only the event provider in this assembly creates sinks. It fills in the cookie and
        /// exactly one delegate right after Advise.
        /// </summary>
        internal _KIMeterEvents_SinkHelper() {
            // These assignments match the defaults the runtime already gives fields. They make the
            // empty state explicit: no cookie and no delegate until the provider fills them in.
            this.m_dwCookie = 0;
            this.m_NewATDataDelegate = null;
            this.m_TimerDelegate = null;
            this.m_NewDataDelegate = null;
        }
    }

    internal sealed partial class _KIMeterEvents_EventProvider : _KIMeterEvents_Event, global::System.IDisposable {
        
        /// <summary>
        /// Set once in the constructor and kept for the provider's lifetime. Only Init reads it,
        /// and it may do so more than once, each time the connection point has to be found again.
        /// </summary>
        private global::System.Runtime.InteropServices.UCOMIConnectionPointContainer m_ConnectionPointContainer;
        /// <summary>
        /// Holds the live sinks for all three events together in one list. Its Count therefore
        /// covers every event, not just the one being removed. Because ArrayList is untyped, each
        /// entry is cast back to the sink type on read.
        /// </summary>
        private global::System.Collections.ArrayList m_aEventSinkHelpers;
        /// <summary>
        /// A null value here is the provider's "not connected" state. Every add tests it to decide
        /// whether to run Init, and every remove releases and clears it when the last sink goes.
        /// </summary>
        private global::System.Runtime.InteropServices.UCOMIConnectionPoint m_ConnectionPoint;
        
        /// <summary>
        /// Called only from the add accessors, while the Monitor lock is held and m_ConnectionPoint
        /// is null. It needs the container set by the constructor.
        /// </summary>
        private void Init() {
            global::System.Runtime.InteropServices.UCOMIConnectionPoint tmpConnectionPoint = null;
            // Type.GUID returns the value of the GuidAttribute on the managed _KIMeterEvents
            // interface. That makes the looked-up connection point the one whose callbacks match
            // the sink's methods.
            global::System.Guid tmpIID = typeof(_KIMeterEvents).GUID;
            // The connection point is looked up on the container by the event interface's IID.
            // FindConnectionPoint returns it through an out parameter, which is then stored for
            // Advise and Unadvise.
            this.m_ConnectionPointContainer.FindConnectionPoint(ref tmpIID, out tmpConnectionPoint);
            // A failing FindConnectionPoint throws before this assignment, so m_ConnectionPoint
            // stays null. The next add then simply calls Init again.
            this.m_ConnectionPoint = tmpConnectionPoint;
            // A new helper list is created whenever the connection point is re-found. The last
            // remove sets the list to null, so the list only exists while a connection point is
            // held.
            this.m_aEventSinkHelpers = new global::System.Collections.ArrayList();
        }
        
        /// <summary>
        /// The add and remove accessors are written out in full, so no compiler-generated delegate
        /// field exists. The helper list is the only record of which handlers are attached.
        /// </summary>
        public event _KIMeterEvents_NewATDataEventHandler NewATData {
            add {
                // The provider instance itself is the lock, so adds and removes across all three
                // events are serialized. That keeps the connection point, the helper list and Init
                // consistent with each other.
                global::System.Threading.Monitor.Enter(this);
                try {
                    // The connection point is found lazily on the first add, or again after the
                    // last sink was removed. Init also creates a fresh helper list, so both exist
                    // before Advise is called.
                    if ((this.m_ConnectionPoint == null)) {
                        // After this call, m_ConnectionPoint and m_aEventSinkHelpers are both
                        // non-null. The lines below depend on that without checking again.
                        this.Init();
                    }
                    // One sink per added handler. No sink is shared between handlers or between
                    // events, which keeps each cookie tied to exactly one delegate.
                    _KIMeterEvents_SinkHelper tmpSinkHelper = new _KIMeterEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Each handler gets its own sink and its own Advise cookie, so three handlers
                    // mean three separate advisories on the same connection point. The cookie must
                    // be stored on the sink because Unadvise needs it when that handler is
                    // removed.
                    this.m_ConnectionPoint.Advise(tmpSinkHelper, out pdwCookie);
                    // The delegate is only assigned after Advise returns. Until then, the sink's
                    // null check makes it ignore any callback that reaches it.
                    tmpSinkHelper.m_dwCookie = pdwCookie;
                    tmpSinkHelper.m_NewATDataDelegate = value;
                    // The list only changes once Advise has succeeded. If Advise throws, the sink
                    // is never listed, so no remove will try to unadvise a cookie that was never
                    // issued.
                    this.m_aEventSinkHelpers.Add(tmpSinkHelper);
                }
                finally {
                    // The lock is released in finally, so an exception from Advise or Init does
                    // not leave other adds and removes blocked.
                    global::System.Threading.Monitor.Exit(this);
                }
            }
            remove {
                // The remove takes the same lock as every add, so it cannot run while an add is
                // between Init and adding to the list.
                global::System.Threading.Monitor.Enter(this);
                try {
                    // The count is read once. This is sound because the loop exits on the first
                    // match and never continues after RemoveAt. While no sink is held the list is
                    // null, the count is 0 and the remove does nothing.
                    int helperCount = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                    int helperIndex = 0;
                    // Example with list [A: NewATData h1, B: Timer h2, C: NewATData h1]. Removing
                    // h1 reads count 3 and matches A at index 0. A is removed and unadvised, and
                    // since 3 is more than 1 the loop breaks, leaving [B, C]. Removing h1 again
                    // reads count 2, skips B, matches C at index 1 and leaves [B].
                    for (
                    ; (helperIndex < helperCount); 
                    ) {
                        // The cast cannot fail for entries added by this class, since the add
                        // accessors only ever insert sink helpers.
                        _KIMeterEvents_SinkHelper tmpSinkHelper = ((_KIMeterEvents_SinkHelper)(this.m_aEventSinkHelpers[helperIndex]));
                        // Matching uses delegate equality, so the first sink whose NewATData
                        // delegate equals the given handler is removed. If the same handler was
                        // added twice, each remove call unadvises only one of its sinks.
                        if (((tmpSinkHelper.m_NewATDataDelegate != null) 
                                    && tmpSinkHelper.m_NewATDataDelegate.Equals(value))) {
                            // The helper leaves the list before Unadvise is called. The loop
                            // breaks right after, so the stale helperCount is never used to index
                            // the shortened list.
                            this.m_aEventSinkHelpers.RemoveAt(helperIndex);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Once the removed sink was the only one left (a count of 1 before
                            // removal), the connection point is released and both fields are
                            // cleared. The next add then calls Init again and re-advises from
                            // scratch. With two or more sinks, the loop stops after the first
                            // match, so the connection stays open for the others.
                            if ((helperCount > 1)) {
                                break;
                            }
                            // The count tested above covers sinks of all three events. This
                            // release only happens when the list held exactly one sink of any
                            // kind, so Timer or NewData sinks keep the connection point alive
                            // after the last NewATData handler is gone.
                            global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                        // The index only moves forward on a non-match. A handler that is not found
                        // lets the loop run to helperCount and exit with no state changed.
                        helperIndex = (helperIndex + 1);
                    }
                }
                finally {
                    global::System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Shares the connection point, helper list and lock with the other two events. A Timer
        /// sink counts toward the teardown test in every remove accessor.
        /// </summary>
        public event _KIMeterEvents_TimerEventHandler Timer {
            add {
                // Locking on the provider instance means an outside caller that also locks on this
                // object would block every add and remove here.
                global::System.Threading.Monitor.Enter(this);
                try {
                    if ((this.m_ConnectionPoint == null)) {
                        // On the first Timer add, or after the last sink of any event was removed,
                        // this finds the connection point again and starts an empty helper list.
                        this.Init();
                    }
                    _KIMeterEvents_SinkHelper tmpSinkHelper = new _KIMeterEvents_SinkHelper();
                    int pdwCookie = 0;
                    // Each Timer handler gets a separate sink and cookie. The sink only forwards
                    // the Timer callback, and its other two callbacks do nothing because their
                    // delegates stay null.
                    this.m_ConnectionPoint.Advise(tmpSinkHelper, out pdwCookie);
                    tmpSinkHelper.m_dwCookie = pdwCookie;
                    // This sink's NewATData and NewData delegates stay null, so it ignores those
                    // callbacks even though COM delivers every event on the interface to every
                    // advised sink.
                    tmpSinkHelper.m_TimerDelegate = value;
                    // Timer sinks sit in the same list as the other events' sinks, in the order
                    // they were added.
                    this.m_aEventSinkHelpers.Add(tmpSinkHelper);
                }
                finally {
                    global::System.Threading.Monitor.Exit(this);
                }
            }
            remove {
                global::System.Threading.Monitor.Enter(this);
                try {
                    // While nothing is attached the list is null, so the count is 0 and the loop
                    // body never runs.
                    int helperCount = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                    int helperIndex = 0;
                    for (
                    ; (helperIndex < helperCount); 
                    ) {
                        // Sinks from the NewATData and NewData events are read here too, but their
                        // null Timer field fails the test below.
                        _KIMeterEvents_SinkHelper tmpSinkHelper = ((_KIMeterEvents_SinkHelper)(this.m_aEventSinkHelpers[helperIndex]));
                        // The first sink whose Timer delegate equals the handler is the one
                        // removed. Sinks created for other events leave this field null, so they
                        // never match.
                        if (((tmpSinkHelper.m_TimerDelegate != null) 
                                    && tmpSinkHelper.m_TimerDelegate.Equals(value))) {
                            // The helper is removed from the list before Unadvise, and the loop
                            // exits at once, so the index is not advanced past the removed entry.
                            this.m_aEventSinkHelpers.RemoveAt(helperIndex);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // With two or more sinks, only the first matching sink is dropped and
                            // the connection point stays advised. Only removing the sole remaining
                            // sink tears down the COM connection.
                            if ((helperCount > 1)) {
                                break;
                            }
                            // Reached only when the list held a single sink before RemoveAt, so
                            // the list is now empty and the COM wrapper for the connection point
                            // is no longer needed.
                            global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                        // Non-matching sinks, including all sinks of other events, are stepped
                        // over one at a time.
                        helperIndex = (helperIndex + 1);
                    }
                }
                finally {
                    global::System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// Handlers are matched by delegate equality. A caller must pass an equal delegate to
        /// remove, not just any delegate to the same kind of method.
        /// </summary>
        public event _KIMeterEvents_NewDataEventHandler NewData {
            add {
                global::System.Threading.Monitor.Enter(this);
                try {
                    if ((this.m_ConnectionPoint == null)) {
                        // Init runs at most once per connected period, because it is only reached
                        // while m_ConnectionPoint is null.
                        this.Init();
                    }
                    _KIMeterEvents_SinkHelper tmpSinkHelper = new _KIMeterEvents_SinkHelper();
                    int pdwCookie = 0;
                    // The cookie returned by Advise is kept on this sink. Removing the handler
                    // later depends on passing that exact value to Unadvise.
                    this.m_ConnectionPoint.Advise(tmpSinkHelper, out pdwCookie);
                    tmpSinkHelper.m_dwCookie = pdwCookie;
                    // This is the only field set on the new sink apart from the cookie, so this
                    // sink reacts only to the NewData callback.
                    tmpSinkHelper.m_NewDataDelegate = value;
                    // After this the sink is reachable by the NewData remove accessor, which walks
                    // this list in insertion order.
                    this.m_aEventSinkHelpers.Add(tmpSinkHelper);
                }
                finally {
                    global::System.Threading.Monitor.Exit(this);
                }
            }
            remove {
                global::System.Threading.Monitor.Enter(this);
                try {
                    // The count is fixed before the walk. The loop never continues after a
                    // RemoveAt, so it never runs past the shortened list.
                    int helperCount = ((this.m_aEventSinkHelpers == null) ? 0 : this.m_aEventSinkHelpers.Count);
                    int helperIndex = 0;
                    for (
                    ; (helperIndex < helperCount); 
                    ) {
                        _KIMeterEvents_SinkHelper tmpSinkHelper = ((_KIMeterEvents_SinkHelper)(this.m_aEventSinkHelpers[helperIndex]));
                        // The first sink whose NewData delegate equals the handler is the one
                        // removed. A handler that was never added matches nothing, and the call
                        // changes no state.
                        if (((tmpSinkHelper.m_NewDataDelegate != null) 
                                    && tmpSinkHelper.m_NewDataDelegate.Equals(value))) {
                            // The helper is removed before Unadvise is called, and the loop breaks
                            // immediately after, so the cached count never walks past the list
                            // end.
                            this.m_aEventSinkHelpers.RemoveAt(helperIndex);
                            this.m_ConnectionPoint.Unadvise(tmpSinkHelper.m_dwCookie);
                            // Removing the last sink releases the connection point and nulls the
                            // helper list, so the provider goes back to its pre-Init state. A
                            // later add then re-runs Init.
                            if ((helperCount > 1)) {
                                break;
                            }
                            // Releasing here, while still under the lock, keeps an add from seeing
                            // a released but non-null connection point.
                            global::System.Runtime.InteropServices.Marshal.ReleaseComObject(this.m_ConnectionPoint);
                            this.m_ConnectionPoint = null;
                            this.m_aEventSinkHelpers = null;
                            break;
                        }
                        // Reached only for non-matching sinks. When a sink matches, the loop
                        // always leaves through one of the breaks above.
                        helperIndex = (helperIndex + 1);
                    }
                }
                finally {
                    global::System.Threading.Monitor.Exit(this);
                }
            }
        }
        
        /// <summary>
        /// The container object is cast to UCOMIConnectionPointContainer here. An object that does
        /// not implement that interface fails at construction rather than at the first event add.
        /// </summary>
        public _KIMeterEvents_EventProvider(object container) {
            // No connection point is looked up here. That waits until the first handler is added,
            // so building a provider has no COM event side effects.
            this.m_ConnectionPointContainer = ((global::System.Runtime.InteropServices.UCOMIConnectionPointContainer)(container));
        }
        
        /// <summary>
        /// Finalize runs first and the finalizer is then suppressed, so the cleanup runs at most
        /// once through this path.
        /// </summary>
        public void Dispose() {
            this.Finalize();
            global::System.GC.SuppressFinalize(this);
        }
    }
    
    
    /// <summary>
    /// ComImport with a GuidAttribute makes new ConnHolderClass() create the COM object with that
    /// class id, which FCanCreate marks as creatable. The extern members have no managed body: the
    /// runtime routes each one to the COM object.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.GuidAttribute("28520842-3C07-11D5-8F09-525405F8C08A")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class ConnHolderClass : IConnHolder, ConnHolder {
        
        /// <summary>
        /// DispId 1 matches IConnHolder.Link, so the class method and the interface method name the
        /// same COM member. Callers that omit arguments get Port 1 and Speed 9600, built into the
        /// call site.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern bool Link([global::System.Runtime.InteropServices.InAttribute()] short Port = 1, [global::System.Runtime.InteropServices.InAttribute()] int Speed = 9600);
        
        /// <summary>
        /// Takes the same parameters and defaults as Link but returns a short instead of a bool.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern short AutoLink([global::System.Runtime.InteropServices.InAttribute()] short Port = 1, [global::System.Runtime.InteropServices.InAttribute()] int Speed = 9600);
        
        /// <summary>
        /// When bReset is left out, false is passed.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern void UnLink([global::System.Runtime.InteropServices.InAttribute()] bool bReset = false);
        
        /// <summary>
        /// The COM BSTR result is copied into a managed string by the marshaler.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string PortName();
        
        /// <summary>
        /// Returns a short with no parameters; the value comes straight from the COM object.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(5)]
        public virtual extern short PortId();
        
        /// <summary>
        /// Returns an int with no parameters, with no conversion on the managed side.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(6)]
        public virtual extern int PortSpeed();
        
        /// <summary>
        /// Returns a bool read from the COM object on each call, with no caching here.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(7)]
        public virtual extern bool LinkState();
    }
    
    /// <summary>
    /// Creatable COM class for the IErrMsgs members. Like ConnHolderClass, it has no managed logic
    /// and every call goes to the COM object.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.GuidAttribute("3105AFEF-B814-11D4-8F09-525405F8C08A")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    public class ErrMsgsClass : IErrMsgs, ErrMsgs {
        
        /// <summary>
        /// Only a bool comes back for the given MsgNo. This method returns no text itself.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        public virtual extern bool GetMessage([global::System.Runtime.InteropServices.InAttribute()] int MsgNo);
        
        /// <summary>
        /// An int count with no parameters, taken from the COM object.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        public virtual extern int PartCount();
        
        /// <summary>
        /// The part is returned as a BSTR and marshaled to a managed string for the given n.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        public virtual extern string Part([global::System.Runtime.InteropServices.InAttribute()] int n);
    }
    
    /// <summary>
    /// A ComImport interface without an InterfaceTypeAttribute is treated as dual. Its vtable slots
    /// follow declaration order, so reordering these members breaks early-bound calls even when the
    /// DispIds stay correct.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("D8F3BBF0-292A-4903-BE34-1E6FE505DA6A")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual)]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public interface IConnHolder {
        
        /// <summary>
        /// DispId 1 with defaults Port 1 and Speed 9600, the same signature as
        /// ConnHolderClass.Link.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        bool Link([global::System.Runtime.InteropServices.InAttribute()] short Port = 1, [global::System.Runtime.InteropServices.InAttribute()] int Speed = 9600);
        
        /// <summary>
        /// DispId 2, returning short, with the same defaults as Link.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        short AutoLink([global::System.Runtime.InteropServices.InAttribute()] short Port = 1, [global::System.Runtime.InteropServices.InAttribute()] int Speed = 9600);
        
        /// <summary>
        /// DispId 3. bReset defaults to false.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        void UnLink([global::System.Runtime.InteropServices.InAttribute()] bool bReset = false);
        
        /// <summary>
        /// DispId 4. The BSTR result is marshaled to a string.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        string PortName();
        
        /// <summary>
        /// DispId 5, returning a short.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(5)]
        short PortId();
        
        /// <summary>
        /// DispId 6, returning an int.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(6)]
        int PortSpeed();
        
        /// <summary>
        /// DispId 7, returning a bool.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(7)]
        bool LinkState();
    }
    
    /// <summary>
    /// Dual interface behind ErrMsgsClass. Its DispIds start at 2 and must stay in step with the
    /// class declarations.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("1AC6A0E9-0593-42EC-BA4A-51ED33A6C8DB")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual)]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public interface IErrMsgs {
        
        /// <summary>
        /// DispId 2, taking an int MsgNo and returning a bool.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2)]
        bool GetMessage([global::System.Runtime.InteropServices.InAttribute()] int MsgNo);
        
        /// <summary>
        /// DispId 3, returning an int.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(3)]
        int PartCount();
        
        /// <summary>
        /// DispId 4. Takes an int index n and returns a BSTR marshaled to a string.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        string Part([global::System.Runtime.InteropServices.InAttribute()] int n);
    }
    
    /// <summary>
    /// Dual interface with a single member, implemented by KIATDataClass.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("F55C857F-2520-41D1-A54D-75E5D345959B")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual)]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public interface IKIATData {
        
        /// <summary>
        /// DispId 1, taking no arguments and returning a bool.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        bool GetCurrent();
    }
    
    /// <summary>
    /// Every getter here is a plain method marked SpecialName, so C# callers call get_X(n) directly
    /// rather than using property syntax. Most take a short index that defaults to 0.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("C751B5DD-9AD3-42DB-853B-A2B991C779E2")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual)]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public interface IKIMemData {
        
        /// <summary>
        /// DispId 4. Omitting n passes 0.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(4)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        double get_SourcePower([global::System.Runtime.InteropServices.InAttribute()] short n = 0);
        
        /// <summary>
        /// DispId 5, returning a double for index n.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(5)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        double get_MeterReading([global::System.Runtime.InteropServices.InAttribute()] short n = 0);
        
        /// <summary>
        /// DispId 6, with the same index default as the getters around it.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(6)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        double get_MeterRef([global::System.Runtime.InteropServices.InAttribute()] short n = 0);
        
        /// <summary>
        /// DispId 7. Unlike its neighbours it returns an int rather than a double.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(7)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        int get_Modulation([global::System.Runtime.InteropServices.InAttribute()] short n = 0);
        
        /// <summary>
        /// DispId 9. There is no member at DispId 8 in this interface.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(9)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        double get_ReturnLoss([global::System.Runtime.InteropServices.InAttribute()] short n = 0);
        
        /// <summary>
        /// DispId 10, returning a double.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(10)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        double get_Offset([global::System.Runtime.InteropServices.InAttribute()] short n = 0);
        
        /// <summary>
        /// DispId 13. Unlike the others, n has no default and no InAttribute, so callers must
        /// always supply it. A by-value short is marshaled in only either way.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(13)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        short get_Direction(short n);
        
        /// <summary>
        /// DispId 14, returning a double with index default 0.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(14)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        double get_RemoteMeterReading([global::System.Runtime.InteropServices.InAttribute()] short n = 0);
        
        /// <summary>
        /// DispId 15, returning a double.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(15)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        double get_RemoteMeterRef([global::System.Runtime.InteropServices.InAttribute()] short n = 0);
        
        /// <summary>
        /// DispId 16, the highest DispId declared in this interface.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(16)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        double get_RemoteReturnLoss([global::System.Runtime.InteropServices.InAttribute()] short n = 0);
    }
    
    /// <summary>
    /// Dual interface mixing property-style getters (SpecialName) with methods at DispIds 1000 and
    /// up. Vtable order follows the declarations, so the order below must be kept.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("FEC8D200-7E54-49A0-A548-F6BF4220F52F")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual)]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public interface IKIMeter {
        
        /// <summary>
        /// The getter returns a double while the setter takes an int. Both share DispId 7 as one
        /// property.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(7)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        double get_Modulation();
        
        /// <summary>
        /// Shares DispId 7 with get_Modulation as the setter half of the same property, taking an
        /// int.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(7)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        void set_Modulation([global::System.Runtime.InteropServices.InAttribute()] int pVal);
        
        /// <summary>
        /// DispId 16. The index is passed in and a BSTR comes back as a string.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(16)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_MemTranslateToNumber([global::System.Runtime.InteropServices.InAttribute()] int loc_index);
        
        /// <summary>
        /// DispId 17. Takes three inputs and returns an int. Both bool arguments are required
        /// because they have no defaults.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(17)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        int get_MemTranslateToIndex([global::System.Runtime.InteropServices.InAttribute()] int mem_no, [global::System.Runtime.InteropServices.InAttribute()] bool bID, [global::System.Runtime.InteropServices.InAttribute()] bool bMem);
        
        /// <summary>
        /// DispId 21. Returns a double, and bReread is a short that defaults to 0, not a bool.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(21)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        double get_LocalSerialNo([global::System.Runtime.InteropServices.InAttribute()] short bReread = 0);
        
        /// <summary>
        /// Returns void here, while IConnHolder.Link returns bool. The same name means different
        /// signatures on different interfaces.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1000)]
        void Link([global::System.Runtime.InteropServices.InAttribute()] short ComPort = 1, [global::System.Runtime.InteropServices.InAttribute()] int Speed = 9600);
        
        /// <summary>
        /// DispId 1001. No arguments and no result.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1001)]
        void WavelengthUp();
        
        /// <summary>
        /// DispId 1002, the counterpart of WavelengthUp, with no arguments.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1002)]
        void WavelengthDown();
        
        /// <summary>
        /// DispId 1003. ResetMeter defaults to false.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1003)]
        void UnLink([global::System.Runtime.InteropServices.InAttribute()] bool ResetMeter = false);
        
        /// <summary>
        /// DispId 1004. No arguments and no result.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1004)]
        void DoMap();
        
        /// <summary>
        /// DispId 1005. No arguments and no result.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1005)]
        void SaveToMem();
        
        /// <summary>
        /// DispId 1006, returning a short, with the same defaults as Link.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1006)]
        short AutoLink([global::System.Runtime.InteropServices.InAttribute()] short Port = 1, [global::System.Runtime.InteropServices.InAttribute()] int Speed = 9600);
        
        /// <summary>
        /// The COM result is marshaled as an IDispatch pointer and exposed as object. Callers
        /// either cast it to a known interface or use late binding.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1007)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object get_AutoTest2WayInfo(int WavelengthId);
        
        /// <summary>
        /// DispId 1008, paired with get_AutoTest2WayInfo at 1007. It also returns an IDispatch
        /// object for the given WavelengthId.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1008)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object get_AutoTest2WayData(int WavelengthId);
        
        /// <summary>
        /// Unlike the getters around it, this one has no SpecialNameAttribute. It is still called
        /// as an ordinary method with WavelengthId defaulting to 0.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(27)]
        double get_Wavelength([global::System.Runtime.InteropServices.InAttribute()] int WavelengthId = 0);
        
        /// <summary>
        /// DispId 31. Same parameter and default as get_Wavelength.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(31)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        double get_DeviceWavelength([global::System.Runtime.InteropServices.InAttribute()] int WavelengthId = 0);
    }
    
    /// <summary>
    /// Repeats part of IKIMeter's members and DispIds, but as a separate interface with its own
    /// GUID. A call through one interface is not interchangeable with the other at the vtable
    /// level.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("2B3FAC6B-BECE-49E7-BB17-0119A768D7B8")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual)]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public interface IKIMeterCtl {
        
        /// <summary>
        /// DispId 16, the same as on IKIMeter. Here the parameter has no InAttribute, which changes
        /// nothing for a by-value int.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(16)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.BStr)]
        string get_MemTranslateToNumber(int loc_index);
        
        /// <summary>
        /// DispId 17, with all three arguments required, as on IKIMeter.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(17)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        int get_MemTranslateToIndex(int mem_no, bool bID, bool bMem);
        
        /// <summary>
        /// DispId 2007 here, while the same-named getter on IKIMeter uses 1007. Late-bound callers
        /// must use the id of the interface they hold.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(2007)]
        [global::System.Runtime.CompilerServices.SpecialNameAttribute()]
        [return: global::System.Runtime.InteropServices.MarshalAsAttribute(global::System.Runtime.InteropServices.UnmanagedType.IDispatch)]
        object get_AutoTest2WayInfo(int WavelengthId);
        
        /// <summary>
        /// DispId 1000. Same defaults as IKIMeter.Link and also returns void.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1000)]
        void Link([global::System.Runtime.InteropServices.InAttribute()] short ComPort = 1, [global::System.Runtime.InteropServices.InAttribute()] int Speed = 9600);
        
        /// <summary>
        /// DispId 1001, matching IKIMeter.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1001)]
        void WavelengthUp();
        
        /// <summary>
        /// DispId 1002, matching IKIMeter.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1002)]
        void WavelengthDown();
        
        /// <summary>
        /// DispId 1003. ResetMeter defaults to false.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1003)]
        void UnLink([global::System.Runtime.InteropServices.InAttribute()] bool ResetMeter = false);
        
        /// <summary>
        /// DispId 1004. No arguments and no result.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1004)]
        void DoMap();
        
        /// <summary>
        /// DispId 1005. No arguments and no result.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1005)]
        void SaveToMem();
        
        /// <summary>
        /// DispId 1006, returning a short.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1006)]
        short AutoLink([global::System.Runtime.InteropServices.InAttribute()] short Port = 1, [global::System.Runtime.InteropServices.InAttribute()] int Speed = 9600);
    }
    
    /// <summary>
    /// Only three members. UnLink and AutoLink sit at DispIds 1001 and 1002, which differ from the
    /// ids those names have on IKIMeter and IKIMeterCtl.
    /// </summary>
    [global::System.Runtime.InteropServices.GuidAttribute("FBCA64CF-2208-44EA-8775-2C9CB38FEFC4")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | global::System.Runtime.InteropServices.TypeLibTypeFlags.FDual)]
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    public interface IKISource {
        
        /// <summary>
        /// DispId 1000. Same defaults as the other Link declarations, returning void.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1000)]
        void Link([global::System.Runtime.InteropServices.InAttribute()] short ComPort = 1, [global::System.Runtime.InteropServices.InAttribute()] int Speed = 9600);
        
        /// <summary>
        /// DispId 1001 here, where IKIMeter uses 1001 for WavelengthUp.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1001)]
        void UnLink([global::System.Runtime.InteropServices.InAttribute()] bool ResetMeter = false);
        
        /// <summary>
        /// DispId 1002, returning a short, with Port 1 and Speed 9600 as defaults.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1002)]
        short AutoLink([global::System.Runtime.InteropServices.InAttribute()] short Port = 1, [global::System.Runtime.InteropServices.InAttribute()] int Speed = 9600);
    }
    
    /// <summary>
    /// Creatable COM class for IKIATData. Constructing it creates the COM object with the class id
    /// in its GuidAttribute.
    /// </summary>
    [global::System.Runtime.InteropServices.ComImportAttribute()]
    [global::System.Runtime.InteropServices.ClassInterfaceAttribute(global::System.Runtime.InteropServices.ClassInterfaceType.None)]
    [global::System.Runtime.InteropServices.GuidAttribute("9CEABAE2-097C-11D3-BFBB-444553540000")]
    [global::System.Runtime.InteropServices.TypeLibTypeAttribute(global::System.Runtime.InteropServices.TypeLibTypeFlags.FCanCreate)]
    public class KIATDataClass : IKIATData, KIATData {
        
        /// <summary>
        /// DispId 1, matching IKIATData.GetCurrent. The runtime forwards the call and returns the
        /// COM object's bool.
        /// </summary>
        [global::System.Runtime.CompilerServices.MethodImplAttribute(global::System.Runtime.CompilerServices.MethodImplOptions.InternalCall)]
        [global::System.Runtime.InteropServices.DispIdAttribute(1)]
        public virtual extern bool GetCurrent();
    }
}
