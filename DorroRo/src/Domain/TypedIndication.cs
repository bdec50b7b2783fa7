/*
 * Reads a typed indication from native data through its instance handle. Comment, Name and Type
 * come back as ANSI strings. Id comes back as a number. Product becomes a Product wrapper, or null
 * when the native side returns handle 0. Dispose or the finalizer frees the instance handle.
 */
using System;
using System.Runtime.InteropServices;
using DorroRo;
using DorroRo.Domain;

namespace DorroRo.Domain
{
//====================================================================
/// <summary>
/// TypedIndication Class.
/// 
/// </summary>
public class TypedIndication : DalverexBean 
{


    [DllImport("dorroro.dll", EntryPoint = "TypedIndication_getComment")]
    internal static extern IntPtr TypedIndication_getComment(int instance);

    [DllImport("dorroro.dll", EntryPoint = "TypedIndication_getId")]
    internal static extern int TypedIndication_getId(int instance);

    [DllImport("dorroro.dll", EntryPoint = "TypedIndication_getName")]
    internal static extern IntPtr TypedIndication_getName(int instance);

    [DllImport("dorroro.dll", EntryPoint = "TypedIndication_getProduct")]
    internal static extern int TypedIndication_getProduct(int instance);

    /// <summary>
    /// Type is returned as a native string pointer rather than an enum, so the Type property is
    /// text.
    /// </summary>
    [DllImport("dorroro.dll", EntryPoint = "TypedIndication_getType")]
    internal static extern IntPtr TypedIndication_getType(int instance);

    [DllImport("dorroro.dll", EntryPoint = "TypedIndication_release")]
    internal static extern void TypedIndication_release(int list);

	internal TypedIndication(int pointer) : base(pointer) {}

	~TypedIndication() 
	{
		// The finalizer frees the handle that _pointer holds at collection time, which is 0 after
		// Dispose.
		TypedIndication_release(_pointer);
    }
    /// <summary>
    /// Release Bean's allocated memory.
    /// </summary>
    public void Dispose() 
    {
        TypedIndication_release(_pointer);
        _pointer = 0;
    }

    /// <summary>
    /// Gets the comment
    /// </summary>
    /// <value>The string</value>
    public string Comment 
    {
        get 
		{
			// A zero pointer from the native side gives null here, not an empty string.
			return Marshal.PtrToStringAnsi(TypedIndication_getComment(_pointer));
		}

    }

    /// <summary>
    /// Gets the id
    /// </summary>
    /// <value>The int</value>
    public int Id 
    {
        get 
		{
			return TypedIndication_getId(_pointer);
		}

    }

    /// <summary>
    /// Gets the name
    /// </summary>
    /// <value>The string</value>
    public string Name 
    {
        get 
		{
			return Marshal.PtrToStringAnsi(TypedIndication_getName(_pointer));
		}

    }
    /// <summary>
    /// Gets the product
    /// </summary>
    /// <value>The Product</value>
    public Product Product 
    {
        get 
		{
			// A non-zero handle becomes a new Product wrapper on every read; 0 means no linked
			// product and gives null.
			int ret = TypedIndication_getProduct(_pointer);

			if (ret != 0) 
			{
				return new Product(ret);
			} 
			else 
			{
				return null;
			}
		}

    }

    /// <summary>
    /// Gets the type
    /// </summary>
    /// <value>The string</value>
    public string Type 
    {
        get 
		{
			return Marshal.PtrToStringAnsi(TypedIndication_getType(_pointer));
		}

    }

}

} // namespace DorroRo.Domain
