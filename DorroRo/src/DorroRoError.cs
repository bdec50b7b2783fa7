namespace DorroRo
{
	/// <summary>
	/// Values used by the API while errors.
	/// DORRORO_OK : success
	/// DORRORO_VERSION_MISMATCH : version mismatch
	/// DORRORO_CANT_CREATE_JVM !! : can't create Java VM
	/// DORRORO_UNKNOWN_ERROR !! : unknown error
	/// DORRORO_CANT_CHANGE_PRODUCT !! : can't change product
	/// DORRORO_E_CANT_ATTACH : cannot attach the current thread to the API because an other one attached it
	/// DORRORO_E_DETACHED : the API was not attached by the current thread
	/// DORRORO_E_VERSION : the JNI version requested is not supported
	/// DORRORO_E_UNKNOWN_ERROR : unknown error
	/// DORRORO_E_ERROR : unrecoverable error
	/// DORRORO_E_NOMEM : out of memory
	/// DORRORO_E_INVAL : invalid argument
	/// DORRORO_E_CANT_DETACH : cannot detach a thread that is attached to the VM
	/// DORRORO_E_NOT_ENOUGH_MEMORY : there is not enough free memory to start the API
	/// DORRORO_INIT_RUNNING : initialisation in progress
	/// DORRORO_LOAD_HLP : library loading error
	/// DORRORO_LOAD_API : library loading error
	/// DORRORO_LOAD_JVM : library loading error
	/// DORRORO_ENTRY_HLP : library loading error
	/// DORRORO_ENTRY_API : library loading error
	/// DORRORO_ENTRY_JVM : library loading error
	/// DORRORO_DIR_API : cannot find directory
	/// DORRORO_DIR_LIB : cannot find directory
	/// DORRORO_DIR_NATIVE : cannot find directory
	/// DORRORO_DIR_JVM : cannot find directory
	/// DORRORO_DIR_LAUNCH : cannot find directory
	/// DORRORO_JVM_EXC : JVM / JAVA error
	/// DORRORO_JVM_ERR : JVM / JAVA error
	/// DORRORO_MERLIN : "Merlin error"
	/// DORRORO_LICENCE_EXPIRED : licence error
	/// DORRORO_NO_LICENCE : licence error
	/// DORRORO_BAD_LICENCE : licence error
	/// DORRORO_DATA_EXPIRED : licence error
	/// DORRORO_INIT_ONCE : already initalised error
	/// DORRORO_OPENING_LOG : logging error
	/// DORRORO_CLOSING_LOG : logging error
	/// DORRORO_JNI : JVM / JAVA – NDJI communication error
	/// DORRORO_JAVA_CLASS : JVM error
	/// DORRORO_JAVA_CLASS_INST : JVM error
	/// DORRORO_JAVA_METHOD : JVM error
	/// DORRORO_ATTACH : JVM error
	/// DORRORO_DETTACH : JVM error
	/// DORRORO_NO_JNI_ENV : JVM error
	/// DORRORO_JAVA_EXCEPTION : JAVA exception error
	/// DORRORO_NULL_OBJECT : JVM error
	/// DORRORO_NOT_RUNNING : DorroRo not running but a service is invoked : you must call DorroRo.GetInstance() before
	/// DORRORO_CREATE_JAVA_OBJ : error while creating java object
	/// DORRORO_UNEXPECTED : JAVA found not all ok
	/// DORRORO_INIT_SUCCESS : DorroRo initialized correctly
	/// DORRORO_LOWER_MEM : DorroRo should run on a faster machine or with void memory
	/// DORRORO_MEMORY_FULL : DorroRo can't work for memory reason
	/// DORRORO_NOT_ENOUGH_MEMORY : DorroRo can't work for memory reason
	/// DORRORO_CREATE_THREAD : DorroRo error thread
	/// DORRORO_NEG_INDEX : DorroRo error index is negative
	/// DORRORO_NULL_POINTER : DorroRo error pointer is null
	/// </summary>
	public enum DorroRoError
	{
		/// <summary>
		/// DORRORO_OK is 0 and has no -1 sentinel. Every other value is positional, so inserting a
		/// member renumbers all the later codes.
		/// </summary>
		DORRORO_OK,
		DORRORO_VERSION_MISMATCH,
		DORRORO_CANT_CREATE_JVM,
		DORRORO_UNKNOWN_ERROR ,
		DORRORO_CANT_CHANGE_PRODUCT,
		DORRORO_E_CANT_ATTACH,
		DORRORO_E_DETACHED,
		DORRORO_E_VERSION,
		DORRORO_E_UNKNOWN_ERROR,
		DORRORO_E_ERROR,
		DORRORO_E_NOMEM,
		DORRORO_E_INVAL,
		DORRORO_E_CANT_DETACH,
		DORRORO_E_NOT_ENOUGH_MEMORY,
		DORRORO_INIT_RUNNING,
		DORRORO_LOAD_HLP,
		DORRORO_LOAD_API,
		DORRORO_LOAD_JVM,
		DORRORO_ENTRY_HLP,
		DORRORO_ENTRY_API,
		DORRORO_ENTRY_JVM,
		DORRORO_DIR_API,
		DORRORO_DIR_LIB,
		DORRORO_DIR_NATIVE,
		DORRORO_DIR_JVM,
		DORRORO_DIR_LAUNCH,
		DORRORO_JVM_EXC,
		DORRORO_JVM_ERR,
		DORRORO_MERLIN,
		DORRORO_LICENCE_EXPIRED,
		DORRORO_NO_LICENCE,
		DORRORO_BAD_LICENCE,
		DORRORO_DATA_EXPIRED,
		DORRORO_INIT_ONCE,
		DORRORO_OPENING_LOG,
		DORRORO_CLOSING_LOG,
		DORRORO_JNI,
		DORRORO_JAVA_CLASS,
		DORRORO_JAVA_CLASS_INST,
		DORRORO_JAVA_METHOD,
		DORRORO_ATTACH,
		DORRORO_DETTACH,
		DORRORO_NO_JNI_ENV,
		DORRORO_JAVA_EXCEPTION,
		DORRORO_NULL_OBJECT,
		DORRORO_NOT_RUNNING,
		DORRORO_CREATE_JAVA_OBJ,
		DORRORO_UNEXPECTED,
		/// <summary>
		/// INIT_SUCCESS is 48 and is not an error, even though it appears among them.
		/// </summary>
		DORRORO_INIT_SUCCESS,
		DORRORO_LOWER_MEM,
		DORRORO_MEMORY_FULL,
		DORRORO_NOT_ENOUGH_MEMORY,
		DORRORO_CREATE_THREAD,
		/// <summary>
		/// NEG_INDEX and NULL_POINTER come last and are 53 and 54.
		/// </summary>
		DORRORO_NEG_INDEX,
		DORRORO_NULL_POINTER,
	}
}
