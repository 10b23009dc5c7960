namespace VSSPELL8Lib {
    using System.Runtime.InteropServices;

    /// <summary>
    /// The event interface of the spell checker. Its events are subscribed through the connection
    /// point (the Ax wrapper's sink and _IVSSpellEvents_SinkHelper), so it names no members.
    /// </summary>
    [ComVisible(false)]
    [TypeLibType(TypeLibTypeFlags.FHidden)]
    public interface _IVSSpellEvents_Event {
    }

    /// <summary>
    /// The coclass interface: the Guid of its default interface IVSSpell, and "new VSSpell()"
    /// creates a VSSpellClass.
    /// </summary>
    [ComImport]
    [Guid("3BBD30C1-E467-4EC9-9DC4-8A8D22E85FE0")]
    [CoClass(typeof(VSSpellClass))]
    public interface VSSpell : IVSSpell, _IVSSpellEvents_Event {
    }
}
