/*
 * Declares the managed view of a COM joystick control. JKJoystickClass is the creatable class,
 * _JKJoystick carries its callable methods, and __JKJoystick is the dispatch interface the control
 * calls back on for its four events. __JKJoystick_Event exposes those callbacks as .NET events,
 * and the runtime routes add and remove through __JKJoystick_EventProvider. Incoming calls land on
 * __JKJoystick_SinkHelper, which forwards each one to the matching delegate field when that field
 * is set.
 */
namespace MeldaTor
{
	using System;
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;

	/// <summary>
	/// Receives the control's event calls through __JKJoystick. Each method checks only its own
	/// delegate, so a call for an event with no handler attached does nothing.
	/// </summary>
	[TypeLibType(TypeLibTypeFlags.FHidden)]
	[ClassInterface(ClassInterfaceType.None)]
	public sealed class __JKJoystick_SinkHelper : __JKJoystick
	{
		public __JKJoystick_CoolieChangedEventHandler  m_CoolieChangedDelegate;
		public __JKJoystick_PosChangeEventHandler  m_PosChangeDelegate;
		public __JKJoystick_ButtonReleasedEventHandler  m_ButtonReleasedDelegate;
		public __JKJoystick_ButtonPressedEventHandler  m_ButtonPressedDelegate;
		/// <summary>
		/// Set to zero in the constructor; nothing in this type changes it afterward.
		/// </summary>
		public int m_dwCookie;

		public void CoolieChanged([In, Out] ref short NewCoolie)
		{
			if (m_CoolieChangedDelegate != null)
				m_CoolieChangedDelegate(ref NewCoolie);
		}

		/// <summary>
		/// All four values are passed by reference, so a delegate can alter them before they go
		/// back to the control.
		/// </summary>
		public void PosChange([In, Out] ref int NewX, [In, Out] ref int NewY, [In, Out] ref int NewThrottle, [In, Out] ref int NewRudder)
		{
			if (m_PosChangeDelegate != null)
				m_PosChangeDelegate(ref NewX, ref NewY, ref NewThrottle, ref NewRudder);
		}

		/// <summary>
		/// ID is forwarded as received; any change the handler makes is written back to the caller.
		/// </summary>
		public void ButtonReleased([In, Out] ref short ID)
		{
			if (m_ButtonReleasedDelegate != null)
				m_ButtonReleasedDelegate(ref ID);
		}

		public void ButtonPressed([In, Out] ref short ID)
		{
			if (m_ButtonPressedDelegate != null)
				m_ButtonPressedDelegate(ref ID);
		}

		/// <summary>
		/// Only code in this assembly can create a sink. Every delegate starts null, so no call is
		/// forwarded until a field is assigned.
		/// </summary>
		internal __JKJoystick_SinkHelper()
		{
			m_dwCookie = 0;
			m_CoolieChangedDelegate = null;
			m_PosChangeDelegate = null;
			m_ButtonReleasedDelegate = null;
			m_ButtonPressedDelegate = null;
		}
	}

