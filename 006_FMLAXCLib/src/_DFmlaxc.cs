/*
 * Declares a dispatch-only COM interface for driving a control whose content is set and read as
 * MathML. It covers clipboard and undo commands, style and size settings, image and metafile
 * export, drawing into a device context, toolbar visibility and accelerator registration.
 * InterfaceIsIDispatch makes every call late-bound through IDispatch::Invoke using each member's
 * DispId, so the declaration order does not matter, but every DispId and the Guid must match what
 * the control registers. InternalCall leaves each body to the runtime's COM call machinery, and
 * arguments travel as VARIANTs.
 */
namespace FMLAXCLib
{
	using System.Runtime.CompilerServices;
	using System.Runtime.InteropServices;
	
	/// <summary>
	/// FHidden keeps the interface out of type-library browsers, FDispatchable marks it as derived
	/// from IDispatch, and the Guid is the interface identifier requested from the control object.
	/// </summary>
	[ComImport, Guid("2CB62371-58BC-4DA0-9C21-1B19292AD19C"), TypeLibType(TypeLibTypeFlags.FHidden | TypeLibTypeFlags.FDispatchable), InterfaceType(ComInterfaceType.InterfaceIsIDispatch)]
	public interface _DFmlaxc
	{
	    /// <summary>
	    /// DispIds here run from 44 through 104 with no gaps, one per member; renumbering any of
	    /// them sends Invoke to a different member or to none.
	    /// </summary>
	    [DispId(44)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Copy();
	    [DispId(45)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Cut();
	    [DispId(46)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Paste();
	    [DispId(47)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Undo();
	    [DispId(48)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void Redo();
	    [DispId(49)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SelectAll();
	    [DispId(50)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DialogOtherStyle();
	    [DispId(51)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DialogDefineStyle();
	    [DispId(52)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DialogOtherSize();
	    [DispId(53)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DialogDefineSize();
	    [DispId(54)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int SetStyle(int newstyle);
	    [DispId(55)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int GetStyle();
	    [DispId(56)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetSizeLargeOp();
	    [DispId(57)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetSizeRegular();
	    [DispId(58)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetSizeSubscript();
	    [DispId(59)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetSizeSubSubscript();
	    /// <summary>
	    /// SetSizeSmaller and SetSizeLarger take a delta, while the four SetSize calls above take
	    /// no argument and each selects one fixed size.
	    /// </summary>
	    [DispId(60)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetSizeSmaller(int delta);
	    [DispId(61)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetSizeLarger(int delta);
	    /// <summary>
	    /// The content goes in as a BSTR and can be read back three ways: GetMathML fills a
	    /// caller-supplied VARIANT by reference, while GetMathMLStr and GetMathMLStrContent return
	    /// a BSTR directly.
	    /// </summary>
	    [DispId(62)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetMathML([MarshalAs(UnmanagedType.BStr)] string strText);
	    /// <summary>
	    /// The ref object is marshaled as a VARIANT in both directions, so the caller's current
	    /// value is sent in and whatever the control stores is copied back into the same variable
	    /// after the call.
	    /// </summary>
	    [DispId(63)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void GetMathML([MarshalAs(UnmanagedType.Struct)] ref object pText);
	    [DispId(64)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return : MarshalAs(UnmanagedType.BStr)]
		string GetMathMLStr();
	    [DispId(65)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return : MarshalAs(UnmanagedType.BStr)]
		string GetMathMLStrContent();
	    /// <summary>
	    /// GetCopyright and GetCopyrightStr follow the same pairing of a VARIANT by reference and a
	    /// BSTR return as the MathML getters above.
	    /// </summary>
	    [DispId(66)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void GetCopyright([MarshalAs(UnmanagedType.Struct)] ref object pCopyright);
	    [DispId(67)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return : MarshalAs(UnmanagedType.BStr)]
		string GetCopyrightStr();
	    [DispId(68)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int GetFormulatorLicenseInfo();
	    /// <summary>
	    /// In a dispatch call, a bool parameter or result travels as VARIANT_BOOL, where true is -1
	    /// and false is 0, and interop converts it to and from the CLR bool.
	    /// </summary>
	    [DispId(69)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetRichUIMode(bool fRich);
	    [DispId(70)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool IsRichUIMode();
	    [DispId(71)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return : MarshalAs(UnmanagedType.BStr)]
		string GetStyleFaceName(int nStyle);
	    [DispId(72)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool GetStyleBold(int nStyle);
	    [DispId(73)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool GetStyleItalic(int nStyle);
	    /// <summary>
	    /// OLE_COLOR is a 32-bit color; for a plain RGB value the low three bytes hold red, green
	    /// and blue starting from the least significant, so pure red is 0x000000FF and pure blue is
	    /// 0x00FF0000.
	    /// </summary>
	    [DispId(74)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return : ComAliasName("stdole.OLE_COLOR")]
		uint GetStyleColor(int nStyle);
	    /// <summary>
	    /// These setters take the same nStyle argument as the getters above and change one
	    /// attribute per call; SetStyleOther at the end takes face name, italic, bold and color in
	    /// a single call.
	    /// </summary>
	    [DispId(75)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetStyleFaceName(int nStyle, [MarshalAs(UnmanagedType.BStr)] string bstrFaceName);
	    [DispId(76)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetStyleBold(int nStyle, bool fBold);
	    [DispId(77)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetStyleItalic(int nStyle, bool fItalic);
	    [DispId(78)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetStyleColor(int nStyle, [ComAliasName("stdole.OLE_COLOR")] uint color);
	    /// <summary>
	    /// GetSymbolSize and SetSymbolSize key a size value by nType, and SetSymbolSize also
	    /// returns an int.
	    /// </summary>
	    [DispId(79)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int GetSymbolSize(int nType);
	    [DispId(80)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int SetSymbolSize(int nType, int nValue);
	    [DispId(81)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetLocale(uint localeid);
	    [DispId(82)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		uint GetLocale();
	    [DispId(83)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void SetExpressionColor([ComAliasName("stdole.OLE_COLOR")] uint clrValue);
	    [DispId(84)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int SetExpressionSize(int nValue, bool fOne4All);
	    [DispId(85)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void EmulateToolbarButton([MarshalAs(UnmanagedType.BStr)] string strButtonName);
	    [DispId(86)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int RelayMessage(int message, int wparam, int lparam);
	    [DispId(87)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ExportImage([MarshalAs(UnmanagedType.BStr)] string strPath);
	    [DispId(88)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ExportEMF([MarshalAs(UnmanagedType.BStr)] string strPath);
	    [DispId(89)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void ExportXHTML([MarshalAs(UnmanagedType.BStr)] string strPath);
	    /// <summary>
	    /// OLE_HANDLE results come back as 32-bit ints; ExportHEMF and ExportHBitmap return such a
	    /// handle, while ExportImage, ExportEMF and ExportXHTML take a destination path instead.
	    /// </summary>
	    [DispId(90)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return : ComAliasName("stdole.OLE_HANDLE")]
		int ExportHEMF(bool fTransparent);
	    [DispId(91)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		[return : ComAliasName("stdole.OLE_HANDLE")]
		int ExportHBitmap();
	    /// <summary>
	    /// Takes a device context handle, a rectangle given by left, top, width and height, and two
	    /// flags; DrawExpressionSimple below takes only the handle and the transparency flag.
	    /// </summary>
	    [DispId(92)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DrawExpression([ComAliasName("stdole.OLE_HANDLE")] int hDC, int nLeft, int nTop, int nWidth, int nHeight, bool fScale, bool fTransparent);
	    [DispId(93)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void DrawExpressionSimple([ComAliasName("stdole.OLE_HANDLE")] int hDC, bool fTransparent);
	    /// <summary>
	    /// The toolbar calls name a toolbar by BSTR identifier, and the button forms also name a
	    /// button, each reporting a bool; HideToolBarSet names a set by title and returns nothing.
	    /// </summary>
	    [DispId(94)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool HideToolBar([MarshalAs(UnmanagedType.BStr)] string strToolBarID, bool fHide);
	    [DispId(95)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool EnableToolBar([MarshalAs(UnmanagedType.BStr)] string strToolBarID, bool fEnable);
	    [DispId(96)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool HideToolBarButton([MarshalAs(UnmanagedType.BStr)] string strToolBarID, [MarshalAs(UnmanagedType.BStr)] string strButtonID, bool fHide);
	    [DispId(97)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool EnableToolBarButton([MarshalAs(UnmanagedType.BStr)] string strToolBarID, [MarshalAs(UnmanagedType.BStr)] string strButtonID, bool fEnable);
	    [DispId(98)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void HideToolBarSet([MarshalAs(UnmanagedType.BStr)] string strTitle, bool fHide);
	    /// <summary>
	    /// GetCursorPos and GetCaretPos return nothing, and both coordinates come back through the
	    /// ref ints, so the caller must pass assignable variables.
	    /// </summary>
	    [DispId(99)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void GetCursorPos(ref int plX, ref int plY);
	    [DispId(100)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		void GetCaretPos(ref int plX, ref int plY);
	    /// <summary>
	    /// nStatus selects what to query, and results can come back through the int and string ref
	    /// parameters as well as the bool return.
	    /// </summary>
	    [DispId(101)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool GetDocumentStatus(int nStatus, ref int pnValue, [MarshalAs(UnmanagedType.BStr)] ref string pbstrValue);
	    /// <summary>
	    /// RegisterAccel ties an accelerator string to a button ID with an extra fMathML flag,
	    /// while UnregisterAccel takes only the accelerator string.
	    /// </summary>
	    [DispId(102)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool RegisterAccel([MarshalAs(UnmanagedType.BStr)] string strAccels, [MarshalAs(UnmanagedType.BStr)] string strButtonID, bool fMathML);
	    [DispId(103)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		bool UnregisterAccel([MarshalAs(UnmanagedType.BStr)] string strAccels);
	    [DispId(104)]
		[MethodImplAttribute(MethodImplOptions.PreserveSig | MethodImplOptions.InternalCall)]
		int SetStyleOther([MarshalAs(UnmanagedType.BStr)] string strFaceName, bool fItalic, bool fBold, [ComAliasName("stdole.OLE_COLOR")] uint clr);
	}
}
