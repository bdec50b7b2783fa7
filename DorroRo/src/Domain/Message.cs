/*
 * Wraps a native message record with a type and a text. Each property reads a native ANSI string
 * and copies it into a managed string. Dispose or the finalizer releases the handle.
 */
using System;
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{

public class Message : DalverexBean {

	internal Message(int pointer) : base (pointer) {}

	~Message() {
		Message_release(_pointer);
	}

	[DllImport("dorroro.dll")]
	internal static extern IntPtr	Message_getMessageType(int instance);

	[DllImport("dorroro.dll")]
	internal static extern IntPtr	Message_getText(int instance);

	[DllImport("dorroro.dll")]
	internal static extern void	Message_release(int list);

	public void	Dispose()
	{
		Message_release(_pointer);

		_pointer = 0;
	}

	public string	MessageType {
		get {
			// PtrToStringAnsi copies the characters up to the first zero byte, and returns null
			// when the native call gives IntPtr.Zero.
			return Marshal.PtrToStringAnsi(Message_getMessageType(_pointer));
		}}

	public string	Text {
		get {
			return Marshal.PtrToStringAnsi(Message_getText(_pointer));
		}}
}
}