	/// <summary>
	/// The extern members have no managed body. The runtime sends each call to the COM object using
	/// the DispId shown, and the events follow __JKJoystick_Event.
	/// </summary>
	[ComImport, Guid("DD8772A4-B496-11D2-8502-EF41B5E6386B"), TypeLibType(TypeLibTypeFlags.FLicensed | TypeLibTypeFlags.FControl), ClassInterface(ClassInterfaceType.None), ComSourceInterfaces("JKJoystick2.__JKJoystick\0\0")]
	public class JKJoystickClass : _JKJoystick, JKJoystick, __JKJoystick_Event
	{
		[DispId(-552), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void AboutFrm();

		[DispId(1610809360), MethodImpl(MethodImplOptions.InternalCall)]
		public virtual extern void ShowSetupDialog();

		/// <summary>
		/// TStart, TStop and TestStick each return a VARIANT handed back as object; what it holds
		/// is decided by the control.
		/// </summary>
		[DispId(1610809369), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object TStart();

		[DispId(1610809370), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object TStop();

		[DispId(1610809371), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Struct)]
		public virtual extern object TestStick([In, Out] ref short ID);

		public virtual extern event __JKJoystick_CoolieChangedEventHandler CoolieChanged;

		public virtual extern event __JKJoystick_PosChangeEventHandler PosChange;

		public virtual extern event __JKJoystick_ButtonReleasedEventHandler ButtonReleased;

		public virtual extern event __JKJoystick_ButtonPressedEventHandler ButtonPressed;
	}

	/// <summary>
	/// Shares its Guid with _JKJoystick. The CoClass attribute lets C# write new JKJoystick() and
	/// get a JKJoystickClass instance.
	/// </summary>
	[ComImport, Guid("DD8772A3-B496-11D2-8502-EF41B5E6386B"), CoClass(typeof(JKJoystickClass))]
	public interface JKJoystick : _JKJoystick, __JKJoystick_Event
	{
	}

	[ComEventInterface(typeof(__JKJoystick), typeof(__JKJoystick_EventProvider)), ComVisible(false), TypeLibType(TypeLibTypeFlags.FHidden)]
	public interface __JKJoystick_Event
	{
		event __JKJoystick_CoolieChangedEventHandler CoolieChanged;

		event __JKJoystick_PosChangeEventHandler PosChange;

		event __JKJoystick_ButtonReleasedEventHandler ButtonReleased;

		event __JKJoystick_ButtonPressedEventHandler ButtonPressed;
	}

	/// <summary>
	/// The DispIds here must equal those on JKJoystickClass, because both sets name the same COM
	/// methods.
	/// </summary>
	[ComImport, Guid("DD8772A3-B496-11D2-8502-EF41B5E6386B"), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FDual | TypeLibTypeFlags.FHidden)]
	public interface _JKJoystick
	{
		[DispId(-552), MethodImpl(MethodImplOptions.InternalCall)]
		void AboutFrm();

		[DispId(1610809360), MethodImpl(MethodImplOptions.InternalCall)]
		void ShowSetupDialog();

		[DispId(1610809369), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Struct)]
		object TStart();

		[DispId(1610809370), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Struct)]
		object TStop();

		[DispId(1610809371), MethodImpl(MethodImplOptions.InternalCall)][return: MarshalAs(UnmanagedType.Struct)]
		object TestStick([In, Out] ref short ID);
	}

	/// <summary>
	/// Handler types for the four events; their ref parameters let a handler return changed values.
	/// </summary>
	[ComVisible(false)]
	public delegate void __JKJoystick_CoolieChangedEventHandler([In, Out] ref short NewCoolie);

	[ComVisible(false)]
	public delegate void __JKJoystick_PosChangeEventHandler([In, Out] ref int NewX, [In, Out] ref int NewY, [In, Out] ref int NewThrottle, [In, Out] ref int NewRudder);

	[ComVisible(false)]
	public delegate void __JKJoystick_ButtonReleasedEventHandler([In, Out] ref short ID);

	[ComVisible(false)]
	public delegate void __JKJoystick_ButtonPressedEventHandler([In, Out] ref short ID);

	/// <summary>
	/// Callbacks arrive through IDispatch as DispIds 1 to 4. PreserveSig turns off the mapping of
	/// failure codes to exceptions for these calls.
	/// </summary>
	[ComImport, Guid("DD8772A5-B496-11D2-8502-EF41B5E6386B"), InterfaceType(ComInterfaceType.InterfaceIsIDispatch), TypeLibType(TypeLibTypeFlags.FDispatchable | TypeLibTypeFlags.FNonExtensible | TypeLibTypeFlags.FHidden)]
	public interface __JKJoystick
	{
		[DispId(1), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void CoolieChanged([In, Out] ref short NewCoolie);

		[DispId(2), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void PosChange([In, Out] ref int NewX, [In, Out] ref int NewY, [In, Out] ref int NewThrottle, [In, Out] ref int NewRudder);

		[DispId(3), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ButtonReleased([In, Out] ref short ID);

		[DispId(4), MethodImpl(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ButtonPressed([In, Out] ref short ID);
	}
}
