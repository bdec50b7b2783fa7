/*
 * Presents a native message list as a typed list. The base class gets the list handle and the
 * three native functions, and GetInstance wraps each item handle as a Message.
 */
using System.Runtime.InteropServices;

namespace DorroRo.Domain
{
public class MessageList : AbstractDalverexList<Message> {

	internal MessageList(int pointer) : base (pointer, new GetItemDelegate (MessageList_getItem), new GetCountDelegate (MessageList_getCount), new ReleaseDelegate (MessageList_release))
	{}

	internal override Message GetInstance(int value)
	{
		// Each call wraps the raw item handle in a new Message.
		return new Message(value);
	}

	[DllImport("dorroro.dll")]
	internal static extern int	MessageList_getItem(int list, int index);

	[DllImport("dorroro.dll")]
	internal static extern int	MessageList_getCount(int list);

	[DllImport("dorroro.dll")]
	internal static extern void	MessageList_release(int list);

	public void	Dispose()
	{
		MessageList_release(_pointer);

		_pointer = 0;
	}
}
}
