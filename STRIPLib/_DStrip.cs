/*
 * Declares a COM dispatch interface and the members managed code calls on it. Methods take a short
 * Index with X/Y doubles or arrays, clear data, add stamps and symbols with BSTR text, read and
 * write double values keyed by a short VariableID, redraw, print to a device context and
 * configure. The runtime routes every call through IDispatch::Invoke, so the DispId on each
 * member, not its .NET name or its position, selects what the COM object runs. Each value that can
 * be both read and written appears as a get_/set_ pair sharing one DispId. No body exists in
 * managed code; the runtime supplies each call.
 */
namespace STRIPLib
{
    /// <summary>
    /// ComImport with this Guid tells the runtime the interface already exists in COM under that
    /// IID. InterfaceIsIDispatch makes every call late-bound through IDispatch::Invoke rather than
    /// a vtable slot, which is why the DispIds below carry the binding. FHidden in the type-library
    /// flags hides the interface from object browsers but leaves it callable.
    /// </summary>
    [System.Runtime.InteropServices.ComImport, System.Runtime.InteropServices.Guid("5E7839C1-922F-11D0-B597-00A024A63F06"), System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsIDispatch), System.Runtime.InteropServices.TypeLibType(System.Runtime.InteropServices.TypeLibTypeFlags.FDispatchable | System.Runtime.InteropServices.TypeLibTypeFlags.FHidden)]
    public interface _DStrip
    {
        /// <summary>
        /// Index is a 16-bit short, so a caller holding an int must narrow it to the range -32768
        /// to 32767 before the call compiles. X and Y travel as 8-byte doubles with nothing
        /// converted on the way.
        /// </summary>
        [System.Runtime.InteropServices.DispId(125), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void AddXY(short Index, double X, double Y);
        /// <summary>
        /// Only Y crosses the call for the indexed entry. No X is sent, so any X paired with this
        /// value is chosen inside the COM object.
        /// </summary>
        [System.Runtime.InteropServices.DispId(126), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void AddY(short Index, double Y);
        [System.Runtime.InteropServices.DispId(127), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void ClearAll();
        /// <summary>
        /// UnmanagedType.Struct marshals Array as a VARIANT, and ref makes it a by-reference
        /// VARIANT. A managed array is therefore wrapped as a SAFEARRAY, and any value the COM
        /// object writes back replaces the caller's variable after the call. C# also requires the
        /// argument to be an assignable variable.
        /// </summary>
        [System.Runtime.InteropServices.DispId(128), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void AddYArray(short Index, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Array);
        /// <summary>
        /// Same by-reference VARIANT marshalling as AddYArray. Only the DispId separates the two
        /// members, so swapping their DispId attributes would silently route each call to the other
        /// entry.
        /// </summary>
        [System.Runtime.InteropServices.DispId(129), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void AddXYArray(short Index, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] ref object Array);
        /// <summary>
        /// Identifies its target by a short VariableID rather than the Index taken by the Add
        /// methods. ClearTrack below uses a third short key, TrackID.
        /// </summary>
        [System.Runtime.InteropServices.DispId(130), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void ClearVariable(short VariableID);
        [System.Runtime.InteropServices.DispId(131), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void ClearTrack(short TrackID);
        [System.Runtime.InteropServices.DispId(132), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void ClearStamps();
        /// <summary>
        /// Text is marshalled as a BSTR, so a managed null string reaches the COM object as a null
        /// BSTR. Y is a double.
        /// </summary>
        [System.Runtime.InteropServices.DispId(133), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void AddStamp(double Y, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Text);
        [System.Runtime.InteropServices.DispId(134), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void AddSymbol(double Y);
        [System.Runtime.InteropServices.DispId(135), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void ShowPropertyPage();
        /// <summary>
        /// This get_ and the set_ after it share DispId 145. IDispatch::Invoke tells them apart
        /// only by the DISPATCH_PROPERTYGET or DISPATCH_PROPERTYPUT flag, so both must keep the
        /// same number. VariableID makes this an indexed property, and the set form passes the new
        /// value as p1 after it.
        /// </summary>
        [System.Runtime.InteropServices.DispId(145), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.R8)]
        double get_VariableVisibleMax(short VariableID);
        [System.Runtime.InteropServices.DispId(145), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void set_VariableVisibleMax(short VariableID, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.R8)] double p1);
        [System.Runtime.InteropServices.DispId(146), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.R8)]
        double get_VariableVisibleMin(short VariableID);
        [System.Runtime.InteropServices.DispId(146), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void set_VariableVisibleMin(short VariableID, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.R8)] double p1);
        [System.Runtime.InteropServices.DispId(147), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.R8)]
        double get_VariableVisibleAvg(short VariableID);
        [System.Runtime.InteropServices.DispId(147), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void set_VariableVisibleAvg(short VariableID, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.R8)] double p1);
        /// <summary>
        /// The next three pairs repeat the shared-DispId pattern under 148, 149 and 150. Each has
        /// its own number, so reading or writing one never touches the Visible pairs above.
        /// </summary>
        [System.Runtime.InteropServices.DispId(148), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.R8)]
        double get_VariableMax(short VariableID);
        [System.Runtime.InteropServices.DispId(148), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void set_VariableMax(short VariableID, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.R8)] double p1);
        [System.Runtime.InteropServices.DispId(149), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.R8)]
        double get_VariableMin(short VariableID);
        [System.Runtime.InteropServices.DispId(149), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void set_VariableMin(short VariableID, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.R8)] double p1);
        [System.Runtime.InteropServices.DispId(150), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.R8)]
        double get_VariableAvg(short VariableID);
        [System.Runtime.InteropServices.DispId(150), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void set_VariableAvg(short VariableID, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.R8)] double p1);
        /// <summary>
        /// Redraw and RedrawStatic take no arguments, so the COM object decides from its own state
        /// what to repaint. Only DispIds 136 and 137 distinguish them.
        /// </summary>
        [System.Runtime.InteropServices.DispId(136), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void Redraw();
        [System.Runtime.InteropServices.DispId(137), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void RedrawStatic();
        /// <summary>
        /// Adds an explicit X beside the Y and BSTR text that AddStamp takes.
        /// </summary>
        [System.Runtime.InteropServices.DispId(138), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void AddStampXY(double X, double Y, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string Text);
        /// <summary>
        /// Stands to AddSymbol as AddStampXY stands to AddStamp: the same call with an X added
        /// first.
        /// </summary>
        [System.Runtime.InteropServices.DispId(139), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void AddSymbolXY(double X, double Y);
        /// <summary>
        /// hDC is a device-context handle carried as a 32-bit int under the stdole.OLE_HANDLE
        /// alias. The offsets and size are doubles in whatever units the COM object applies. For
        /// example, OffsetX 0, OffsetY 0, Width 100, Height 50 names a 100 by 50 area starting at
        /// the offset origin.
        /// </summary>
        [System.Runtime.InteropServices.DispId(140), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void PrintArea([System.Runtime.InteropServices.ComAliasName("stdole.OLE_HANDLE")] int hDC, double OffsetX, double OffsetY, double Width, double Height);
        /// <summary>
        /// ClearBefore and ClearAfter take a single double X and no Index or VariableID, so neither
        /// call names an individual entry.
        /// </summary>
        [System.Runtime.InteropServices.DispId(141), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void ClearBefore(double X);
        [System.Runtime.InteropServices.DispId(142), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void ClearAfter(double X);
        /// <summary>
        /// DisplayMax comes before DisplayMin. SetDisplay(0, 100) therefore passes 0 as the maximum
        /// and 100 as the minimum.
        /// </summary>
        [System.Runtime.InteropServices.DispId(143), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void SetDisplay(double DisplayMax, double DisplayMin);
        /// <summary>
        /// The two standard-deviation pairs use DispIds 151 and 152, each shared by its get_ and
        /// set_ form like the other value pairs.
        /// </summary>
        [System.Runtime.InteropServices.DispId(151), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.R8)]
        double get_VariableVisibleStdDev(short VariableID);
        [System.Runtime.InteropServices.DispId(151), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void set_VariableVisibleStdDev(short VariableID, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.R8)] double p1);
        [System.Runtime.InteropServices.DispId(152), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.R8)]
        double get_VariableStdDev(short VariableID);
        [System.Runtime.InteropServices.DispId(152), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void set_VariableStdDev(short VariableID, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.R8)] double p1);
        /// <summary>
        /// Has the same signature as AddXY, so only DispId 199 routes the call to a different
        /// member.
        /// </summary>
        [System.Runtime.InteropServices.DispId(199), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void AddXYNoSort(short Index, double X, double Y);
        /// <summary>
        /// Returns an IUnknown, marshalled into a managed runtime callable wrapper. The caller must
        /// cast it to a COM interface before calling anything on it. TypeLibFunc FHidden hides it
        /// in type-library browsers without blocking the call.
        /// </summary>
        [System.Runtime.InteropServices.DispId(200), System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        [return: System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.IUnknown)]
        object GetClass();
        /// <summary>
        /// DispId -552 is the standard DISPID_ABOUTBOX number, rather than one of this interface's
        /// own numbers from 125 upward.
        /// </summary>
        [System.Runtime.InteropServices.DispId(-552), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void AboutBox();
        /// <summary>
        /// Both arguments are BSTRs, ConfigName first and ConfigFile second. Because both are
        /// strings, passing them in swapped order still compiles.
        /// </summary>
        [System.Runtime.InteropServices.DispId(202), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void SetConfigurationEx([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ConfigName, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.BStr)] string ConfigFile);
        /// <summary>
        /// bufferSize is a 32-bit int, wider than the short indices and IDs used by the other
        /// members.
        /// </summary>
        [System.Runtime.InteropServices.DispId(203), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void SetStampBufferMax(int bufferSize);
        /// <summary>
        /// Hidden from type-library browsers like GetClass. iValue is a 32-bit int passed by value.
        /// </summary>
        [System.Runtime.InteropServices.DispId(204), System.Runtime.InteropServices.TypeLibFunc(System.Runtime.InteropServices.TypeLibFuncFlags.FHidden), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void SetUserValue(int iValue);
        /// <summary>
        /// Unlike AddYArray, Array is a VARIANT passed by value, so the COM object cannot hand a
        /// replacement back to the caller. The argument can also be any expression rather than an
        /// assignable variable.
        /// </summary>
        [System.Runtime.InteropServices.DispId(205), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void AddYArrayV(short Index, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Array);
        /// <summary>
        /// By-value counterpart of AddXYArray, with the same difference from its ref form as
        /// AddYArrayV has from AddYArray.
        /// </summary>
        [System.Runtime.InteropServices.DispId(206), System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.PreserveSig | System.Runtime.CompilerServices.MethodImplOptions.InternalCall, MethodCodeType=System.Runtime.CompilerServices.MethodCodeType.Runtime)]
        void AddXYArrayV(short Index, [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.Struct)] object Array);
    }
}
