' Works around Debian's libgdiplus 6.1 (Pango build): the Pango font map of a PrivateFontCollection
' caches its font list when the collection is made and is never told of fonts added later, so a font
' added by AddMemoryFont draws but cannot be measured (FontFamilyNotFound). Telling that map its
' configuration changed makes it read the list again.
Imports System.Drawing.Text
Imports System.Reflection
Imports System.Runtime.InteropServices

Module LibgdiplusFontMap
    <DllImport("libpangoft2-1.0.so.0")>
    Private Sub pango_fc_font_map_config_changed(ByVal fontMap As IntPtr)
    End Sub

    ''' <summary>
    ''' Call after AddMemoryFont. The font map is the third pointer of the native collection.
    ''' </summary>
    Public Sub RefreshFontMap(ByVal pfc As PrivateFontCollection)
        Dim nativeCollection As IntPtr = GetType(FontCollection).GetField("_nativeFontCollection", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(pfc)
        pango_fc_font_map_config_changed(Marshal.ReadIntPtr(nativeCollection, 2 * IntPtr.Size))
    End Sub
End Module
