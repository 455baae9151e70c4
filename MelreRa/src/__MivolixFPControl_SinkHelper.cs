/*
 * Receives FPError calls from the COM source and passes both by-ref arguments to the stored
 * delegate, so values the handler sets flow back.
 */
using System;
using System.Runtime.InteropServices;
namespace MelreRa
{
	[ClassInterface(ClassInterfaceType.None)]
	[TypeLibType(TypeLibTypeFlags.FHidden)] 
	public sealed class __MivolixFPControl_SinkHelper : __MivolixFPControl
	{
		public __MivolixFPControl_FPErrorEventHandler m_FPErrorDelegate;

		/// <summary>
		/// Cookie from Advise, which the provider passes to Unadvise for this sink.
		/// </summary>
		public int m_dwCookie;

		public void FPError(ref System.Int16 ErrorCode, ref System.Int32 ErrorCodeExtended)
		{
			if (m_FPErrorDelegate != null)
			{
				m_FPErrorDelegate(ref ErrorCode, ref ErrorCodeExtended);
			}
		}

		internal __MivolixFPControl_SinkHelper()
		{
			m_dwCookie = 0;
			m_FPErrorDelegate = null;

		}


	}


}
